' Loads the configuration screen: it keeps the caller's flag and student dictionary, opens the
' service-access and payment-plan APIs, then fills each child section in turn. Values from the
' access record and the session are passed into the email, general-settings and document-series
' sections.
Imports MilaLia.Core
Imports Faturacao.ExternalServices.Domain

Public Class CtrConfiguracao
    Dim dirtyWarning As New WarningOnDirty
    Dim APIAcesso As API.V1.AcessoAoServico
    Dim Ac As AcessoServico
    Dim UtInovar As Boolean
    Dim TipoDocSerieEscolhido As ConfigTipoDoc
    Dim APIPlanos As API.V1.PlanosDePagamento
    Dim _DcAlunos As Dictionary(Of Integer, DadosAluno)


    Public Sub PopulateForm(ByVal UtInovar As Boolean, ByVal DcAlunos As Dictionary(Of Integer, DadosAluno), ByVal listaAnosLetivos As List(Of Integer))
        Me.UtInovar = UtInovar
        _DcAlunos = DcAlunos

        APIAcesso = New API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent())

        ' Record 1 is fetched first because its EmailEscola value is handed to the email section
        ' further down.
        Ac = APIAcesso.Get(1)

        dirtyWarning.SetOriginalWarningControlTemplate()
        ' Dirty warnings are off only while the payment-plans API is created, then switched back
        ' on.
        dirtyWarning.SetWarningsToEnableTo(False)

        APIPlanos = New API.V1.PlanosDePagamento(ApplicationHelper.GetCnnStrIdent())

        dirtyWarning.SetWarningsToEnableTo(True)


        Dim ucUtilizadores As New MenuUtilizadores
        ucUtilizadores.PopulateForm(ApplicationHelper.CnnUtilizadores)
        ucUtilizadores.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        ' The users menu is created here at run time and docked to fill the permissions tab.
        tabPermissoes.Controls.Add(ucUtilizadores)

        FamiliasProdutos1.PopulateForm(ApplicationHelper.CnnIdent())

        ConfGerais1.PopulateForm(SessionHelper.AnoLetivoInteiro, DcAlunos, listaAnosLetivos)

        configEmail.PopulateForm(Ac.EmailEscola, _DcAlunos)

        DocumentosSeries1.PopulateForm(SessionHelper.TipoUtilizadorInovar)
    End Sub

End Class
