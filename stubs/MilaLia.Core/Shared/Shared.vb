' Replaces MilaLia.Core.Shared of the MilaLia framework: download content types, databases and progress reporting.
Namespace MilaLia.Core.[Shared]

    ''' <summary>Content type of a file sent for download (SendFile).</summary>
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

    ''' <summary>Known databases (SQL.GetConnectionString looks for "&lt;name&gt;CnnStr").</summary>
    Public Enum BdItem
        Faturacao = 1
    End Enum

    ''' <summary>
    ''' Passes a service's progress on to whoever shows it (for example the progress bar).
    ''' </summary>
    Public Class ProgressReporter
        Public Property OnReportProgress As Action(Of Integer, String, String)
        Public Property OnSetMinMax As Action(Of Integer, Integer)
        Public Property OnSetTitle As Action(Of String)
    End Class

End Namespace
