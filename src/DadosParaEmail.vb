''' <summary>
''' Plain data holder that groups a person's identifiers, an email address, a report's bytes and a
''' file name, all set at once by the constructor.
''' </summary>
Public Class DadosParaEmail
    Public Property Nif As String
    Public Property Nome As String
    Public Property Aluno As Boolean
    Public Property Email As String
    Public Property NumProc As Integer
    Public Property Relatorio As Byte()
    Public Property NomeFicheiro As String

    ''' <summary>
    ''' Parameters share the properties' names, so Me. is needed to reach the properties; Relatorio
    ''' stores the caller's array reference, so later changes to that array show through.
    ''' </summary>
    Public Sub New(Nif As String, Nome As String, Aluno As Boolean, Email As String, NumProc As Integer, Relatorio As Byte(), NomeFicheiro As String)
        Me.Nif = Nif
        Me.Nome = Nome
        Me.Aluno = Aluno
        Me.Email = Email
        Me.NumProc = NumProc
        Me.Relatorio = Relatorio
        Me.NomeFicheiro = NomeFicheiro
    End Sub
End Class
