-- Schema of the three databases the dashboard reads, in place of the SQL Server originals (MariaDB).
-- Only the tables and columns that the project's queries, the InovarDal stand-in's records and the
-- persisted models read. Plainest form: no foreign keys, no indexes beyond primary keys, booleans as
-- TINYINT(1), dates of a day as DATE, instants as DATETIME. A column that exists in both the regular
-- and the vocational database has the same type in both (their results are merged with
-- DataTable.Merge). An unqualified column must exist in only one table of each join that names it,
-- so a column is placed in exactly one of the tables that those queries join.
-- The server must have been initialised with --lower-case-table-names=1 (the queries mix cases).
-- Load: mariadb < schema.sql

-- =============================================================================================
-- dInovarIdent: shared data (pupils' identity, behaviour and discipline records, teacher
-- absences, DL54 inclusion measures, school/year/period settings, persisted models, log).
-- =============================================================================================
CREATE DATABASE IF NOT EXISTS dInovarIdent CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci;
USE dInovarIdent;

-- Pupils; joined by PK_IdentAluno = FK_Aluno from both teaching databases.
CREATE TABLE IF NOT EXISTS I_IdentAluno (
    PK_IdentAluno INT NOT NULL,
    nome VARCHAR(200) NULL,
    numeroprocesso VARCHAR(30) NULL,
    SEXO CHAR(1) NULL,                          -- 'M' or 'F'
    ID_Nacionalidade INT NULL,                  -- 620 = national; others count as foreign
    PRIMARY KEY (PK_IdentAluno)
);

-- Behaviour records. FK_Matricula points at an enrolment of the database named by
-- AplicacaoOrigem (1 = dInovarProfissional, 2 = dInovarPreCicloUm); FK_Turma at a vocational class.
CREATE TABLE IF NOT EXISTS M_MatriculaComportamentoAluno (
    PK_MatriculaComportamentoAluno INT NOT NULL,
    FK_Matricula INT NULL,
    FK_Turma INT NULL,
    AplicacaoOrigem INT NOT NULL,
    Grau INT NULL,
    Grau_Positivo TINYINT(1) NULL,
    Data DATE NULL,
    PRIMARY KEY (PK_MatriculaComportamentoAluno)
);

-- Disciplinary actions (AplicacaoOrigem as above).
CREATE TABLE IF NOT EXISTS M_RegistoDisciplinar (
    PK_RegistoDisciplinar INT NOT NULL,
    FK_Matricula INT NULL,
    AplicacaoOrigem INT NOT NULL,
    PRIMARY KEY (PK_RegistoDisciplinar)
);

-- Teacher absences (also the record InovarDal.DALIDENT.ProfessorFaltum).
CREATE TABLE IF NOT EXISTS P_ProfessorFalta (
    PK_ProfessorFalta INT NOT NULL,
    Dia DATE NULL,
    HoraInicio VARCHAR(5) NULL,                 -- 'HH:mm'
    HoraTermo VARCHAR(5) NULL,
    FK_Professor INT NULL,
    DeletedOn DATETIME NULL,
    EFalta TINYINT(1) NULL,
    Fk_Turma INT NULL,
    Fk_Disciplina INT NULL,
    Fk_GrupoOpcaoDisciplinar INT NULL,
    NumeroTurno INT NULL,
    Fk_TipoDisciplina INT NULL,
    Fk_ActividadeNaoLectiva INT NULL,
    GrupoApoio VARCHAR(50) NULL,
    PRIMARY KEY (PK_ProfessorFalta)
);

-- Timetable (the record InovarDal.DALIDENT.Horario); a negative Fk_Professor is skipped.
CREATE TABLE IF NOT EXISTS Horario (
    PK_Horario INT NOT NULL,
    Dia DATE NULL,
    HoraInicio VARCHAR(5) NULL,
    HoraTermo VARCHAR(5) NULL,
    Fk_Turma INT NULL,
    Fk_Disciplina INT NULL,
    Fk_GrupoOpcaoDisciplinar INT NULL,
    Fk_Professor INT NULL,
    NumeroTurno INT NULL,
    Fk_TipoDisciplina INT NULL,
    Fk_ActividadeNaoLectiva INT NULL,
    GrupoApoio VARCHAR(50) NULL,
    PRIMARY KEY (PK_Horario)
);

