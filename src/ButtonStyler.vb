' Holds preset looks for WebGUI buttons, most of them icon-only: a preset usually clears the
' caption, puts a resource icon centred in the background, and sets the size, flat style or border
' that look needs. Apply and ForceApply hand the control to the generic BaseStyle(Of Button) base,
' so the class can be used through IStyle.
Imports Gizmox.WebGUI.Forms
Imports MilaLia.Core.Web.Style

Public Class ButtonStyler
    Inherits BaseStyle(Of Button)
    Implements IStyle

    ''' <summary>
    ''' Sets nothing, so this class gives buttons no default look, unlike the check box stylers that
    ''' turn text blue.
    ''' </summary>
    Protected Overrides Sub ApplyDefaultStyles(ByVal c As Button)

    End Sub

    ''' <summary>
    ''' Takes any Control so callers holding only an IStyle can style a button; BaseStyle does the
    ''' actual work.
    ''' </summary>
    Public Overloads Sub Apply(c As Control) Implements IStyle.Apply
        MyBase.Apply(c)
    End Sub

    ''' <summary>
    ''' Same hand-off as Apply, but through the base ForceApply.
    ''' </summary>
    Public Overloads Sub ForceApply(c As Control) Implements IStyle.ForceApply
        MyBase.ForceApply(c)
    End Sub

#Region "Gravar"
    Private Sub BtGravar_Style(ByVal c As Button)
        ' The caption is cleared so no text is drawn over the centred icon.
        c.Text = ""
        ' AlertGravar later swaps only this image for the animated save icon, keeping the centring
        ' and white back colour set here.
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.GuardarPequenoInativo)
        c.BackgroundImageLayout = ImageLayout.Center
        c.BackColor = Drawing.Color.White
        c.FlatStyle = FlatStyle.Standard
    End Sub
#End Region

#Region "Copiar"
    Private Sub BtCopiar_Style(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.Copiar)
        c.BackgroundImageLayout = ImageLayout.Center
        ' 25 by 25 pixels, the same size BtTam25_Style applies on its own.
        c.Size = New System.Drawing.Size(25, 25)
    End Sub
#End Region

#Region "Update"
    Private Sub BtUpdate_Style(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.Refrescar)
        c.BackgroundImageLayout = ImageLayout.Center
        c.Size = New System.Drawing.Size(25, 25)
    End Sub
#End Region

#Region "Aviso"
    Private Sub BtAviso_Style(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.alert)
        c.BackgroundImageLayout = ImageLayout.Center
        c.Size = New System.Drawing.Size(25, 25)
    End Sub
#End Region

#Region "Ok"
    Private Sub BtOK_Style(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.LetraOk)
        c.BackgroundImageLayout = ImageLayout.Center
        ' 28 by 18 makes this button wider than tall, unlike the square 25 by 25 icon buttons; the
        ' Sim and Nao presets use 31 by 20.
        c.Size = New System.Drawing.Size(28, 18)
    End Sub
#End Region

#Region "Add"

    Private Sub BtAdicionar_Style(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.add)
        c.BackgroundImageLayout = ImageLayout.Center
        ' Flat style, a transparent back colour and no border together leave only the icon
        ' visible.
        c.FlatStyle = FlatStyle.Flat
        c.BackColor = Drawing.Color.Transparent
        c.BorderStyle = BorderStyle.None
    End Sub

#End Region

#Region "Apagar"
    Private Sub BtApagar_Style(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.deleteX)
        c.BackgroundImageLayout = ImageLayout.Center
        c.FlatStyle = FlatStyle.Flat
        c.BackColor = Drawing.Color.Transparent
        c.BorderStyle = BorderStyle.None
    End Sub
#End Region

#Region "Apagar-Grid-Flat"
    Private Sub BtApagarGridFlat_Style(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.delete)
        c.BackgroundImageLayout = ImageLayout.Center
        ' CustomStyle "F" is shared by the grid presets (delete, disabled delete, print and red
        ' pencil), each paired with flat style and a white flat border.
        c.CustomStyle = "F"
        c.FlatStyle = FlatStyle.Flat
        c.FlatAppearance.BorderColor = Drawing.Color.White
    End Sub
#End Region

#Region "ApagarCaixoteGridFlatDisabled"
    ''' <summary>
    ''' Same settings as BtApagarGridFlat_Style; only the icon resource differs.
    ''' </summary>
    Private Sub BtApagarCaixoteGridFlatDisabled(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.EliminarIconFlat)
        c.BackgroundImageLayout = ImageLayout.Center
        c.CustomStyle = "F"
        c.FlatStyle = FlatStyle.Flat
        c.FlatAppearance.BorderColor = Drawing.Color.White
    End Sub
