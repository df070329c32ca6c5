' The project's own screen, missing from src (Faturacao.Web.JAtividadesExtra): lists, per extra activity,
' the enrolled students (with the class from the year's student data) and the enrolment dates.
Imports System.Collections

Public Class JAtividadesExtra
    Inherits MilaLia.Core.Web.FormBase

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Fills the grid with one row per enrolment, with activities sorted by description and
    ''' students by name within each activity. dcAlunos is keyed by student id and its values are
    ''' read late-bound, so the class column comes from their Turma member. It stays blank when the
    ''' id is absent or its value is Nothing.
    ''' </summary>
    Public Sub PopulateForm(atividades As IEnumerable(Of Global.Faturacao.DTOs.AtividadeExtraAlunosPlano), dcAlunos As IDictionary)
        DGAtividades.Rows.Clear()
        Dim total As Integer = 0
        For Each atividade In If(atividades, New List(Of Global.Faturacao.DTOs.AtividadeExtraAlunosPlano)).OrderBy(Function(a) a.DescricaoAtividade)
            If atividade Is Nothing OrElse atividade.Alunos Is Nothing Then Continue For
            For Each inscricao In atividade.Alunos.OrderBy(Function(x) x.NomeAluno)
                Dim turma As String = ""
                If dcAlunos IsNot Nothing AndAlso dcAlunos.Contains(inscricao.IdAluno) Then
                    Dim aluno As Object = dcAlunos(inscricao.IdAluno)
                    If aluno IsNot Nothing Then turma = CStr(aluno.Turma)
                End If
                DGAtividades.Rows.Add(atividade.DescricaoAtividade, inscricao.NumProcesso, inscricao.NomeAluno, turma,
                                      DataTexto(inscricao.DataInicio), DataTexto(inscricao.DataFim))
                total += 1
            Next
        Next
        ' The total counts grid rows, so activities skipped for having no students add nothing to
        ' it.
        lblTotal.Text = "Inscrições: " & total
    End Sub

    ''' <summary>
    ''' Dates in or before year 1900 print as an empty cell, so an unset Date (default year 1) shows
    ''' blank rather than as a real date.
    ''' </summary>
    Private Shared Function DataTexto(d As Date) As String
        If d.Year <= 1900 Then Return ""
        Return d.ToString("dd-MM-yyyy")
    End Function

End Class