-- School path of earlier years (legacy records); FK_AnoEscolar has FK_Nivel's domain.
CREATE TABLE IF NOT EXISTS D_PercursoEscolarAluno (
    PK_PercursoEscolarAluno INT NOT NULL,
    FK_Aluno INT NOT NULL,
    FK_AnoEscolar INT NOT NULL,
    AnoLectivo INT NOT NULL,
    PRIMARY KEY (PK_PercursoEscolarAluno)
);

-- Accesses to a pupil's record (consultation).
CREATE TABLE IF NOT EXISTS D_RegistoDeEntradaConsulta (
    PK_RegistoDeEntradaConsulta INT NOT NULL,
    IdAluno INT NOT NULL,
    DataEntrada DATETIME NOT NULL,
    PRIMARY KEY (PK_RegistoDeEntradaConsulta)
);

-- DL54 inclusion processes and their measures.
CREATE TABLE IF NOT EXISTS DL54_Processo (
    Id INT NOT NULL,
    IdAluno INT NOT NULL,
    AnoLetivo INT NOT NULL,
    ativo TINYINT(1) NOT NULL DEFAULT 0,
    rtp TINYINT(1) NOT NULL DEFAULT 0,
    pei TINYINT(1) NOT NULL DEFAULT 0,
    pit TINYINT(1) NOT NULL DEFAULT 0,
    PRIMARY KEY (Id)
);

CREATE TABLE IF NOT EXISTS DL54_ProcessoMedidas (
    IdProcesso INT NOT NULL,
    IdMedida INT NOT NULL,
    decidida TINYINT(1) NOT NULL DEFAULT 0
);

CREATE TABLE IF NOT EXISTS DL54_Medida (
    Id INT NOT NULL,
    IdCategoria INT NOT NULL,
    PRIMARY KEY (Id)
);

-- Base URLs of other applications; AppItem 19 = the activities plan (PAA) server.
CREATE TABLE IF NOT EXISTS ApiEndPoint (
    AppItem INT NOT NULL,
    url VARCHAR(500) NULL,
    PRIMARY KEY (AppItem)
);

-- Models persisted as JSON by NewModelPersistence. Column order matters: rows are inserted
-- positionally as (key, model, CreatedOn, ModifiedOn).
CREATE TABLE IF NOT EXISTS _NewModelPersistence (
    Pk_NewModelPersistence VARCHAR(100) NOT NULL,
    Model LONGTEXT NULL,
    CreatedOn DATETIME NULL,
    ModifiedOn DATETIME NULL,
    PRIMARY KEY (Pk_NewModelPersistence)
);

-- Older store, copied once into _NewModelPersistence while that one is empty.
CREATE TABLE IF NOT EXISTS _ModelPressistence (
    Pk_ModelPressistence VARCHAR(100) NOT NULL,
    Model LONGTEXT NULL,
    PRIMARY KEY (Pk_ModelPressistence)
);

-- Error log written by JShowDash.
CREATE TABLE IF NOT EXISTS d_log (
    Id INT NOT NULL AUTO_INCREMENT,
    Tipo VARCHAR(50) NULL,
    Descricao LONGTEXT NULL,
    CreatedOn DATETIME NULL,
    PRIMARY KEY (Id)
);

-- School years (record InovarDal.DALIDENT.AnoLectivo, loaded by Ano): start of each term and end
-- of the third.
CREATE TABLE IF NOT EXISTS AnoLectivo (
    PK_AnoLectivo INT NOT NULL,
    Ano INT NOT NULL,                           -- e.g. 2023 (also the code 20211)
    P1DataInicio DATE NULL,
    P2DataInicio DATE NULL,
    P3DataInicio DATE NULL,
    P3DataFim DATE NULL,
    PRIMARY KEY (PK_AnoLectivo)
);

-- School settings (record InovarDal.DALIDENT.Escola; the code reads school 1).
CREATE TABLE IF NOT EXISTS Escola (
    PK_Escola INT NOT NULL,
    UsaSemestres TINYINT(1) NOT NULL DEFAULT 0,
    AnoInicialSemestres INT NULL,
    PRIMARY KEY (PK_Escola)
);