#End Region

#Region "Soom Texto no Meio do Botao"
    ''' <summary>
    ''' Unlike the other presets, this one keeps the button text and styles it as black bold Arial
    ''' 8.25 point on white.
    ''' </summary>
    Private Sub BtSoTexto(ByVal c As Button)
        c.BackColor = Drawing.Color.White
        ' CType(0, Byte) is the Font constructor's GDI character set argument, and 0 is the ANSI
        ' set.
        c.Font = New Drawing.Font("Arial", 8.25!, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CType(0, Byte))
        c.ForeColor = Drawing.Color.Black
    End Sub
#End Region


#Region "Impressao-Grid"
    Private Sub PrintOnGrid(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.printer)
        c.BackgroundImageLayout = ImageLayout.Center
        c.CustomStyle = "F"
        c.FlatStyle = FlatStyle.Flat
        c.FlatAppearance.BorderColor = Drawing.Color.White
    End Sub
#End Region

#Region "AlertGravar"
    ''' <summary>
    ''' Changes only the background image, so the button's text, layout and colours stay as they
    ''' already are.
    ''' </summary>
    Private Sub AlertGravar(ByVal c As Button)
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.GuardarPequenoAnimado)
    End Sub
#End Region

#Region "Edit-Grid-Lapis-Vermelho"
    Private Sub EditOnGridLapisVermelho(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.lapis)
        c.BackgroundImageLayout = ImageLayout.Center
        c.CustomStyle = "F"
        c.FlatStyle = FlatStyle.Flat
        c.FlatAppearance.BorderColor = Drawing.Color.White
    End Sub
#End Region


#Region "Sim_Resources"
    ''' <summary>
    ''' Same 31 by 20 size as Nao_Style; only the icon differs.
    ''' </summary>
    Private Sub Sim_Style(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.LetraSim)
        c.BackgroundImageLayout = ImageLayout.Center
        c.Size = New System.Drawing.Size(31, 20)
    End Sub
#End Region

#Region "Nao_Resources"
    Private Sub Nao_Style(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.LetraNao)
        c.BackgroundImageLayout = ImageLayout.Center
        c.Size = New System.Drawing.Size(31, 20)
    End Sub
#End Region

#Region "Letras-F"
    ''' <summary>
    ''' Combines the transparent, borderless look of the add and delete presets with a fixed 20 by
    ''' 20 size.
    ''' </summary>
    Private Sub BtLetraF(ByVal c As Button)
        c.Text = ""
        c.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.LetraF)
        c.BackgroundImageLayout = ImageLayout.Center
        c.FlatStyle = FlatStyle.Flat
        c.BackColor = Drawing.Color.Transparent
        c.BorderStyle = BorderStyle.None
        c.Size = New System.Drawing.Size(20, 20)
    End Sub
#End Region

#Region "TamanhoRecomendavel"
    ''' <summary>
    ''' Sets only the size and leaves image, text and colours alone, so it can be used together with
    ''' another preset.
    ''' </summary>
    Private Sub BtTam25_Style(ByVal c As Button)
        c.Size = New System.Drawing.Size(25, 25)
    End Sub
#End Region

End Class
