' A dashboard control that offers a combo of views (direction, one entry per class the teacher
' directs, and a teacher view) and shows the matching child control. Populate builds the combo
' rows and creates the child controls from ClassHelper queries. Picking an entry runs a Run*
' function through Taskinator and passes its result to the matching FinalReact* callback, which
' shows the cached control or populates and adds it. Flags and dictionaries mark which data
' generators already exist, so returning to an entry reuses them until RefreshAnoLetivo resets the
' flags. Populate must run first, since it attaches the combo and checkbox handlers that Disposed
' later removes.
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core

Public Class JShowDash

    Private userName As String
    Private anoLetivo As Integer
    Private temRegular As Boolean
    Private temProfissional As Boolean
    Private idProfessor As Integer


    Private acessKeyPAA As String
    'Instancia
    Private gestorPreferencias As IPreferences


#Region "Event Decorator"
    Public Event Miminized()
    Public Event FinishedPopulating()
#End Region

    ''' <summary>
    ''' Set to True only when Populate builds no combo rows, so the caller can check it after
    ''' Populate to see that nothing is available.
    ''' </summary>
    Public NaoTemRegistos As Boolean = False


#Region "IDs filhos"

    Private d As DashBoardDirecao
    Private docente As DashBoardDocente
    ''' <summary>
    ''' Child controls are created in Populate, one per class, but get their data only the first
    ''' time that class is selected.
    ''' </summary>
    Private dicDTs As New Dictionary(Of DataGeneratorDT.Turma, DashBoardDiretorTurma)

    Private direcaoJaPreenchida As Boolean
    Private docenteJaPreenhido As Boolean

    ''' <summary>
    ''' Marks the classes whose DataGeneratorDT has been built; RefreshAnoLetivo replaces it with an
    ''' empty dictionary so data is rebuilt for the new year.
    ''' </summary>
    Dim turmasJaPreenchidas As New Dictionary(Of DataGeneratorDT.Turma, Boolean)

    ''' <summary>
    ''' Maps the combo key strings "1", "2", … to the class they stand for, so the selection handler
    ''' can tell class entries apart from "DR" and "D".
    ''' </summary>
    Private dMapaTurmas As New Dictionary(Of String, DataGeneratorDT.Turma)

#End Region

    Public ReadOnly Property AnoLetivoSelecionado As Integer
        Get
            Return anoLetivo
        End Get
    End Property

    'Constructor
    Public Sub New(user As String, anoLetivo As Integer, temRegular As Boolean, temProfissional As Boolean, gestorPreferencias As IPreferences, acessKeyPAA As String)
        InitializeComponent()
        userName = user
        Me.anoLetivo = anoLetivo
        Me.temRegular = temRegular
        Me.temProfissional = temProfissional
        Me.gestorPreferencias = gestorPreferencias
        Me.acessKeyPAA = acessKeyPAA
    End Sub

