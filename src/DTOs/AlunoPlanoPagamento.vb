' Holds one student's payment-plan summary: id, name, NIF, process number, plan name, school year
' and product count. Values are set through the properties or all at once by the full constructor.
Namespace Global.Faturacao.DTOs
Public Class AlunoPlanoPagamento
        Public Property idAluno As Integer
        ''' <summary>
        ''' String properties start empty, so an object built with the parameterless constructor has
        ''' no Nothing strings.
        ''' </summary>
        Public Property NomeAluno As String = ""
        Public Property Nif As String = ""
        Public Property NumProc As Integer = 0
        Public Property NomePlano As String = ""
        Public Property AnoLetivo As Integer
        Public Property NumProdutos As Integer

    Public Sub New()
    End Sub

        ''' <summary>
        ''' The parameters come in a different order from the property declarations, with AnoLetivo
        ''' first, so positional callers must follow this order.
        ''' </summary>
        Public Sub New(ByVal AnoLetivo As Integer, IdAluno As Integer, NomeAluno As String, Nif As String, NumProc As Integer, NomePlano As String, ByVal NumProdutos As Integer)
            Me.AnoLetivo = AnoLetivo
            Me.idAluno = IdAluno
            Me.NomeAluno = NomeAluno
            Me.Nif = Nif
        Me.NumProc = NumProc
        Me.NomePlano = NomePlano
        Me.NumProdutos = NumProdutos
    End Sub
End Class
End Namespace
