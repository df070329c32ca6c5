' Mirrors CheckBoxStyler for checked list boxes: blue text by default unless CustomTemplate is
' "NoStyler", plus one preset for font, border and a dark blue text colour.
Imports Gizmox.WebGUI.Forms
Imports MilaLia.Core.Web.Style

Public Class CheckedListBoxStyler
    Inherits BaseStyle(Of CheckedListBox)
    Implements IStyle

    Protected Overrides Sub ApplyDefaultStyles(c As CheckedListBox)
        If c.CustomTemplate = "NoStyler" Then Return
        c.ForeColor = System.Drawing.Color.Blue
    End Sub

    Public Overloads Sub Apply(c As Control) Implements IStyle.Apply
        MyBase.Apply(c)
    End Sub

    Public Overloads Sub ForceApply(c As Control) Implements IStyle.ForceApply
        MyBase.ForceApply(c)
    End Sub


#Region "Temporario-ListBox"

    ''' <summary>
    ''' Same font and border as the temporary check box preset, but with the #28517A text colour
    ''' that TextoAzulCheckBox uses.
    ''' </summary>
    Private Sub CheckedListBox(ByVal c As Gizmox.WebGUI.Forms.CheckedListBox)
        c.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        c.BorderColor = Drawing.Color.DarkGray
        c.ForeColor = System.Drawing.ColorTranslator.FromHtml("#28517A")
    End Sub
#End Region

End Class
