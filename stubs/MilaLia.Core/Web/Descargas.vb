' Replaces the MilaLia framework's sending of files to the browser: the file is saved in the configured downloads folder.
Imports System.Configuration
Imports System.IO
Imports MilaLia.Core.Shared

Namespace MilaLia.Core.Web

    ''' <summary>
    ''' Downloads folder (appSettings "PastaDownloads", relative to the program's folder) that holds the files
    ''' the web version would send to the browser.
    ''' </summary>
    Public NotInheritable Class Descargas

        Private Sub New()
        End Sub

        ''' <summary>Path of the downloads folder (created if missing).</summary>
        Public Shared Function Pasta() As String
            Dim p = ConfigurationManager.AppSettings("PastaDownloads")
            If String.IsNullOrWhiteSpace(p) Then p = "downloads"
            If Not Path.IsPathRooted(p) Then p = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, p)
            Directory.CreateDirectory(p)
            Return p
        End Function

        ''' <summary>Saves the content under the given name (no path) and returns the full path.</summary>
        Public Shared Function Grava(conteudo As Byte(), nomeFicheiro As String, Optional tipo As DownloadContentType = DownloadContentType.Default) As String
            ' A full path keeps only the name. In a name, slashes (from dates, say) become "_", as in the browser.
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