-- Schools of the group (record InovarDal.DALIDENT.EscolasAgrupamento); the key is what
-- M_Turma.FK_Escola / FK_EscolaAgrupamento hold.
CREATE TABLE IF NOT EXISTS EscolasAgrupamento (
    PK_EscolasAgrupamento INT NOT NULL,
    Sigla VARCHAR(20) NULL,
    NomeEscola VARCHAR(200) NULL,
    PRIMARY KEY (PK_EscolasAgrupamento)
);

-- School years' names (record InovarDal.DALIDENT.NomeAnoEscolar); the key is what
-- M_Turma.FK_Ano and M_Matricula.FK_Nivel hold.
CREATE TABLE IF NOT EXISTS NomeAnoEscolar (
    Pk_NomeAnoEscolar INT NOT NULL,
    NomeAbreviadoParaTurma VARCHAR(20) NULL,
    Fk_NivelEnsino INT NULL,                    -- NivelEnsino.IdNivelEnsino
    PRIMARY KEY (Pk_NomeAnoEscolar)
);

-- Link between a user and a teacher (record InovarDal.DALIDENT.LigacaoUtilizadorProfessor).
CREATE TABLE IF NOT EXISTS LigacaoUtilizadorProfessor (
    PK_LigacaoUtilizadorProfessor INT NOT NULL,
    Fk_Utilizador INT NULL,
    Fk_Professor INT NULL,
    PRIMARY KEY (PK_LigacaoUtilizadorProfessor)
);

-- Teaching levels (record InovarDal.DALMISI.NivelEnsino), e.g. 'PRE', 'SEC'.
CREATE TABLE IF NOT EXISTS NivelEnsino (
    IdNivelEnsino INT NOT NULL,
    Abreviatura VARCHAR(20) NULL,
    PRIMARY KEY (IdNivelEnsino)
);

-- Nationalities (record InovarDal.DALMISI.Nacionalidade_Misi); the key is I_IdentAluno.ID_Nacionalidade.
CREATE TABLE IF NOT EXISTS Nacionalidade_Misi (
    IdNacionalidade INT NOT NULL,
    Nacionalidade VARCHAR(100) NULL,
    PRIMARY KEY (IdNacionalidade)
);

-- Evaluation periods (semesters, terms, intercalary moments) of each school year
-- (model InovarDal.IdentOrmModel.OrganizacaoPeriodo).
CREATE TABLE IF NOT EXISTS OrganizacaoPeriodo (
    Id INT NOT NULL,
    AnoLetivo INT NOT NULL,
    Inicio DATE NULL,
    Fim DATE NULL,
    DesignacaoCurta VARCHAR(20) NULL,           -- series label, e.g. '1.º S'
    Designacao VARCHAR(100) NULL,
    Intercalar TINYINT(1) NOT NULL DEFAULT 0,
    Nivel INT NULL,
    PeriodoClassico INT NULL,                   -- 1..3: the term it stands for
    DataAtivacao TINYINT(1) NOT NULL DEFAULT 0, -- the period in progress
    PRIMARY KEY (Id)
);

-- =============================================================================================
-- dInovarPreCicloUm: regular teaching. Classes hold enrolments (M_Matricula.FK_Turma); each
-- enrolment has one line per subject offer (M_LinhaMatricula), absences and term grades per line.
-- =============================================================================================
CREATE DATABASE IF NOT EXISTS dInovarPreCicloUm CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci;
USE dInovarPreCicloUm;

CREATE TABLE IF NOT EXISTS M_Turma (
    PK_Turma INT NOT NULL,
    FK_Escola INT NULL,                         -- dInovarIdent.EscolasAgrupamento
    FK_Ano INT NULL,                            -- dInovarIdent.NomeAnoEscolar (14-16: grades 17-20)
    Designacao VARCHAR(50) NULL,
    AnoLectivo INT NOT NULL,
    FK_ProfessorDirectorTurma INT NULL,
    PRIMARY KEY (PK_Turma)
);

