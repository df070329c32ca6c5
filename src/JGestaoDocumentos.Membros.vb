' Members of JGestaoDocumentos that the screen calls and that were missing from src: the code prefix
' of the sales document types that the "Documentos de Venda" tab lists.
Imports System.Configuration

Partial Public Class JGestaoDocumentos

    ''' <summary>
    ''' Code prefix of the sales document types to list ("CodDocSD_SE" setting in App.config).
    ''' Without the setting the prefix is empty and all configured types are listed.
    ''' </summary>
    Private ReadOnly Property CodDocSD_SE As String
        Get
            Return If(ConfigurationManager.AppSettings("CodDocSD_SE"), "").Trim
        End Get
    End Property

End Class