#Region "Refresh"
    ''' <summary>
    ''' Clearing PaContent means GereControlos finds no match afterwards, so the next selection
    ''' populates the existing child control again and adds it back, using data rebuilt for the new
    ''' year.
    ''' </summary>
    Public Sub RefreshAnoLetivo(ByVal anoLetivo As Integer)
        Me.anoLetivo = anoLetivo
        Me.PaContent.Controls.Clear()
        direcaoJaPreenchida = False
        docenteJaPreenhido = False
        turmasJaPreenchidas = New Dictionary(Of DataGeneratorDT.Turma, Boolean)
    End Sub
#End Region


#Region "Populate"

    Dim objDiretor As DataGeneratorDirecao
    Dim dicObjDT As New Dictionary(Of DataGeneratorDT.Turma, DataGeneratorDT)
    Dim objDocente As DataGeneratorDocente

    'US DB 12
    Public Sub Populate(eAdministrador As Boolean, idProfessor As Integer)
        Try

            Me.idProfessor = idProfessor


            'Reset combo
            cmbTipo.DataSource = Nothing
            cmbTipo.SelectedItem = Nothing

            'Init toggle
            ckbNaoMostrarMais.Checked = gestorPreferencias.GetNaoMostrarAoEntrar()

            'Origem de dados para a combo
            Dim dt As DataTable = New DataTable()
            'Descrição
            dt.Columns.Add("Key", GetType(String))
            dt.Columns.Add("Value", GetType(String))
            dt.AcceptChanges()
            ' Row order is Direção, then the classes, then Docente. For example, an administrator
            ' who directs two classes and also teaches gets the keys DR, 1, 2, D.
            If eAdministrador Then
                d = New DashBoardDirecao() With {.Dock = DockStyle.Top, .Tag = "DR"}
                dt.Rows.Add("DR", "Direção")
            End If

            Dim l As List(Of DataGeneratorDT.Turma) = ClassHelper.VerificaDocenteComDT(idProfessor, Me.anoLetivo, Me.temProfissional)

            Dim i As Integer = 1
            For Each t As DataGeneratorDT.Turma In l
                ' This tag must equal the idControl that FinalReact computes for the same class,
                ' or GereControlos would never find the cached control.
                Dim nt As New DashBoardDiretorTurma() With {.Dock = DockStyle.Top, .Tag = t.idEscola & t.idAno & t.nomeTurma & If(t.eProfissional, "P", "R")}
                dicDTs(t) = nt
                dMapaTurmas(CStr(i)) = t
                ' The integer key i is stored as text because the Key column is typed String,
                ' which matches the dMapaTurmas key CStr(i).
                dt.Rows.Add(i, "Direção de turma (" & DataGeneratorDT.BuildClassName(t.idAno, t.designacao, t.eProfissional) & ")")
                i = i + 1
            Next


            'Tem o docente alguma turma ou AP atribuida?
            Dim res As Boolean = ClassHelper.VerificaDocenteComTurmas(idProfessor, anoLetivo, temProfissional)
            If res Then
                docente = New DashBoardDocente() With {.Dock = DockStyle.Top, .Tag = "D"}
                dt.Rows.Add("D", "Docente")
            End If
            cmbTipo.DataSource = dt
            cmbTipo.DisplayMember = "Value"
            cmbTipo.ValueMember = "Key"

            '2. Se não existir nenhum segue
            If dt.Rows.Count = 0 Then
                NaoTemRegistos = True
                Exit Sub
            End If

            'Change attachement
            cmbTipo.SelectedIndex = -1
            AddHandler cmbTipo.SelectedValueChanged, AddressOf Me.cmbTipo_SelectedIndexChanged
            cmbTipo.SelectedIndex = 0

            AddHandler ckbNaoMostrarMais.CheckedChanged, AddressOf Me.ckbNaoMostrarMais_checkedChange


        Catch ex As Exception
            ' Any failure in Populate is written as text to the d_log table through a
            ' parameterised query and is not rethrown.
            SQL.Q(InovarMais.Core.[Shared].BdItem.dash, "insert into d_log ([Tipo],[Descricao], CreatedOn) values ('LogDashboard', @ex, GETDATE())", SQL.Parameter("ex", ex.ToString()))
        End Try

    End Sub
#End Region


#Region "Reports"

    ''' <summary>
    ''' Hides every control in PaContent and makes visible the last one whose tag equals the given
    ''' tag. It returns True when a cached control was found, so callers only populate and add a
    ''' control the first time it is shown.
    ''' </summary>
    Private Function GereControlos(tag As String) As Boolean
        Dim target As Control = Nothing
        For Each c As Control In PaContent.Controls
            Dim ct = TryCast(c.Tag, String)
            If ct = tag Then
                target = c
            End If

            'Oculta os outros
            c.Visible = False

        Next

        If target IsNot Nothing Then
            target.Visible = True
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' The Boolean from RunFilling is not read. The direction control is populated only when it is
    ''' not already in PaContent.
    ''' </summary>
    Private Sub FinalReactDiretor(val As Boolean)
        If Not GereControlos("DR") Then
            If objDiretor Is Nothing Then
                Exit Sub
            End If
            d.Populate(objDiretor.data, userName)
            PaContent.Controls.Add(d)
        End If

        'Esconde loading
        PALoading.Visible = False
        'Habilita a combo
        cmbTipo.Enabled = True
        'Force refresh
        Me.Update()

        RaiseEvent FinishedPopulating()
    End Sub

    Private Sub FinalReactDocente(val As Boolean)
        If Not GereControlos("D") Then
            If objDocente Is Nothing Then
                Exit Sub
            End If
            docente.Populate(objDocente, userName)
            PaContent.Controls.Add(docente)
        End If

        'Esconde loading
        PALoading.Visible = False
        'Habilita a combo
        cmbTipo.Enabled = True
        'Force refresh
        Me.Update()

        RaiseEvent FinishedPopulating()
    End Sub

    ''' <summary>
    ''' Relies on RunFillingDT having stored this class in dicObjDT; Populate created the matching
    ''' entry in dicDTs.
    ''' </summary>
    Private Sub FinalReact(t As DataGeneratorDT.Turma)
        'Generate ID
        Dim idControl As String = t.idEscola & t.idAno & t.nomeTurma & If(t.eProfissional, "P", "R")

        If Not GereControlos(idControl) Then

            dicDTs(t).Populate(dicObjDT(t))
            PaContent.Controls.Add(dicDTs(t))
        End If

        'Esconde loading
        PALoading.Visible = False
        'Habilita a combo
        cmbTipo.Enabled = True

        'Force refresh
        Me.Update()

        RaiseEvent FinishedPopulating()
    End Sub

    ''' <summary>
    ''' Builds the teacher data once, until RefreshAnoLetivo clears the flag. A failure is rethrown
    ''' as a new Exception carrying the original exception text.
    ''' </summary>
    Private Function RunFillingDocente() As Boolean
        If Not docenteJaPreenhido Then
            Try

                objDocente = New DataGeneratorDocente(anoLetivo, temProfissional, idProfessor, acessKeyPAA)
                docenteJaPreenhido = True
            Catch ex As System.Exception
                Throw New System.Exception(ex.ToString())
            End Try
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns the class it was given so that FinalReact receives the class and can look up both
    ''' the data and the control.
    ''' </summary>
    Private Function RunFillingDT(t As DataGeneratorDT.Turma) As DataGeneratorDT.Turma
        If Not turmasJaPreenchidas.ContainsKey(t) Then
            Try

                Dim turma = New DataGeneratorDT(anoLetivo, temProfissional, idProfessor, t)

                dicObjDT(t) = turma
                turmasJaPreenchidas(t) = True
            Catch ex As System.Exception
                Throw New System.Exception(ex.ToString())

            End Try
        End If
        Return t
    End Function

    'Executa em Task para não congelar UI
    Private Function RunFilling() As Boolean
        ' The flag is set only after the constructor succeeds, so a failed build is retried on the
        ' next selection.
        If Not direcaoJaPreenchida Then
            Try

                objDiretor = New DataGeneratorDirecao(anoLetivo, temRegular, temProfissional, acessKeyPAA)
                direcaoJaPreenchida = True
            Catch ex As System.Exception
                Throw New System.Exception(ex.ToString())
            End Try
        End If
        Return True

    End Function


