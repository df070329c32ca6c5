' Tipos de dados do programa: Faturacao.DBASE.Models.Cliente (contactos de clientes e e-mails institucionais de alunos).
' Só os membros que os ecrãs (src/) usam.

Namespace DBASE.Models.Cliente

    ''' <summary>
    ''' Aluno cujos documentos são enviados para o e-mail institucional (EnvAmbos: também para o e-mail do responsável).
    ''' </summary>
    Public Class AlunoEmailInstitucional
        Public Property ID As Integer
        Public Property IdAluno As Integer
        Public Property EnvAmbos As Boolean
        Public Property NumProcesso As String = ""
        Public Property NomeAluno As String = ""
        Public Property EmailInstitucional As String = ""

        Public Sub New()
        End Sub

        Public Sub New(ID As Integer, IdAluno As Integer, EnvAmbos As Boolean, NumProcesso As String, NomeAluno As String, EmailInstitucional As String)
            Me.ID = ID
            Me.IdAluno = IdAluno
            Me.EnvAmbos = EnvAmbos
            Me.NumProcesso = NumProcesso
            Me.NomeAluno = NomeAluno
            Me.EmailInstitucional = EmailInstitucional
        End Sub
    End Class

    ''' <summary>Contacto (e-mail) guardado para um cliente do programa de faturação.</summary>
    Public Class ClienteContacto
        Public Property CodEntidade As String = ""
        Public Property Email As String = ""
    End Class

End Namespace