CREATE TABLE IF NOT EXISTS M_Matricula (
    PK_Matricula INT NOT NULL,
    FK_Turma INT NULL,
    FK_Aluno INT NULL,                          -- dInovarIdent.I_IdentAluno
    FK_Nivel INT NULL,                          -- year of schooling (NomeAnoEscolar key)
    Fk_SituacaoDaMatricula INT NULL,            -- 1, 8, 6 active; 2, 3, 10, 11 left
    DataSituacaoDaMatricula DATETIME NULL,
    AlunoComNEE TINYINT(1) NULL,
    CEI TINYINT(1) NULL,
    EscalaoAse VARCHAR(10) NULL,                -- 'A', 'B', ...
    ReduzTurma INT NULL,                        -- 1 = reduces the class size
    PRIMARY KEY (PK_Matricula)
);

CREATE TABLE IF NOT EXISTS M_LinhaMatricula (
    PK_LinhaMatricula INT NOT NULL,
    FK_Matricula INT NULL,
    FK_OfertaTurno INT NULL,
    FK_SituacaoMatricula INT NULL,              -- 1 = active
    PRIMARY KEY (PK_LinhaMatricula)
);

-- Term grades of an enrolment line; NotaNPPositiva is 1 for a positive grade, 0 for a negative one.
CREATE TABLE IF NOT EXISTS M_LinhaMatriculaNotas (
    FK_LinhaMatricula INT NOT NULL,
    Nota1P VARCHAR(10) NULL,
    Nota2P VARCHAR(10) NULL,
    Nota3P VARCHAR(10) NULL,
    Nota1PPositiva TINYINT(1) NULL,
    Nota2PPositiva TINYINT(1) NULL,
    Nota3PPositiva TINYINT(1) NULL
);

-- Absences. FK_TipoFalta: 1 unjustified, 2 FM, 3 disciplinary, 4 justified, 5 FP, 6 TPC.
CREATE TABLE IF NOT EXISTS M_MatriculaFalta (
    PK_MatriculaFalta INT NOT NULL,
    FK_LinhaMatricula INT NULL,
    FK_TipoFalta INT NULL,
    DataFalta DATE NULL,
    HoraInicio VARCHAR(5) NULL,                 -- 'HH:mm'
    PRIMARY KEY (PK_MatriculaFalta)
);

CREATE TABLE IF NOT EXISTS M_OfertaTurno (
    PK_OfertaTurno INT NOT NULL,
    FK_OfertaCurricular INT NULL,
    Numero INT NULL,
    PRIMARY KEY (PK_OfertaTurno)
);

CREATE TABLE IF NOT EXISTS M_OfertaCurricular (
    PK_OfertaCurricular INT NOT NULL,
    FK_Turma INT NULL,
    FK_MatrizCurricular INT NULL,
    PRIMARY KEY (PK_OfertaCurricular)
);

-- Teachers of a shift.
CREATE TABLE IF NOT EXISTS M_OfertaProfessor (
    FK_OfertaTurno INT NOT NULL,
    FK_Professor INT NOT NULL
);

CREATE TABLE IF NOT EXISTS C_MatrizCurricular (
    PK_MatrizCurricular INT NOT NULL,
    FK_Curso INT NULL,
    FK_Disciplina INT NULL,                     -- 379 = PLNM
    Ordem INT NULL,
    Fk_GrupoOpcaoDisciplinar INT NULL,
    PRIMARY KEY (PK_MatrizCurricular)
);

CREATE TABLE IF NOT EXISTS C_Disciplina (
    PK_Disciplina INT NOT NULL,
    Sigla VARCHAR(20) NULL,
    NomeReduzido VARCHAR(100) NULL,
    PRIMARY KEY (PK_Disciplina)
);

CREATE TABLE IF NOT EXISTS C_Curso (
    PK_Curso INT NOT NULL,
    FK_NivelEnsino INT NULL,                    -- 22 creche, 1 pre, 2-4 cycles, 5 secondary, ...
    PRIMARY KEY (PK_Curso)
);

-- Curriculum additions (articulated teaching) of an enrolment.
CREATE TABLE IF NOT EXISTS M_AdicaoCurriculoAluno (
    FK_Matricula INT NOT NULL
);

-- Support sheets.
CREATE TABLE IF NOT EXISTS A_FichaApoio (
    PK_FichaApoio INT NOT NULL,
    AnoLectivo INT NOT NULL,
    FK_Aluno INT NULL,
    FK_Disciplina INT NULL,
    FK_ProfessorApoio INT NULL,
    PRIMARY KEY (PK_FichaApoio)
);

