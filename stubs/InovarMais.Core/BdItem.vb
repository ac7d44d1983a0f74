' Stands in for the maker's InovarMais.Core.Shared.BdItem: the database handles the project passes to SQL.
' Every name the project uses maps, by value, to one of the three databases:
'   1 = dInovarProfissional (vocational), 2 = dInovarPreCicloUm (regular), 3 = dInovarIdent (shared).
' [Shared] is a class (not a namespace) so that SQL can inherit it: SQL.BdItem is then the very same type,
' and files importing both InovarMais.Core.SQL and InovarMais.Core.Shared see one BdItem, not two.

Namespace InovarMais.Core

    Public Class [Shared]

        Public Enum BdItem
            ' dInovarProfissional (vocational)
            Profissional = 1
            InovarProfissional = Profissional
            INOVAR_PROFISSIONAL = Profissional
            BdProfissional = Profissional
            ProfissionalSIGE = Profissional
            ccp = Profissional
            [Default] = Profissional
            Sgascd = Profissional
            DSP = Profissional

            ' dInovarPreCicloUm (regular teaching)
            EnsinoBasico = 2
            Aplicacao = EnsinoBasico
            Inovar = EnsinoBasico
            InovarAlunos = EnsinoBasico
            BD = EnsinoBasico
            BD2 = EnsinoBasico
            RoundTable = EnsinoBasico
            Novo = EnsinoBasico
            gepriv = EnsinoBasico
            i9Core = EnsinoBasico
            Turno = EnsinoBasico
            SUCESSO = EnsinoBasico
            SGE = EnsinoBasico
            Legacy = EnsinoBasico
            gestao = EnsinoBasico
            Alunos = EnsinoBasico
            Nênia = EnsinoBasico
            BdEducar = EnsinoBasico
            RegimeGeral = EnsinoBasico
            P1 = EnsinoBasico
            DashboardProfessorTitularSAISJ = EnsinoBasico

            ' dInovarIdent (shared data)
            Identificacao = 3
            Ident = Identificacao
            BdComum = Identificacao
            IDU = Identificacao
            Pr = Identificacao
            i9DSG = Identificacao
            BdAluno = Identificacao
            LegadoConfig = Identificacao
            BdFuncionarios9 = Identificacao
            dash = Identificacao
        End Enum

        Protected Sub New()
        End Sub

    End Class

End Namespace
