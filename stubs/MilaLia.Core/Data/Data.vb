' Replaces MilaLia.Core.Data of the MilaLia framework: credentials and text box validators (Gizmox TextBoxValidation).
Namespace MilaLia.Core.Data

    ''' <summary>User name and password of a service.</summary>
    Public Class Credenciais
        Public Property Utilizador As String = ""
        Public Property Password As String = ""

        Public Sub New(utilizador As String, password As String)
            Me.Utilizador = If(utilizador, "")
            Me.Password = If(password, "")
        End Sub
    End Class

    Partial Public Class Utils

        ''' <summary>Accepts positive decimal numbers (comma or point as decimal separator).</summary>
        Public Shared Function PositiveDecimal() As Gizmox.WebGUI.Forms.TextBoxValidation
            Return New Gizmox.WebGUI.Forms.TextBoxValidation("PositiveDecimal", "^\d+([.,]\d+)?$", "Introduza um valor numérico positivo.")
        End Function

        ''' <summary>Accepts positive or negative decimal numbers.</summary>
        Public Shared Function PositiveNegativeDecimal() As Gizmox.WebGUI.Forms.TextBoxValidation
            Return New Gizmox.WebGUI.Forms.TextBoxValidation("PositiveNegativeDecimal", "^-?\d+([.,]\d+)?$", "Introduza um valor numérico.")
        End Function

    End Class

End Namespace

Namespace MilaLia.Core

    ''' <summary>Numeric helpers of the framework.</summary>
    Public NotInheritable Class Utils

        Private Sub New()
        End Sub

        ''' <summary>Rounds to the given decimal places (midpoint away from zero).</summary>
        Public Shared Function Arredonda(valor As Double, casas As Integer) As Double
            Return Math.Round(valor, casas, MidpointRounding.AwayFromZero)
        End Function

        ''' <summary>Rounds to the given decimal places (midpoint away from zero).</summary>
        Public Shared Function Arredonda(valor As Decimal, casas As Integer) As Decimal
            Return Math.Round(valor, casas, MidpointRounding.AwayFromZero)
        End Function

    End Class

End Namespace

Namespace Evnelia

    ''' <summary>Invoicing confirmation of the prepared documents (the document list and whether a direct-debit collection is created).</summary>
    Public Delegate Sub ConfirmarFaturarDocsEventHandler(documentos As Object, gerarCobrancaDD As Boolean)

End Namespace