-- Class agenda entries.
CREATE TABLE IF NOT EXISTS P_ProfessorAgenda (
    FK_Turma INT NULL,
    Descricao VARCHAR(500) NULL,
    Data DATETIME NULL
);

-- Non-teaching duties of a teacher.
CREATE TABLE IF NOT EXISTS P_ProfessorActividadesNaoLectivas (
    PK_ProfessorActividadeNaoLectiva INT NOT NULL,
    FK_Professor INT NULL,
    AnoLectivo INT NOT NULL,
    PRIMARY KEY (PK_ProfessorActividadeNaoLectiva)
);

-- Evaluations per period (Momento = dInovarIdent.OrganizacaoPeriodo.Id) and their grade scale.
CREATE TABLE IF NOT EXISTS Avaliacao (
    Id INT NOT NULL,
    Matricula INT NULL,                         -- M_Matricula.PK_Matricula
    AnoLectivo INT NOT NULL,
    NotaId INT NULL,
    Momento INT NULL,
    PRIMARY KEY (Id)
);

CREATE TABLE IF NOT EXISTS AvaliacaoNotas (
    Id INT NOT NULL,
    maximobase100 DECIMAL(6,2) NULL,            -- >= 50 is positive
    valor VARCHAR(10) NULL,
    PRIMARY KEY (Id)
);

-- Lesson summaries and the teachers present at them (records of InovarDal.DALENSINOBASICO).
CREATE TABLE IF NOT EXISTS P_ProfessorSumario (
    PK_ProfessorSumario INT NOT NULL,
    Fk_Turma INT NULL,
    Fk_Disciplina INT NULL,
    DataSumario DATE NULL,
    HoraInicio VARCHAR(5) NULL,
    HoraTermo VARCHAR(5) NULL,
    Fk_OfertaTurno INT NULL,
    PRIMARY KEY (PK_ProfessorSumario)
);

CREATE TABLE IF NOT EXISTS P_ProfessorPresenteSumario (
    Fk_ProfessorSumario INT NOT NULL,
    Fk_Professor INT NOT NULL
);

CREATE TABLE IF NOT EXISTS C_CorrespondenciaTipoDisciplinasSecundario (
    Fk_MatrizCurricular INT NOT NULL,
    Fk_TipoDisciplina INT NULL
);

-- =============================================================================================
-- dInovarProfissional: vocational teaching. Classes hold subject offers (M_OfertaCurricular),
-- offers hold shifts, shifts hold enrolment lines (M_LinhaMatricula), lines point at enrolments.
-- =============================================================================================
CREATE DATABASE IF NOT EXISTS dInovarProfissional CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci;
USE dInovarProfissional;

CREATE TABLE IF NOT EXISTS M_Turma (
    PK_Turma INT NOT NULL,
    FK_EscolaAgrupamento INT NULL,              -- dInovarIdent.EscolasAgrupamento
    FK_Ano INT NULL,                            -- dInovarIdent.NomeAnoEscolar
    Designacao VARCHAR(50) NULL,
    AnoLectivo INT NOT NULL,
    FK_ProfessorDirectorTurma INT NULL,
    PRIMARY KEY (PK_Turma)
);

CREATE TABLE IF NOT EXISTS M_Matricula (
    PK_Matricula INT NOT NULL,
    FK_Aluno INT NULL,                          -- dInovarIdent.I_IdentAluno
    AlunoComNEE TINYINT(1) NULL,
    AlunoCEI TINYINT(1) NULL,
    EscalaoAse VARCHAR(10) NULL,
    PRIMARY KEY (PK_Matricula)
);

CREATE TABLE IF NOT EXISTS M_LinhaMatricula (
    PK_LinhaMatricula INT NOT NULL,
    FK_Matricula INT NULL,
    FK_OfertaTurno INT NULL,
    FK_SituacaoMatricula INT NULL,              -- 1 active (8 sometimes); 2, 3, 5, 7 left
    DataSituacao DATETIME NULL,
    PRIMARY KEY (PK_LinhaMatricula)
);

