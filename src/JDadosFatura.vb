' Fills the form's labels from the given aluno's details and the fatura's document description.
Imports Gizmox.WebGUI.Forms
Imports Faturacao.ExternalServices.Domain

Public Class JDadosFatura
    Public Sub PopulateForm(aluno As DadosAluno, fatura As Documento)
        lblNome.Text = aluno.Nome
        lblNIF.Text = aluno.Nif
        lblProcesso.Text = aluno.NumProcesso.ToString()
        ' Joins the school-year description and class with a hyphen, so "7" and "B" become "7-B".
        lblTurma.Text = String.Format("{0}-{1}", aluno.AnoEscolarDescricao, aluno.Turma)
        lblPai.Text = aluno.Pai
        lblMae.Text = aluno.Mae
        lblDocumento.Text = fatura.DescricaoDoc
    End Sub
End Class
