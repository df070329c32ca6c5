' Styles WebGUI check boxes: each box gets blue text by default unless its CustomTemplate is
' "NoStyler", and private presets adjust font, border, colour or check alignment.
Imports Gizmox.WebGUI.Forms
Imports MilaLia.Core.Web.Style

Public Class CheckBoxStyler
    Inherits BaseStyle(Of CheckBox)
    Implements IStyle

    Protected Overrides Sub ApplyDefaultStyles(c As CheckBox)
        ' A box with the "NoStyler" template is left untouched; the string comparison is exact and
        ' case-sensitive under the default Option Compare Binary.
        If c.CustomTemplate = "NoStyler" Then Return
        c.ForeColor = System.Drawing.Color.Blue
    End Sub

    Public Overloads Sub Apply(c As Control) Implements IStyle.Apply
        MyBase.Apply(c)
    End Sub

    Public Overloads Sub ForceApply(c As Control) Implements IStyle.ForceApply
        MyBase.ForceApply(c)
    End Sub


#Region "Temporario-CheckBox"

    Private Sub TemporarioCheckBox(ByVal c As CheckBox)
        c.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        c.BorderColor = Drawing.Color.DarkGray
        c.ForeColor = Drawing.Color.Gray
        c.CheckAlign = Drawing.ContentAlignment.MiddleLeft
    End Sub
#End Region

#Region "CheckBox-Texto-Esquerda"

    Private Sub TextoAEsquerdaDaCheckBox(ByVal c As CheckBox)
        ' MiddleRight moves the check mark to the right, so the text sits to its left.
        c.CheckAlign = Drawing.ContentAlignment.MiddleRight
    End Sub
#End Region

#Region "Cor-Texto-Azul"
    Private Sub TextoAzulCheckBox(ByVal c As CheckBox)
        ' ColorTranslator parses the hex colour each time this preset runs.
        c.ForeColor = System.Drawing.ColorTranslator.FromHtml("#28517A")
    End Sub
#End Region

End Class
