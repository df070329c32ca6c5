' Replaces Telerik Reporting (Telerik.Reporting): the report with its title and data source, and its sources.
Namespace Telerik.Reporting

    ''' <summary>Report: a title and the data to show (a DataTable, a list of objects or one object).</summary>
    Public Class Report
        Public Property Title As String = ""
        Public Property DataSource As Object
    End Class

    ''' <summary>Source of a report to render.</summary>
    Public MustInherit Class ReportSource
        Friend MustOverride Function ObtemRelatorio() As Report
    End Class

    ''' <summary>Source that is an already filled report instance.</summary>
    Public Class InstanceReportSource
        Inherits ReportSource

        Public Property ReportDocument As Report

        Public Sub New()
        End Sub

        Public Sub New(relatorio As Report)
            ReportDocument = relatorio
        End Sub

        Friend Overrides Function ObtemRelatorio() As Report
            Return ReportDocument
        End Function
    End Class

End Namespace
