' The project's own screen, missing from src (Faturacao.Web.JPassUtilizadorGalmelio): layout of the window
' that asks for the password before sending a new version of the service.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JPassUtilizadorGalmelio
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
        Me.lblPassword = New Gizmox.WebGUI.Forms.Label()
        Me.TxtPassword = New Gizmox.WebGUI.Forms.TextBox()
        Me.BtGravar = New Gizmox.WebGUI.Forms.Button()
        Me.SuspendLayout()
        '
        'lblPassword
        '
        Me.lblPassword.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPassword.ForeColor = System.Drawing.Color.Blue
        Me.lblPassword.Location = New System.Drawing.Point(10, 17)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(80, 13)
        Me.lblPassword.TabIndex = 0
        Me.lblPassword.Text = "Password"
        '
        'TxtPassword
        '
        Me.TxtPassword.Location = New System.Drawing.Point(95, 14)
        Me.TxtPassword.Name = "TxtPassword"
        Me.TxtPassword.PasswordChar = "*"c
        Me.TxtPassword.Size = New System.Drawing.Size(180, 20)
        Me.TxtPassword.TabIndex = 1
        '
        'BtGravar
        '
        Me.BtGravar.CustomTemplate = "BtGravar_Style"
        Me.BtGravar.Location = New System.Drawing.Point(282, 12)
        Me.BtGravar.Name = "BtGravar"
        Me.BtGravar.Size = New System.Drawing.Size(26, 25)
        Me.BtGravar.TabIndex = 2
        Me.BtGravar.Text = "G"
        '
        'JPassUtilizadorGalmelio
        '
        Me.Controls.Add(Me.lblPassword)
        Me.Controls.Add(Me.TxtPassword)
        Me.Controls.Add(Me.BtGravar)
        Me.Size = New System.Drawing.Size(320, 50)
        Me.Text = "Autorização"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblPassword As Gizmox.WebGUI.Forms.Label
    Friend WithEvents TxtPassword As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents BtGravar As Gizmox.WebGUI.Forms.Button
End Class
