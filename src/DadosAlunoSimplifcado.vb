''' <summary>
''' Holds IdAluno, Nome, Email, Nif, NumProcesso and NIFFaturacao as public read-write properties,
''' all set in one call by the constructor.
''' </summary>
Public Class DadosAlunoSimplifcado
    Public Property IdAluno As Integer
    Public Property Nome As String
    Public Property Email As String
    Public Property Nif As String
    Public Property NumProcesso As Integer
    Public Property NIFFaturacao As String

    ''' <summary>
    ''' Each argument is copied unchecked into its property, so Nothing or empty strings are kept as
    ''' given; nif and nifFaturacao fill two separate properties.
    ''' </summary>
    Public Sub New(idAluno As Integer, nome As String, email As String, nif As String, numProc As Integer, nifFaturacao As String)
        Me.IdAluno = idAluno
        Me.Nome = nome
        Me.Nif = nif
        Me.NumProcesso = numProc
        Me.Email = email
        Me.NIFFaturacao = nifFaturacao
    End Sub
End Class
