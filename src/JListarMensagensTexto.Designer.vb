' The project's own screen, missing from src (Faturacao.Web.JListarMensagensTexto): layout of the window
' that shows a list of messages (errors or warnings), one per line.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JListarMensagensTexto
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
        Me.lblTitulo = New Gizmox.WebGUI.Forms.Label()
        Me.txtMensagens = New Gizmox.WebGUI.Forms.TextBox()
        Me.BtFechar = New Gizmox.WebGUI.Forms.Button()
        Me.SuspendLayout()
        '
        'lblTitulo
        '
        Me.lblTitulo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo.ForeColor = System.Drawing.Color.Blue
        Me.lblTitulo.Location = New System.Drawing.Point(10, 10)
        Me.lblTitulo.Name = "lblTitulo"
        Me.lblTitulo.Size = New System.Drawing.Size(560, 16)
        Me.lblTitulo.TabIndex = 0
        Me.lblTitulo.Text = "Mensagens"
        '
        'txtMensagens
        '
        Me.txtMensagens.Location = New System.Drawing.Point(10, 32)
        Me.txtMensagens.Multiline = True
        Me.txtMensagens.Name = "txtMensagens"
        Me.txtMensagens.ReadOnly = True
        Me.txtMensagens.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.txtMensagens.Size = New System.Drawing.Size(560, 300)
        Me.txtMensagens.TabIndex = 1
        '
        'BtFechar
        '
        Me.BtFechar.Location = New System.Drawing.Point(495, 340)
        Me.BtFechar.Name = "BtFechar"
        Me.BtFechar.Size = New System.Drawing.Size(75, 25)
        Me.BtFechar.TabIndex = 2
        Me.BtFechar.Text = "Fechar"
        '
        'JListarMensagensTexto
        '
        Me.Controls.Add(Me.lblTitulo)
        Me.Controls.Add(Me.txtMensagens)
        Me.Controls.Add(Me.BtFechar)
        Me.Size = New System.Drawing.Size(585, 375)
        Me.Text = "Mensagens"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitulo As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtMensagens As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents BtFechar As Gizmox.WebGUI.Forms.Button
End Class
