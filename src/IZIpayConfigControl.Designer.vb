<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IZIpayConfigControl
    Inherits Gizmox.WebGUI.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Web Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Web Form Designer
    'It can be modified using the Web Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label7 = New Gizmox.WebGUI.Forms.Label()
        Me.Label6 = New Gizmox.WebGUI.Forms.Label()
        Me.txtEntidade = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtSubEnt = New Gizmox.WebGUI.Forms.TextBox()
        Me.chkAtivo = New Gizmox.WebGUI.Forms.CheckBox()
        Me.txtAppSecret = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label5 = New Gizmox.WebGUI.Forms.Label()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.txtAppId = New Gizmox.WebGUI.Forms.TextBox()
        Me.SuspendLayout()
        '
        'Label7
        '
        Me.Label7.CustomTemplate = "TemporarioLegendas"
        Me.Label7.Location = New System.Drawing.Point(265, 13)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(84, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Número"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.CustomTemplate = "TemporarioLegendas"
        Me.Label6.Location = New System.Drawing.Point(262, 45)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(87, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Nome"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEntidade
        '
        Me.txtEntidade.AllowDrag = False
        Me.txtEntidade.Location = New System.Drawing.Point(352, 10)
        Me.txtEntidade.Name = "txtEntidade"
        Me.txtEntidade.Size = New System.Drawing.Size(146, 20)
        Me.txtEntidade.TabIndex = 1
        '
        'txtSubEnt
        '
        Me.txtSubEnt.AllowDrag = False
        Me.txtSubEnt.Location = New System.Drawing.Point(352, 42)
        Me.txtSubEnt.Name = "txtSubEnt"
        Me.txtSubEnt.Size = New System.Drawing.Size(70, 20)
        Me.txtSubEnt.TabIndex = 1
        '
        'chkAtivo
        '
        Me.chkAtivo.AutoSize = True
        Me.chkAtivo.CustomTemplate = "TemporarioCheckBox"
        Me.chkAtivo.Location = New System.Drawing.Point(171, 70)
        Me.chkAtivo.Name = "chkAtivo"
        Me.chkAtivo.Size = New System.Drawing.Size(88, 17)
        Me.chkAtivo.TabIndex = 3
        Me.chkAtivo.Text = "Serviço ativo"
        '
        'txtAppSecret
        '
        Me.txtAppSecret.AllowDrag = False
        Me.txtAppSecret.Location = New System.Drawing.Point(113, 38)
        Me.txtAppSecret.Name = "txtAppSecret"
        Me.txtAppSecret.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtAppSecret.Size = New System.Drawing.Size(146, 20)
        Me.txtAppSecret.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.CustomTemplate = "TemporarioLegendas"
        Me.Label5.Location = New System.Drawing.Point(9, 41)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(101, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "AppSecret"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.CustomTemplate = "TemporarioLegendas"
        Me.Label4.Location = New System.Drawing.Point(9, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(101, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "AppID"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtAppId
        '
        Me.txtAppId.AllowDrag = False
        Me.txtAppId.Location = New System.Drawing.Point(113, 12)
        Me.txtAppId.Name = "txtAppId"
        Me.txtAppId.Size = New System.Drawing.Size(146, 20)
        Me.txtAppId.TabIndex = 1
        '
        'IZIpayConfigControl
        '
        Me.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.DimGray)
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtEntidade)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtSubEnt)
        Me.Controls.Add(Me.txtAppId)
        Me.Controls.Add(Me.chkAtivo)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtAppSecret)
        Me.Size = New System.Drawing.Size(512, 107)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkAtivo As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents txtAppSecret As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label5 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtAppId As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label7 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label6 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtEntidade As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtSubEnt As Gizmox.WebGUI.Forms.TextBox
End Class
