' Substitui o envio de ficheiros ao browser da framework MilaLia: o ficheiro é gravado na pasta de descargas da configuração.
Imports System.Configuration
Imports System.IO
Imports MilaLia.Core.Shared

Namespace MilaLia.Core.Web

    ''' <summary>
    ''' Pasta de descargas (appSettings "PastaDownloads"; relativa à pasta do programa) onde ficam os ficheiros
    ''' que a versão web enviaria ao browser.
    ''' </summary>
    Public NotInheritable Class Descargas

        Private Sub New()
        End Sub

        ''' <summary>Caminho da pasta de descargas (criada se não existir).</summary>
        Public Shared Function Pasta() As String
            Dim p = ConfigurationManager.AppSettings("PastaDownloads")
            If String.IsNullOrWhiteSpace(p) Then p = "downloads"
            If Not Path.IsPathRooted(p) Then p = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, p)
            Directory.CreateDirectory(p)
            Return p
        End Function

        ''' <summary>Grava o conteúdo com o nome dado (sem caminho) e devolve o caminho completo.</summary>
        Public Shared Function Grava(conteudo As Byte(), nomeFicheiro As String, Optional tipo As DownloadContentType = DownloadContentType.Default) As String
            ' Um caminho completo fica só com o nome; num nome, as barras (por exemplo de datas) passam a "_", como no browser.
            Dim nome = If(String.IsNullOrWhiteSpace(nomeFicheiro), "ficheiro", If(Path.IsPathRooted(nomeFicheiro), Path.GetFileName(nomeFicheiro), nomeFicheiro.Replace("/"c, "_"c).Replace("\"c, "_"c)))
            For Each c In Path.GetInvalidFileNameChars()
                nome = nome.Replace(c, "_"c)
            Next
            If Path.GetExtension(nome) = "" Then nome &= ExtensaoDe(tipo)
            Dim caminho = Path.Combine(Pasta(), nome)
            File.WriteAllBytes(caminho, If(conteudo, New Byte() {}))
            Return caminho
        End Function

        Private Shared Function ExtensaoDe(tipo As DownloadContentType) As String
            Select Case tipo
                Case DownloadContentType.Pdf, DownloadContentType.ApplicationPDF, DownloadContentType.Edocument
                    Return ".pdf"
                Case DownloadContentType.Excel, DownloadContentType.Xls
                    Return ".xls"
                Case DownloadContentType.Xlsx
                    Return ".xlsx"
                Case DownloadContentType.Text
                    Return ".txt"
                Case Else
                    Return ""
            End Select
        End Function

    End Class

End Namespace
