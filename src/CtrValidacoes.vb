' Validates the students and school year handed to PopulateForm and lists the results as buttons.
' BtValidar opens a progress form that runs CarregaDados, which fills _LstValidacoes from
' ValidacoesService. When that finishes, ConcluiuCarregar either shows the captured error or
' rebuilds the button list. Clicking a button shows that validation's details in PnlValidacao.
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.Web.Services.ValidacoesService
Imports MilaLia.Core.Web
Imports TaskBarEx
Imports Faturacao.Web.Services
Imports Gizmox.WebGUI.Forms
Imports System.Drawing

Public Class CtrValidacoes
    Inherits UserControlBase

    Private dirtyWarning As New WarningOnDirty()
    Private _AnoLetivo As Int32
    Private _DcAlunos As Dictionary(Of Integer, DadosAluno)
    Private _LstValidacoes As New List(Of Validacao)
    Private _PBar As FrmProgressBar
    Private _ErroBarraProgresso As String = ""
    Public Sub New()

        ' O método InitializeComponent() é necessário para Windows Forms Designer
        InitializeComponent()
        ' Adicionar qualquer inicialização depois da chamada InitializeComponent().

    End Sub

    Public Sub PopulateForm(DcAlunos As Dictionary(Of Integer, DadosAluno), AnoLetivo As Int32)
        dirtyWarning.SetOriginalWarningControlTemplate()
        ' Warnings are switched off while the new data is stored and switched back on afterwards.
        dirtyWarning.SetWarningsToEnableTo(False)
        _AnoLetivo = AnoLetivo
        _DcAlunos = DcAlunos
        dirtyWarning.SetWarningsToEnableTo(True)
    End Sub

    Private Sub CallProgressBarValidarDados()
        ' Cleared on each run so an earlier failure does not hide new results.
        _ErroBarraProgresso = ""
        Dim stamp = "CarregaDadosValidacao" & Guid.NewGuid.ToString
        _PBar = New FrmProgressBar(stamp, True)
        _PBar.SetTitle("Validar")
        ' The completion callback is registered before the task starts.
        _PBar.Terminou(AddressOf ConcluiuCarregar)
        _PBar.RunTask(AddressOf CarregaDados)
    End Sub
    Private Sub CarregaDados()
        Try
            Dim _Validacoes = New ValidacoesService
            _LstValidacoes = _Validacoes.GetValidacoes(_DcAlunos, _AnoLetivo, _PBar)

        Catch ex As Exception
            ' The error text is kept for ConcluiuCarregar to show, and _LstValidacoes then keeps
            ' its previous list.
            _ErroBarraProgresso = ex.ToString
        End Try
    End Sub
    Private Sub ConcluiuCarregar()
        If _ErroBarraProgresso <> "" Then
            MyMsg.W(_ErroBarraProgresso)
            Exit Sub
        End If
        PreencheDados()
    End Sub

    Private Sub PreencheDados()
        ' Cleared first so that repeated runs do not stack duplicate buttons.
        FlowLayoutPanel1.Controls.Clear()
        For Each validacao In _LstValidacoes
            Dim botao = CriaBotao(validacao)
            FlowLayoutPanel1.Controls.Add(botao)
        Next
    End Sub

    Private Function CriaBotao(Validacao As Validacao) As Button
        Dim bt As New Button
        bt.BackColor = Color.White
        bt.CustomTemplate = "BtSoTexto"
        bt.Font = New Drawing.Font("Arial", 8.25, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CType(0, Byte))
        bt.ForeColor = Color.Black
        bt.Location = New Point(0, 0)
        bt.Size = New Size(296, 25)
        bt.Text = Validacao.Titulo
        ' The Tag carries the validation so that MostraErros can read it back from the sender.
        bt.Tag = Validacao
        MilaLia.Core.Web.Style.Styler.ForceApply(bt)
        AddHandler bt.Click, AddressOf MostraErros
        Return bt
    End Function


    Private Sub MostraErros(sender As Object, e As EventArgs)
        Dim bt = TryCast(sender, Button)
        If bt Is Nothing Then Exit Sub
        Dim validacao = TryCast(bt.Tag, Validacao)
        If validacao Is Nothing Then Exit Sub
        ' Only one detail control is shown at a time, replacing any earlier one.
        PnlValidacao.Controls.Clear()
        Dim ctrvalidacao As New CtrValidacaoGeral
        ctrvalidacao.Dock = DockStyle.Fill
        ctrvalidacao.PopulateForm(validacao)
        PnlValidacao.Controls.Add(ctrvalidacao)
    End Sub

    Private Sub BtValidar_Click(sender As Object, e As EventArgs) Handles BtValidar.Click
        CallProgressBarValidarDados()
    End Sub
End Class
