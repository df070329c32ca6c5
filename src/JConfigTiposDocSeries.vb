' Edits one document series configuration: PopulateForm shows a SerieConfig in the controls and
' keeps it, and saving copies the two checkbox values back into that same record, stores it
' through DocumentosGeralService and closes the form. PopulateForm must run before saving.
Partial Public Class JConfigTiposDocSeries
    Inherits MilaLia.Core.Web.FormBase

    Private _dados As DBASE.Models.Documentos.SerieConfig
    Public Sub PopulateForm(info As DBASE.Models.Documentos.SerieConfig)
        _dados = info
        txtSerie.Text = info.Serie
        txtTipoDoc.Text = info.TipoDoc
        chkEnviaPorEmail.Checked = info.PermiteEnvioPorEmail
        chkMostrarNaContaCorrente.Checked = info.MostrarNaContaCorrente
    End Sub

    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles btGravar.Click
        ' A blank series or document type stops the save without any message.
        If DadosValidos() = False Then Exit Sub

        ' Only the checkboxes are copied back; edits to the series or type text boxes never reach
        ' the record.
        _dados.PermiteEnvioPorEmail = chkEnviaPorEmail.Checked
        _dados.MostrarNaContaCorrente = chkMostrarNaContaCorrente.Checked

        Dim serv As New DBASE.Services.Documentos.DocumentosGeralService
        _dados = serv.SaveSerieConfig(_dados, DaNomeUtilizador)

        Me.Close()
        Me.Dispose()
    End Sub

    Private Function DadosValidos() As Boolean
        If String.IsNullOrWhiteSpace(txtSerie.Text) Then Return False
        If String.IsNullOrWhiteSpace(txtTipoDoc.Text) Then Return False

        Return True
    End Function


End Class