CREATE TABLE IF NOT EXISTS M_LinhaMatriculaFalta (
    PK_LinhaMatriculaFalta INT NOT NULL,
    FK_LinhaMatricula INT NULL,
    DataFalta DATE NULL,
    PRIMARY KEY (PK_LinhaMatriculaFalta)
);

-- Type (same values as the regular M_MatriculaFalta.FK_TipoFalta) and time of an absence.
CREATE TABLE IF NOT EXISTS M_TempoTipoFalta (
    FK_LinhaMatriculaFalta INT NOT NULL,
    FK_TipoFalta INT NULL,
    HoraInicio VARCHAR(5) NULL                  -- 'HH:mm'
);

CREATE TABLE IF NOT EXISTS M_OfertaTurno (
    PK_OfertaTurno INT NOT NULL,
    FK_OfertaCurricular INT NULL,
    Numero INT NULL,
    PRIMARY KEY (PK_OfertaTurno)
);

CREATE TABLE IF NOT EXISTS M_OfertaCurricular (
    PK_OfertaCurricular INT NOT NULL,
    FK_Turma INT NULL,
    FK_DistribuicaoCurricular INT NULL,
    cargahoraria DECIMAL(8,2) NULL,
    PRIMARY KEY (PK_OfertaCurricular)
);

-- Teachers of a shift.
CREATE TABLE IF NOT EXISTS M_ProfessorTurno (
    FK_OfertaTurno INT NOT NULL,
    FK_Professor INT NOT NULL
);

CREATE TABLE IF NOT EXISTS C_DistribuicaoCurricular (
    PK_DistribuicaoCurricular INT NOT NULL,
    FK_MatrizCurricular INT NULL,
    PRIMARY KEY (PK_DistribuicaoCurricular)
);

CREATE TABLE IF NOT EXISTS C_MatrizCurricular (
    PK_MatrizCurricular INT NOT NULL,
    FK_Curso INT NULL,
    FK_Disciplina INT NULL,
    Ordem INT NULL,
    Fk_GrupoOpcaoDisciplinar INT NULL,
    PRIMARY KEY (PK_MatrizCurricular)
);

CREATE TABLE IF NOT EXISTS C_Disciplina (
    PK_Disciplina INT NOT NULL,
    Sigla VARCHAR(20) NULL,
    NomeExtenso VARCHAR(200) NULL,
    codigointernodiscipextra INT NULL,          -- 3 = PLNM
    PRIMARY KEY (PK_Disciplina)
);

CREATE TABLE IF NOT EXISTS C_Curso (
    PK_Curso INT NOT NULL,
    FK_NivelEnsino INT NULL,
    PRIMARY KEY (PK_Curso)
);

-- Support sheets.
CREATE TABLE IF NOT EXISTS A_FichaAlunoApoio (
    AnoLectivo INT NOT NULL,
    FK_Aluno INT NULL,
    FK_Disciplina INT NULL,
    FK_ProfessorApoio INT NULL
);

-- Class agenda entries.
CREATE TABLE IF NOT EXISTS P_ProfessorAgenda (
    FK_Turma INT NULL,
    Descricao VARCHAR(500) NULL,
    Data DATETIME NULL
);

-- Dated lessons of a shift (record InovarProfissionalDAL.DAL.HorarioData).
CREATE TABLE IF NOT EXISTS HorarioDatas (
    Pk_HorarioDatas INT NOT NULL,
    Data DATE NULL,
    HoraInicio VARCHAR(5) NULL,
    HoraTermo VARCHAR(5) NULL,
    Fk_OfertaTurno INT NULL,
    PRIMARY KEY (Pk_HorarioDatas)
);

-- Lesson summaries (record InovarProfissionalDAL.DAL.ProfessorSumario).
CREATE TABLE IF NOT EXISTS P_ProfessorSumario (
    PK_ProfessorSumario INT NOT NULL,
    Fk_Turma INT NULL,
    Fk_Disciplina INT NULL,
    DataSumario DATE NULL,
    HoraInicio VARCHAR(5) NULL,
    HoraFim VARCHAR(5) NULL,
    Fk_Professor INT NULL,
    Fk_OfertaTurno INT NULL,
    PRIMARY KEY (PK_ProfessorSumario)
);
