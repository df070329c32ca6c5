<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JOpcoesEnvioEmail
    Inherits MilaLia.Core.Web.FormBase

    'Form overrides dispose to clean up the component list.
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
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtOk = New Gizmox.WebGUI.Forms.Button()
        Me.chkA5 = New Gizmox.WebGUI.Forms.CheckBox()
        Me.chkComLogotipo = New Gizmox.WebGUI.Forms.CheckBox()
        Me.gboxVias = New Gizmox.WebGUI.Forms.GroupBox()
        Me.Label5 = New Gizmox.WebGUI.Forms.Label()
        Me.CmbVias = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Chk2Via = New Gizmox.WebGUI.Forms.CheckBox()
        Me.GroupBox1 = New Gizmox.WebGUI.Forms.GroupBox()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.txtDe = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtMensagem = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtAssunto = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.gboxVias.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtOk
        '
        Me.BtOk.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtOk.BackColor = System.Drawing.Color.White
        Me.BtOk.CustomTemplate = "BtOk_Style"
        Me.BtOk.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtOk.ForeColor = System.Drawing.Color.Blue
        Me.BtOk.Location = New System.Drawing.Point(594, 335)
        Me.BtOk.Name = "BtOk"
        Me.BtOk.Size = New System.Drawing.Size(26, 25)
        Me.BtOk.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.BtOk, "Confirmar")
        '
        'chkA5
        '
        Me.chkA5.CustomTemplate = "TemporarioCheckBox"
        Me.chkA5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkA5.ForeColor = System.Drawing.Color.Blue
        Me.chkA5.Location = New System.Drawing.Point(339, 20)
        Me.chkA5.Name = "chkA5"
        Me.chkA5.Size = New System.Drawing.Size(138, 17)
        Me.chkA5.TabIndex = 7
        Me.chkA5.Text = "Formato A5"
        Me.ToolTip1.SetToolTip(Me.chkA5, "Para documentos do tipo (Fatura, Nota de crédito)")
        Me.chkA5.Visible = False
        '
        'chkComLogotipo
        '
        Me.chkComLogotipo.Checked = True
        Me.chkComLogotipo.CheckState = Gizmox.WebGUI.Forms.CheckState.Checked
        Me.chkComLogotipo.CustomTemplate = "TemporarioCheckBox"
        Me.chkComLogotipo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkComLogotipo.ForeColor = System.Drawing.Color.Blue
        Me.chkComLogotipo.Location = New System.Drawing.Point(477, 20)
        Me.chkComLogotipo.Name = "chkComLogotipo"
        Me.chkComLogotipo.Size = New System.Drawing.Size(105, 17)
        Me.chkComLogotipo.TabIndex = 7
        Me.chkComLogotipo.Text = "Com Logotipo"
        Me.ToolTip1.SetToolTip(Me.chkComLogotipo, "Imprimir com Logotipo")
        '
        'gboxVias
        '
        Me.gboxVias.Controls.Add(Me.chkComLogotipo)
        Me.gboxVias.Controls.Add(Me.chkA5)
        Me.gboxVias.Controls.Add(Me.Label5)
        Me.gboxVias.Controls.Add(Me.CmbVias)
        Me.gboxVias.Controls.Add(Me.Chk2Via)
        Me.gboxVias.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.gboxVias.Location = New System.Drawing.Point(9, 18)
        Me.gboxVias.Name = "gboxVias"
        Me.gboxVias.Size = New System.Drawing.Size(611, 68)
        Me.gboxVias.TabIndex = 10
        Me.gboxVias.TabStop = False
        Me.gboxVias.Text = "Vias"
        '
        'Label5
        '
        Me.Label5.CustomTemplate = "TemporarioLegendas"
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(13, 21)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Nº de vias"
        '
        'CmbVias
        '
        Me.CmbVias.AllowDrag = False
        Me.CmbVias.CustomTemplate = "TemporarioComboBox"
        Me.CmbVias.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbVias.FormattingEnabled = True
        Me.CmbVias.Location = New System.Drawing.Point(95, 18)
        Me.CmbVias.Name = "CmbVias"
        Me.CmbVias.Size = New System.Drawing.Size(118, 21)
        Me.CmbVias.TabIndex = 1
        '
        'Chk2Via
        '
        Me.Chk2Via.CustomTemplate = "TemporarioCheckBox"
        Me.Chk2Via.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Chk2Via.ForeColor = System.Drawing.Color.Blue
        Me.Chk2Via.Location = New System.Drawing.Point(236, 20)
        Me.Chk2Via.Name = "Chk2Via"
        Me.Chk2Via.Size = New System.Drawing.Size(59, 17)
        Me.Chk2Via.TabIndex = 7
        Me.Chk2Via.Text = "2ª Via"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtDe)
        Me.GroupBox1.Controls.Add(Me.txtMensagem)
        Me.GroupBox1.Controls.Add(Me.txtAssunto)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.GroupBox1.Location = New System.Drawing.Point(9, 97)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(611, 224)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Email"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.CustomTemplate = "LegendasFonteECor LegendasCorPreto"
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(13, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(22, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "De"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.CustomTemplate = "LegendasFonteECor LegendasCorPreto"
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(13, 79)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(69, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Mensagem"
        '
        'txtDe
        '
        Me.txtDe.AllowDrag = False
        Me.txtDe.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtDe.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtDe.Location = New System.Drawing.Point(95, 24)
        Me.txtDe.Name = "txtDe"
        Me.txtDe.Size = New System.Drawing.Size(274, 20)
        Me.txtDe.TabIndex = 1
        '
        'txtMensagem
        '
        Me.txtMensagem.AllowDrag = False
        Me.txtMensagem.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtMensagem.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtMensagem.Location = New System.Drawing.Point(95, 76)
        Me.txtMensagem.Multiline = True
        Me.txtMensagem.Name = "txtMensagem"
        Me.txtMensagem.Size = New System.Drawing.Size(501, 136)
        Me.txtMensagem.TabIndex = 1
        '
        'txtAssunto
        '
        Me.txtAssunto.AllowDrag = False
        Me.txtAssunto.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtAssunto.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtAssunto.Location = New System.Drawing.Point(95, 50)
        Me.txtAssunto.Name = "txtAssunto"
        Me.txtAssunto.Size = New System.Drawing.Size(274, 20)
        Me.txtAssunto.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.CustomTemplate = "LegendasFonteECor LegendasCorPreto"
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(13, 53)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Assunto"
        '
        'JOpcoesEnvioEmail
        '
        Me.Controls.Add(Me.gboxVias)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BtOk)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(635, 377)
        Me.Text = "OPÇÕES"
        Me.gboxVias.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Private WithEvents BtOk As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtMensagem As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtAssunto As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtDe As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents gboxVias As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents GroupBox1 As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents Label5 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents CmbVias As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Chk2Via As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents chkA5 As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents chkComLogotipo As Gizmox.WebGUI.Forms.CheckBox
End Class
