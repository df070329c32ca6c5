<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EupagoConfigControl
    Inherits Gizmox.WebGUI.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Visual Basic UserControl Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the WebGUI Forms Designer
    'It can be modified using the WebGUI Forms Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label7 = New Gizmox.WebGUI.Forms.Label
        Me.txtAPIkey = New Gizmox.WebGUI.Forms.TextBox
        Me.chkAtivo = New Gizmox.WebGUI.Forms.CheckBox
        Me.txtSecret = New Gizmox.WebGUI.Forms.TextBox
        Me.Label5 = New Gizmox.WebGUI.Forms.Label
        Me.Label4 = New Gizmox.WebGUI.Forms.Label
        Me.txtID = New Gizmox.WebGUI.Forms.TextBox
        Me.Label1 = New Gizmox.WebGUI.Forms.Label
        Me.txtEntidade = New Gizmox.WebGUI.Forms.TextBox
        Me.SuspendLayout()
        '
        'Label7
        '
        Me.Label7.CustomTemplate = "TemporarioLegendas"
        Me.Label7.Location = New System.Drawing.Point(265, 13)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(84, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "APIkey"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtAPIkey
        '
        Me.txtAPIkey.AllowDrag = False
        Me.txtAPIkey.Location = New System.Drawing.Point(352, 10)
        Me.txtAPIkey.Name = "txtAPIkey"
        Me.txtAPIkey.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtAPIkey.Size = New System.Drawing.Size(146, 20)
        Me.txtAPIkey.TabIndex = 1
        Me.txtAPIkey.UseSystemPasswordChar = True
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
        'txtSecret
        '
        Me.txtSecret.AllowDrag = False
        Me.txtSecret.Location = New System.Drawing.Point(113, 38)
        Me.txtSecret.Name = "txtSecret"
        Me.txtSecret.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSecret.Size = New System.Drawing.Size(146, 20)
        Me.txtSecret.TabIndex = 1
        Me.txtSecret.UseSystemPasswordChar = True
        '
        'Label5
        '
        Me.Label5.CustomTemplate = "TemporarioLegendas"
        Me.Label5.Location = New System.Drawing.Point(9, 41)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(101, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Secret"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.CustomTemplate = "TemporarioLegendas"
        Me.Label4.Location = New System.Drawing.Point(9, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(101, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "ID"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtID
        '
        Me.txtID.AllowDrag = False
        Me.txtID.Location = New System.Drawing.Point(113, 12)
        Me.txtID.Name = "txtID"
        Me.txtID.Size = New System.Drawing.Size(146, 20)
        Me.txtID.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Location = New System.Drawing.Point(265, 39)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Entidade"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEntidade
        '
        Me.txtEntidade.AllowDrag = False
        Me.txtEntidade.Location = New System.Drawing.Point(352, 36)
        Me.txtEntidade.MaxLength = 50
        Me.txtEntidade.Name = "txtEntidade"
        Me.txtEntidade.Size = New System.Drawing.Size(146, 20)
        Me.txtEntidade.TabIndex = 1
        '
        'EupagoConfigControl
        '
        Me.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.DimGray)
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.txtEntidade)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtAPIkey)
        Me.Controls.Add(Me.chkAtivo)
        Me.Controls.Add(Me.txtID)
        Me.Controls.Add(Me.txtSecret)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Size = New System.Drawing.Size(512, 107)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkAtivo As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents txtSecret As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label5 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtID As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label7 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtAPIkey As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtEntidade As Gizmox.WebGUI.Forms.TextBox

End Class