#End Region

#Region "Events"

    Private Sub JShowDash_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        RemoveHandler cmbTipo.SelectedValueChanged, AddressOf Me.cmbTipo_SelectedIndexChanged
        RemoveHandler ckbNaoMostrarMais.CheckedChanged, AddressOf Me.ckbNaoMostrarMais_checkedChange
    End Sub

    Private Sub JShowDash_Load(sender As Object, e As EventArgs) Handles Me.Load
        logoLoading.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.loading)
        logoLoading.BackgroundImageLayout = ImageLayout.Stretch
    End Sub

    'Colapsa
    Private Sub lblMinimizar_Click(sender As Object, e As EventArgs) Handles lblMinimizar.Click
        RaiseEvent Miminized()
    End Sub

    'Trabalha consociado com o metodo FinalReact@'s e consoante a escolha
    Private Sub cmbTipo_SelectedIndexChanged(sender As Object, e As EventArgs)

        If cmbTipo.SelectedValue Is Nothing Then
            Exit Sub
        End If

        cmbTipo.Enabled = False
        PALoading.Visible = True

        Dim myTask As Taskinator
        If cmbTipo.SelectedValue = "DR" Then
            myTask = New Taskinator()
            myTask.Run(AddressOf RunFilling, AddressOf FinalReactDiretor)


        ElseIf cmbTipo.SelectedValue = "D" Then
            myTask = New Taskinator()
            myTask.Run(AddressOf RunFillingDocente, AddressOf FinalReactDocente)

        Else
            If dMapaTurmas.ContainsKey(cmbTipo.SelectedValue) Then
                Dim t As DataGeneratorDT.Turma = dMapaTurmas(cmbTipo.SelectedValue)
                myTask = New Taskinator()
                myTask.Run(AddressOf RunFillingDT, t, AddressOf FinalReact)

            End If
        End If

    End Sub

    ''' <summary>
    ''' Saves the checkbox state straight into the preferences store. Populate initialises the
    ''' checkbox before it attaches this handler, so that initial value is not written back.
    ''' </summary>
    Private Sub ckbNaoMostrarMais_checkedChange(sender As Object, e As EventArgs)
        gestorPreferencias.SetNaoMostrarAoEntrar(ckbNaoMostrarMais.Checked)
    End Sub

#End Region
End Class
