' The project's own screen, missing from src (Faturacao.Web.Ferramentas): the "Ferramentas (Venda / CC)" tab of
' MenuConfiguracao and MenuFaturacaoDiversos (Inovar users). It gathers the tools no other screen hosts and that
' take these data (school e-mail, school year and school years): each in a tab, filled when chosen, and the tools
' that open in a window (JRelacaoDocumentosV3, JCorrigeDadosDocumentos, JRecuperarRecibos, JOpcoesReciclar) in the
' first tab.
Imports Gizmox.WebGUI.Forms
Imports Faturacao.API.V1
Imports Faturacao.ExternalServices.Domain

Public Class Ferramentas
    Inherits MilaLia.Core.Web.UserControlBase

#Region "Variáveis"

    Private _EmailEscola As String = ""
    Private _UtilizadorInovar As Boolean
    Private _AnoLetivo As Integer
    Private _ListaAnos As New List(Of Integer)
    ''' <summary>Tabs already filled (each tool is filled once, when first chosen).</summary>
    Private _Preenchidos As New HashSet(Of String)

#End Region

#Region "Construtor e preenchimento"

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub PopulateForm(EmailEscola As String, UtilizadorInovar As Boolean, AnoLetivo As Integer, ListaAnos As List(Of Integer))
        _EmailEscola = If(EmailEscola, "")
        _UtilizadorInovar = UtilizadorInovar
        _AnoLetivo = AnoLetivo
        _ListaAnos = If(ListaAnos, New List(Of Integer))
        _Preenchidos.Clear()
        TabControlFerramentas.SelectedIndex = 0
        VerificaTabs()
    End Sub

    Private Sub TabControlFerramentas_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControlFerramentas.SelectedIndexChanged
        VerificaTabs()
    End Sub

    ''' <summary>Fills the chosen tab's tool the first time it is chosen.</summary>
    Private Sub VerificaTabs()
        Dim Tab As TabPage = TabControlFerramentas.SelectedItem
        If Tab Is Nothing OrElse _Preenchidos.Contains(Tab.Name) Then Exit Sub
        _Preenchidos.Add(Tab.Name)
        Select Case Tab.Name
            Case TabCtrAlterarIvaProduto.Name
                CtrAlterarIvaProduto1.PopulateForm()
            Case TabCtrAlterarNifAgenda.Name
                CtrAlterarNifAgenda1.PopulateForm(_ListaAnos)
            Case TabCtrRetirarProdutosAgenda.Name
                CtrRetirarProdutosAgenda1.PopulateForm(_ListaAnos)
            Case TabCtrlListagemProdutosDeAlunos.Name
                CtrlListagemProdutosDeAlunos1.PopulateForm(_AnoLetivo, _ListaAnos)
            Case TabCtrImportarResponsaveis.Name
                CtrImportarResponsaveis1.PopulateForm()
            Case TabCtrlCorrigeDocumentos.Name
                CtrlCorrigeDocumentos1.PopulateForm()
            Case TabCtrMovimentosTesouraria.Name
                CtrMovimentosTesouraria1.PopulateForm()
            Case TabCtrAlterarEstadoCobranca.Name
                CtrAlterarEstadoCobranca1.PopulateForm()
            Case TabCtrLogPagamentosMB.Name
                CtrLogPagamentosMB1.PopulateForm()
            Case TabCtrCamposUtilizador.Name
                CtrCamposUtilizador1.PopulateForm()
            Case TabCtrConsultaBD.Name
                CtrConsultaBD1.PopulateForm()
            Case TabCtrAtualizaWebAPI.Name
                CtrAtualizaWebAPI1.PopulateForm()
        End Select
    End Sub

    ''' <summary>Concurrent change to an agenda: the tool is filled again.</summary>
    Private Sub ErroConcurrencialAgendas()
        MyMsg.W("Não pode guardar porque houve alterações na agenda por parte de outro utilizador. A agenda foi recarregada")
        _Preenchidos.Remove(TabControlFerramentas.SelectedItem.Name)
        VerificaTabs()
    End Sub

    Private Sub Ferramentas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AddHandler CtrAlterarNifAgenda1.ErroConcurrencial, AddressOf ErroConcurrencialAgendas
        AddHandler CtrRetirarProdutosAgenda1.ErroConcurrencial, AddressOf ErroConcurrencialAgendas
    End Sub

#End Region

#Region "Ferramentas em janela"

    Private Function DadosAcesso() As AcessoServico
        Dim Acesso = New AcessoAoServico(ApplicationHelper.GetCnnStrIdent).Get(1)
        If Acesso Is Nothing Then Acesso = New AcessoServico
        Return Acesso
    End Function

    Private Sub btColocarDocumentosAgenda_Click(sender As Object, e As EventArgs) Handles btColocarDocumentosAgenda.Click
        Dim frm As New JRelacaoDocumentosV3
        frm.PopulateForm(DadosAcesso(), _EmailEscola, New List(Of String), New List(Of String), _ListaAnos)
        frm.ShowDialog()
    End Sub

    Private Sub btCorrigirDatasDocumentos_Click(sender As Object, e As EventArgs) Handles btCorrigirDatasDocumentos.Click
        Dim frm As New JCorrigeDadosDocumentos
        frm.PopulateForm(DadosAcesso())
        frm.ShowDialog()
    End Sub

    Private Sub btRecuperarRecibos_Click(sender As Object, e As EventArgs) Handles btRecuperarRecibos.Click
        Dim frm As New JRecuperarRecibos
        frm.PopulateForm()
        frm.ShowDialog()
    End Sub

    Private Sub btReciclarWebAPI_Click(sender As Object, e As EventArgs) Handles btReciclarWebAPI.Click
        Dim frm As New JOpcoesReciclar
        frm.PopulateForm()
        frm.ShowDialog()
    End Sub

#End Region

End Class
