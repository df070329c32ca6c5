' The program's data types: Faturacao.DBASE.Models.Cliente (clients' contacts and students' institutional e-mails).
' Only the members the screens (src/) use.

Namespace DBASE.Models.Cliente

    ''' <summary>
    ''' Student whose documents go to the institutional e-mail (EnvAmbos: to the guardian's e-mail as well).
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

    ''' <summary>Contact (e-mail) kept for a client of the invoicing program.</summary>
    Public Class ClienteContacto
        Public Property CodEntidade As String = ""
        Public Property Email As String = ""
    End Class

End Namespace
