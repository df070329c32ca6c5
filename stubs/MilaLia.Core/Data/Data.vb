' Substitui MilaLia.Core.Data da framework MilaLia: credenciais e validadores de caixas de texto (Gizmox TextBoxValidation).
Namespace MilaLia.Core.Data

    ''' <summary>Utilizador e palavra-passe de um serviço.</summary>
    Public Class Credenciais
        Public Property Utilizador As String = ""
        Public Property Password As String = ""

        Public Sub New(utilizador As String, password As String)
            Me.Utilizador = If(utilizador, "")
            Me.Password = If(password, "")
        End Sub
    End Class

    Partial Public Class Utils

        ''' <summary>Aceita números decimais positivos (vírgula ou ponto decimal).</summary>
        Public Shared Function PositiveDecimal() As Gizmox.WebGUI.Forms.TextBoxValidation
            Return New Gizmox.WebGUI.Forms.TextBoxValidation("PositiveDecimal", "^\d+([.,]\d+)?$", "Introduza um valor numérico positivo.")
        End Function

        ''' <summary>Aceita números decimais positivos ou negativos.</summary>
        Public Shared Function PositiveNegativeDecimal() As Gizmox.WebGUI.Forms.TextBoxValidation
            Return New Gizmox.WebGUI.Forms.TextBoxValidation("PositiveNegativeDecimal", "^-?\d+([.,]\d+)?$", "Introduza um valor numérico.")
        End Function

    End Class

End Namespace

Namespace MilaLia.Core

    ''' <summary>Utilitários numéricos da framework.</summary>
    Public NotInheritable Class Utils

        Private Sub New()
        End Sub

        ''' <summary>Arredonda às casas decimais dadas (meio afasta-se do zero).</summary>
        Public Shared Function Arredonda(valor As Double, casas As Integer) As Double
            Return Math.Round(valor, casas, MidpointRounding.AwayFromZero)
        End Function

        ''' <summary>Arredonda às casas decimais dadas (meio afasta-se do zero).</summary>
        Public Shared Function Arredonda(valor As Decimal, casas As Integer) As Decimal
            Return Math.Round(valor, casas, MidpointRounding.AwayFromZero)
        End Function

    End Class

End Namespace

Namespace Evnelia

    ''' <summary>Confirmação de faturação dos documentos preparados (lista de documentos e se gera cobrança por débito direto).</summary>
    Public Delegate Sub ConfirmarFaturarDocsEventHandler(documentos As Object, gerarCobrancaDD As Boolean)

End Namespace
