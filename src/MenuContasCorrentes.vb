' A user control that groups current-account features into tabs and fills each tab's child control
' only when that tab is selected. PopulateForm must run first: it stores the school email, school
' year and year list, pushes connection and user data into the shared SessionHelper,
' ApplicationHelper and VariaveisGlobais state, and builds a student lookup keyed by IdAluno.
' SetAccess then sets tab visibility from permissions. Calling it after PopulateForm overrides the
' Multibanco visibility that PopulateForm computed. The two SelectedIndexChanged handlers pass the
' stored fields to the selected tab's control.
Imports MilaLia.Core.Web
Imports MilaLia.Core
Imports Faturacao.ExternalServices.Domain

Public Class MenuContasCorrentes
    Inherits MilaLia.Core.Web.UserControlBase

    Private EmailEscola As String
    Private utilizadorInovar As Boolean
    Private AnoLetivo As Integer
    Private _listaAnosLetivos As New List(Of Integer)

    ''' <summary>
    ''' Students keyed by IdAluno, derived from the NIF-keyed dictionary passed to PopulateForm, for
    ''' the consultation tab.
    ''' </summary>
    Private _dcIdAluno As New Dictionary(Of Integer, DadosAluno)

    Public Sub PopulateForm(ByVal _emailEscola As String,
                            ByVal _utilizadorInovar As Boolean,
                            ByVal _anoLetivo As Integer,
                            ByVal cnnUtilizadores As String,
                            ByVal pkUtilizador As Integer,
                            ByVal dadosEmail As DadosEmailAlunos,
                            ByVal listaAnosLetivos As List(Of Integer),
                            ByVal DicNifAlunoTurmas As Dictionary(Of String, DadosAluno))


        ' Fixed list of school NIFs that get the Multibanco tab without being Inovar users.
        Dim NifFacturaElectronica As List(Of String) = New List(Of String) From
        {
            "506692663",
            "501670084",
            "5417150738",
            "999999001"
        }
        ' Multibanco is hidden by default and shown only for Inovar users or a school whose NIF is
        ' in the list above.
        TabPageMultibanco.Hide()

        If (_utilizadorInovar OrElse NifFacturaElectronica.Contains(SessionHelper.NIFEscola)) Then
            Me.TabPageMultibanco.Show()
        End If

        TabPageMBway.Visible = _utilizadorInovar

        ApplicationHelper.CnnUtilizadores = cnnUtilizadores
        SessionHelper.PKUtilizador = pkUtilizador
        SessionHelper.DadosEmailAlunos = dadosEmail
        SessionHelper.AnoLetivoInteiro = _anoLetivo
        SessionHelper.TipoUtilizadorInovar = _utilizadorInovar

        VariaveisGlobais.DicNifTurma = DicNifAlunoTurmas

        ' Rebuilt on every call so students from an earlier call don't remain.
        _dcIdAluno = New Dictionary(Of Integer, DadosAluno)

        For Each nif As String In DicNifAlunoTurmas.Keys
            Dim d As DadosAluno = DicNifAlunoTurmas.Item(nif)
            ' If two NIFs share an IdAluno, the later one replaces the earlier. For example, two
            ' entries with IdAluno 7 leave a single entry.
            _dcIdAluno(d.IdAluno) = d
        Next

        EmailEscola = _emailEscola
        Me.utilizadorInovar = _utilizadorInovar
        AnoLetivo = _anoLetivo
        _listaAnosLetivos = listaAnosLetivos
        ' The operations control is filled here as well as when its tab is selected.
        OperacoesContaCorrente1.PopulateForm(EmailEscola)

        ' Reads TipoUtilizadorInovar from the session, so it depends on the assignment above
        ' happening first.
        Me.TabPageIbanDigital.Visible = SessionHelper.TipoUtilizadorInovar OrElse ApplicationHelper.IsNIFRalvoVan(SessionHelper.NIFEscola)

    End Sub

    Public Sub SetAccess(ByVal canAccessOpCC As Boolean,
                         ByVal canAccessDD As Boolean,
                         ByVal canAccessConsulta As Boolean,
                         ByVal canAccessUtilitarios As Boolean,
                         ByVal canAccesMultibanco As Boolean)

        TabOpCC.Visible = canAccessOpCC
        TabDD.Visible = canAccessDD
        TabConsultaCC.Visible = canAccessConsulta
        TabUtilitarios.Visible = canAccessUtilitarios
        TabPageMultibanco.Visible = canAccesMultibanco

    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        If TabControl1.SelectedTab.Name = "" Then
            Exit Sub
        End If
        ' Tabs are matched by Name, so each tab needs a distinct name for the right control to
        ' load.
        Select Case TabControl1.SelectedTab.Name
            Case TabOpCC.Name
                OperacoesContaCorrente1.PopulateForm(EmailEscola)
            Case TabDD.Name
                CobrancasBancarias1.PopulateForm(EmailEscola, Me.utilizadorInovar)
            Case TabConsultaCC.Name
                ' Uses the IdAluno dictionary built in PopulateForm.
                ListaMapasCtrl1.PopulateForm(AnoLetivo, "", "", _dcIdAluno, TipoMapas.MapasCC, Nothing)
            Case TabUtilitarios.Name
                ImportarPendentes1.PopulateForm(Me.AnoLetivo, Me._listaAnosLetivos)
            Case TabPageMultibanco.Name
                ifThenPayLista.PopulateForm(ApplicationHelper.DadosAcesso())
            Case TabPageMBway.Name
                CtrlDocsPagosMBway1.PopulateForm(ApplicationHelper.DadosAcesso())
            Case TabPageIbanDigital.Name
                CtrIBANdigital1.PopulateForm(ApplicationHelper.DadosAcesso())
        End Select

    End Sub

    Private Sub TabControl2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl2.SelectedIndexChanged
        Select Case TabControl2.SelectedTab.Name
            Case TabImportarPendentes.Name
                ' Fills the same ImportarPendentes1 control that the Utilitarios tab fills.
                ImportarPendentes1.PopulateForm(Me.AnoLetivo, Me._listaAnosLetivos)
            Case TabPendentesOutros.Name
                NovoPendenteOutros1.PopulateForm()

        End Select
    End Sub

End Class
