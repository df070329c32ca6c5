' Substitui o Telerik Reporting (Telerik.Reporting): o relatório com título e fonte de dados, e as suas fontes.
Namespace Telerik.Reporting

    ''' <summary>Relatório: um título e os dados a mostrar (DataTable, lista de objetos ou um objeto).</summary>
    Public Class Report
        Public Property Title As String = ""
        Public Property DataSource As Object
    End Class

    ''' <summary>Origem de um relatório a desenhar.</summary>
    Public MustInherit Class ReportSource
        Friend MustOverride Function ObtemRelatorio() As Report
    End Class

    ''' <summary>Origem que é uma instância de relatório já preenchida.</summary>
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
