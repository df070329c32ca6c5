' Lets the user pick a zip holding a new web service version, shows the version details of the web
' assembly inside it, and uploads the zip to the service address and, if one is stored, to a print
' address. PopulateForm must run first, because it loads the access record into _dadosAcesso,
' which ConfirmaEnvio and PreencheDetalhesLog both read. Sending goes through a password form
' whose GravouDados event calls ConfirmaEnvio. After a full success the fields are cleared and the
' version log is fetched again.
Imports Faturacao.API.V1
Imports Faturacao.Helpers

Public Class CtrAtualizaWebAPI
    Private _serv As New WebAPIAtualizacao
    ''' <summary>
    ''' Holds the service and print URLs. When no record is stored it becomes a blank object, so
    ''' later property reads never meet Nothing.
    ''' </summary>
    Private _dadosAcesso As AcessoServico

    Public Sub PopulateForm()
        Dim acesso As New API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent())
        ' Only the record with key 1 is read.
        _dadosAcesso = acesso.Get(1)
        If _dadosAcesso Is Nothing Then
            _dadosAcesso = New AcessoServico
        End If

        txtEndereco.Text = _dadosAcesso.WsUrl
        txtUrlImprimir.Text = _dadosAcesso.UrlImprimir

        PreencheDetalhesLog()
    End Sub

    Private Sub PreencheDetalhesLog()
        ' Without a service URL no log is requested, and the log box keeps its current text.
        If String.IsNullOrEmpty(_dadosAcesso.WsUrl) Then Exit Sub

        Dim ret As ExternalServices.Domain.ServerRequest(Of String) = _serv.GetLogVersao(_dadosAcesso.WsUrl)
        If ret Is Nothing OrElse ret.Dados Is Nothing Then
            Exit Sub
        End If
        txtLog.Text = ret.Dados
    End Sub

    Private Sub LimpaControlos()
        OpenFileDialog1.FileName = ""

        txtData.Text = ""
        txtVersao.Text = ""
        txtCompilacao.Text = ""

        txtLog.Text = ""
        txtFicheiro.Text = ""
    End Sub

    Private Sub btFicheiro_Click(sender As Object, e As EventArgs) Handles btFicheiro.Click
        OpenFileDialog1.ShowDialog()
    End Sub

    Private Sub btEnviar_Click(sender As Object, e As EventArgs) Handles btEnviar.Click
        ' Both values must be set. The text box is emptied when a non-zip file is rejected, so a
        ' rejected file cannot be sent.
        If OpenFileDialog1.FileName = "" OrElse txtFicheiro.Text = "" Then
            MyMsg.W("Não há dados para enviar")
            Exit Sub
        End If

        Dim frm As New JPassUtilizadorGalmelio
        frm.PopulateForm()
        ' The upload happens only if the password form raises GravouDados. Closing the form any
        ' other way sends nothing.
        AddHandler frm.GravouDados, New JPassUtilizadorGalmelio.GravouDadosEventHandler(Sub() ConfirmaEnvio())
        frm.ShowDialog()
    End Sub

    Private Sub ConfirmaEnvio()
        ' The service address comes from the text box, while the print address comes from the
        ' stored record.
        If String.IsNullOrEmpty(txtEndereco.Text) Then
            MyMsg.W("Acesso ao serviço inválido")
            Exit Sub
        End If
        Dim ret As ExternalServices.Domain.ServerRequest(Of String) = _serv.EnviarFicheiro(OpenFileDialog1.FileName, txtEndereco.Text)
        If ret Is Nothing Then
            MyMsg.W("Erro a enviar versão")
            Exit Sub
        End If

        If Not ret.Success Then
            MyMsg.W(ret.Message)
            Exit Sub
        End If

        ' The print upload is skipped when no print URL is stored. If it fails, the method exits
        ' before clearing the form, even though the main upload has already succeeded.
        If Not String.IsNullOrEmpty(_dadosAcesso.UrlImprimir) Then
            Dim retImprimir As ExternalServices.Domain.ServerRequest(Of String) = _serv.EnviarFicheiro(OpenFileDialog1.FileName, _dadosAcesso.UrlImprimir)
            If retImprimir Is Nothing Then
                MyMsg.W("Erro a enviar versão para o endereço de imprimir")
                Exit Sub
            End If
            If Not retImprimir.Success Then
                MyMsg.W(retImprimir.Message)
                Exit Sub
            End If
        End If

        MyMsg.W("Concluido")
        LimpaControlos()
        PreencheDetalhesLog()
    End Sub

    Private Sub OpenFileDialog1_FileOk(sender As Object, e As ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        If Not OpenFileDialog1.File.OriginalFileName.EndsWith(".zip", StringComparison.OrdinalIgnoreCase) Then
            MyMsg.W("O ficheiro deve ser no formato zip")
            txtFicheiro.Text = ""
            Exit Sub
        End If

        ' Each zip entry is extracted to the system temp folder, inspected, then deleted.
        Dim pastaTemp As String = System.IO.Path.GetTempPath
        txtFicheiro.Text = OpenFileDialog1.FileName
        Dim coll As Dictionary(Of String, DateTime) = Utils.DeCompress(OpenFileDialog1.FileName, pastaTemp, "")
        For Each ficheiro As String In coll.Keys
            Dim dataFich As DateTime = coll.Item(ficheiro)

            Dim ficheiroPath As String = System.IO.Path.Combine(pastaTemp, ficheiro)
            ' An entry whose combined path resolves outside the temp folder, such as "..\x.dll",
            ' is skipped and not deleted.
            If Not EstaDentroDaPasta(pastaTemp, ficheiroPath) Then
                Continue For
            End If
            ' Only these two assembly names fill the version, date and build fields. If both are
            ' present, the later entry overwrites the earlier.
            If ficheiro = "Galmelio.Faturacao.Web.dll" OrElse ficheiro = "Galmelio.Faturacao.WebV10.dll" Then
                Dim t As WebAPIAtualizacao.Versao = Utils.GetVersaoFicheiro(ficheiroPath)
                txtVersao.Text = t.NumVersao
                txtData.Text = dataFich & ""
                txtCompilacao.Text = t.Config
            End If

            System.IO.File.Delete(ficheiroPath)
        Next
    End Sub

    Private Shared Function EstaDentroDaPasta(pasta As String, caminho As String) As Boolean
        Dim base As String = System.IO.Path.GetFullPath(pasta)
        ' The trailing separator stops a path such as "C:\Temp2\a" from matching the base
        ' "C:\Temp".
        If Not base.EndsWith(System.IO.Path.DirectorySeparatorChar.ToString()) Then
            base &= System.IO.Path.DirectorySeparatorChar
        End If
        Return System.IO.Path.GetFullPath(caminho).StartsWith(base, StringComparison.OrdinalIgnoreCase)
    End Function

End Class
