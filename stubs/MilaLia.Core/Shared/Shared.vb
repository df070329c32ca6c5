' Substitui MilaLia.Core.Shared da framework MilaLia: tipos de conteúdo a descarregar, bases de dados e o relato de progresso.
Namespace MilaLia.Core.[Shared]

    ''' <summary>Tipo do conteúdo de um ficheiro enviado para descarga (SendFile).</summary>
    Public Enum DownloadContentType
        [Default] = 0
        Automatic = 1
        Attachment = 2
        Binary = 3
        Application_octet_stream = 4
        Text = 5
        Pdf = 10
        ApplicationPDF = 11
        Excel = 20
        Xls = 21
        Xlsx = 22
        Edocument = 30
    End Enum

    ''' <summary>Bases de dados conhecidas (SQL.GetConnectionString procura "&lt;nome&gt;CnnStr").</summary>
    Public Enum BdItem
        Faturacao = 1
    End Enum

    ''' <summary>
    ''' Passa o progresso de um serviço para quem o mostra (por exemplo a barra de progresso).
    ''' </summary>
    Public Class ProgressReporter
        Public Property OnReportProgress As Action(Of Integer, String, String)
        Public Property OnSetMinMax As Action(Of Integer, Integer)
        Public Property OnSetTitle As Action(Of String)
    End Class

End Namespace
