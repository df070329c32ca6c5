' Holds border and font presets for WebGUI combo boxes. Unlike the check box stylers it applies no
' default look, and Apply and ForceApply pass straight to BaseStyle(Of ComboBox).
Imports Gizmox.WebGUI.Forms
Imports MilaLia.Core.Web.Style

Public Class ComboBoxStyler
    Inherits BaseStyle(Of ComboBox)
    Implements IStyle

    Protected Overrides Sub ApplyDefaultStyles(ByVal c As ComboBox)

    End Sub

    Public Overloads Sub Apply(c As Control) Implements IStyle.Apply
        MyBase.Apply(c)
    End Sub

    Public Overloads Sub ForceApply(c As Control) Implements IStyle.ForceApply
        MyBase.ForceApply(c)
    End Sub

#Region "Temporario-ComboBox"

    Private Sub TemporarioComboBox(ByRef c As ComboBox)
        ' Byte.MinValue is 0, the same character set argument the other stylers pass as CType(0,
        ' Byte).
        c.Font = New Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Byte.MinValue)
        c.BorderColor = Drawing.Color.DarkGray
        c.ForeColor = Drawing.Color.Black
        c.BorderStyle = BorderStyle.FixedSingle
    End Sub

#End Region

#Region "BorderDaComboBox-Mais-Clara"
    ''' <summary>
    ''' Changes only the colour, so the effect shows only if the current border style draws a
    ''' border.
    ''' </summary>
    Private Sub CmbBoxBorderMaisClara(ByRef c As ComboBox)
        c.BorderColor = Drawing.ColorTranslator.FromHtml("#A2A2A2")
    End Sub
#End Region

#Region "ComboBox-Border-Cinza-Suave"
    Private Sub CmbBorderCinzaSuave(ByRef c As ComboBox)
        ' Sets the style and width as well as the colour, so a box left borderless by
        ' ComboBoxSemBorder gets a visible 1-pixel line again.
        c.BorderColor = Drawing.ColorTranslator.FromHtml("#d5d5d5")
        c.BorderStyle = BorderStyle.FixedSingle
        c.BorderWidth = 1
    End Sub
#End Region

#Region "ComboBox-Sem-Border"

    ''' <summary>
    ''' Only the style changes; the border colour is kept, so a later preset that restores
    ''' FixedSingle shows the earlier colour.
    ''' </summary>
    Private Sub ComboBoxSemBorder(ByRef c As ComboBox)
        c.BorderStyle = BorderStyle.None
    End Sub

#End Region

End Class
