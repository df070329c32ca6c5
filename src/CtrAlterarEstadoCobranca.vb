' Once the dialog raises GravouDados, finds the active mandate whose text matches TxtMandato and
' saves it with EstadoEnvio "RCUR". PopulateForm switches the dirty warning off and back on.
Imports Faturacao.RelatoriosFaturacao
Public Class CtrAlterarEstadoCobranca
    Inherits MilaLia.Core.Web.UserControlBase
    Dim dirtyWarning As New WarningOnDirty()

    Public Sub PopulateForm()
        Me.dirtyWarning.SetOriginalWarningControlTemplate()
        'Em seguida só atualizar o warning depois
        Me.dirtyWarning.SetWarningsToEnableTo(False)
        'depois de ter feito o preenchimento inicial 
        'warning sobre os controlos 
        Me.dirtyWarning.SetWarningsToEnableTo(True)
    End Sub

    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles btMudarEstadoCobr.Click
        Dim NewForm As New JPassUtilizadorInovar()
        NewForm.PopulateForm()
        ' The state change runs only when the dialog raises GravouDados.
        AddHandler NewForm.GravouDados, AddressOf MudarEstadoCobrancaMandato
        DirectCast(NewForm, Gizmox.WebGUI.Forms.Form).ShowDialog()
    End Sub

    Private Sub MudarEstadoCobrancaMandato()
        Dim cM As New API.V2.MandatosCliente(ApplicationHelper.GetCnnStrIdent)
        Dim lM As List(Of Mandatos) = cM.GetAtivos
        ' Find returns the first mandate whose GetMandatoStr equals the typed text, and inactive
        ' mandates never match.
        Dim M As Mandatos = lM.Find(Function(x) x.GetMandatoStr = TxtMandato.Text)
        If M Is Nothing Then
            MyMsg.W("O Mandato Não existe")
        Else
            'Está tudo corrreto
            M.EstadoEnvio = "RCUR"
            cM.Save(M)
            MyMsg.W("Concluido")
        End If
    End Sub
End Class
