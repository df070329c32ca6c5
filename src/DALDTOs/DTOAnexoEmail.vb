' Carries one email attachment record: its key, the sent email it belongs to, its name and its
' file bytes, all set by the constructor.
Namespace DALDTOs
    Public Class DTOAnexoEmail
        Public Property PK_AnexoEmail As Integer
        Public Property FK_EmailEnviado As Integer
        Public Property Nome_Anexo As String
        Public Property Ficheiro_Anexo As Byte()

        Public Sub New(ByVal PKAnexoEmail As Integer, ByVal FKEmailEnviado As Integer, ByVal NomeAnexo As String, ByVal FicheiroAnexo As Byte())
            PK_AnexoEmail = PKAnexoEmail
            FK_EmailEnviado = FKEmailEnviado
            Nome_Anexo = NomeAnexo
            ' Stores the caller's array reference, not a copy.
            Ficheiro_Anexo = FicheiroAnexo
        End Sub
    End Class
End Namespace
