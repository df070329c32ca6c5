' Keeps the student and agenda it is given and forwards them, with AnoLetivo, to
' LAgenda1.PopulateForm.
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.ExternalServices.Domain

Public Class JAgenda

    Private Agenda As Agenda
    Private Aluno As DadosAluno

    Public Event GravouDados()

    ''' <summary>
    ''' Each call replaces the stored Agenda and Aluno with the new arguments.
    ''' </summary>
    Public Sub PopulateForm(Aluno As DadosAluno, Agenda As Agenda, AnoLetivo As Integer)
        Me.Agenda = Agenda
        Me.Aluno = Aluno
        LAgenda1.PopulateForm(Aluno, Agenda, AnoLetivo)
    End Sub

End Class
