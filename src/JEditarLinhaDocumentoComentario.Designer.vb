' The project's own screen, missing from src (Faturacao.Web.JEditarLinhaDocumentoComentario): layout of
' the window that edits a comment line of a document.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JEditarLinhaDocumentoComentario
    Inherits MilaLia.Core.Web.FormBase

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblComentario = New Gizmox.WebGUI.Forms.Label()
        Me.txtComentario = New Gizmox.WebGUI.Forms.TextBox()
        Me.BtGravar = New Gizmox.WebGUI.Forms.Button()
        Me.SuspendLayout()
        '
        'lblComentario
        '
        Me.lblComentario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblComentario.ForeColor = System.Drawing.Color.Blue
        Me.lblComentario.Location = New System.Drawing.Point(10, 10)
        Me.lblComentario.Name = "lblComentario"
        Me.lblComentario.Size = New System.Drawing.Size(420, 16)
        Me.lblComentario.TabIndex = 0
        Me.lblComentario.Text = "Comentário"
        '
        'txtComentario
        '
        Me.txtComentario.Location = New System.Drawing.Point(10, 32)
        Me.txtComentario.MaxLength = 255
        Me.txtComentario.Multiline = True
        Me.txtComentario.Name = "txtComentario"
        Me.txtComentario.Size = New System.Drawing.Size(420, 60)
        Me.txtComentario.TabIndex = 1
        '
        'BtGravar
        '
        Me.BtGravar.CustomTemplate = "BtGravar_Style"
        Me.BtGravar.Location = New System.Drawing.Point(404, 100)
        Me.BtGravar.Name = "BtGravar"
        Me.BtGravar.Size = New System.Drawing.Size(26, 25)
        Me.BtGravar.TabIndex = 2
        Me.BtGravar.Text = "G"
        '
        'JEditarLinhaDocumentoComentario
        '
        Me.Controls.Add(Me.lblComentario)
        Me.Controls.Add(Me.txtComentario)
        Me.Controls.Add(Me.BtGravar)
        Me.Size = New System.Drawing.Size(445, 135)
        Me.Text = "Linha de comentário"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblComentario As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtComentario As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents BtGravar As Gizmox.WebGUI.Forms.Button
End Class
