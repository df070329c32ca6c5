<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JOpcoesDocsPendentes
    Inherits MilaLia.core.web.FormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Form Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Form Designer
    ' It can be modified using the Form Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtOk = New Gizmox.WebGUI.Forms.Button()
        Me.chkComDetalhes = New Gizmox.WebGUI.Forms.CheckBox()
        Me.gbox = New Gizmox.WebGUI.Forms.GroupBox()
        Me.chkExcel = New Gizmox.WebGUI.Forms.CheckBox()
        Me.Label5 = New Gizmox.WebGUI.Forms.Label()
        Me.cmbMapa = New Gizmox.WebGUI.Forms.ComboBox()
        Me.gBoxEmail = New Gizmox.WebGUI.Forms.GroupBox()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.txtDe = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtMensagem = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtAssunto = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.chkEnviarPorEmail = New Gizmox.WebGUI.Forms.CheckBox()
        Me.gbox.SuspendLayout()
        Me.gBoxEmail.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtOk
        '
        Me.BtOk.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtOk.BackColor = System.Drawing.Color.White
        Me.BtOk.CustomTemplate = "BtOk_Style"
        Me.BtOk.Font = New System.Drawing.Font("Tahoma", 8.25! , System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtOk.ForeColor = System.Drawing.Color.Blue
        Me.BtOk.Location = New System.Drawing.Point(594, 335)
        Me.BtOk.Name = "BtOk"
        Me.BtOk.Size = New System.Drawing.Size(26, 25)
        Me.BtOk.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.BtOk, "Confirmar")
        '
        'chkComDetalhes
        '
        Me.chkComDetalhes.CustomTemplate = "TemporarioCheckBox"
        Me.chkComDetalhes.Font = New System.Drawing.Font("Tahoma", 8.25! , System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkComDetalhes.ForeColor = System.Drawing.Color.Blue
        Me.chkComDetalhes.Location = New System.Drawing.Point(224, 22)
        Me.chkComDetalhes.Name = "chkComDetalhes"
        Me.chkComDetalhes.Size = New System.Drawing.Size(105, 17)
        Me.chkComDetalhes.TabIndex = 7
        Me.chkComDetalhes.Text = "Com detalhes"
        Me.ToolTip1.SetToolTip(Me.chkComDetalhes, "Imprimir com detalhes")
        '
        'gbox
        '
        Me.gbox.Controls.Add(Me.chkEnviarPorEmail)
        Me.gbox.Controls.Add(Me.chkExcel)
        Me.gbox.Controls.Add(Me.chkComDetalhes)
        Me.gbox.Controls.Add(Me.Label5)
        Me.gbox.Controls.Add(Me.cmbMapa)
        Me.gbox.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.gbox.Location = New System.Drawing.Point(9, 18)
        Me.gbox.Name = "gbox"
        Me.gbox.Size = New System.Drawing.Size(611, 68)
        Me.gbox.TabIndex = 10
        Me.gbox.TabStop = false
        Me.gbox.Text = "Opções"
        '
        'chkExcel
        '
        Me.chkExcel.CustomTemplate = "TemporarioCheckBox"
        Me.chkExcel.Font = New System.Drawing.Font("Tahoma", 8.25! , System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkExcel.ForeColor = System.Drawing.Color.Blue
        Me.chkExcel.Location = New System.Drawing.Point(345, 22)
        Me.chkExcel.Name = "chkExcel"
        Me.chkExcel.Size = New System.Drawing.Size(135, 17)
        Me.chkExcel.TabIndex = 7
        Me.chkExcel.Text = "Formato Excel"
        '
        'Label5
        '
        Me.Label5.CustomTemplate = "TemporarioLegendas"
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25! , System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(13, 21)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Mapa"
        '
        'cmbMapa
        '
        Me.cmbMapa.AllowDrag = false
        Me.cmbMapa.CustomTemplate = "TemporarioComboBox"
        Me.cmbMapa.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbMapa.DropDownWidth = 250
        Me.cmbMapa.FormattingEnabled = true
        Me.cmbMapa.Location = New System.Drawing.Point(95, 18)
        Me.cmbMapa.Name = "cmbMapa"
        Me.cmbMapa.Size = New System.Drawing.Size(118, 21)
        Me.cmbMapa.TabIndex = 1
        '
        'gBoxEmail
        '
        Me.gBoxEmail.Controls.Add(Me.Label2)
        Me.gBoxEmail.Controls.Add(Me.Label4)
        Me.gBoxEmail.Controls.Add(Me.txtDe)
        Me.gBoxEmail.Controls.Add(Me.txtMensagem)
        Me.gBoxEmail.Controls.Add(Me.txtAssunto)
        Me.gBoxEmail.Controls.Add(Me.Label3)
        Me.gBoxEmail.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.gBoxEmail.Location = New System.Drawing.Point(9, 97)
        Me.gBoxEmail.Name = "gBoxEmail"
        Me.gBoxEmail.Size = New System.Drawing.Size(611, 224)
        Me.gBoxEmail.TabIndex = 9
        Me.gBoxEmail.TabStop = false
        Me.gBoxEmail.Text = "Email"
        Me.gBoxEmail.Visible = false
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.CustomTemplate = "LegendasFonteECor LegendasCorPreto"
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25! , System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(13, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(22, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "De"
        '
        'Label4
        '
        Me.Label4.AutoSize = true
        Me.Label4.CustomTemplate = "LegendasFonteECor LegendasCorPreto"
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25! , System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(13, 79)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(69, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Mensagem"
        '
        'txtDe
        '
        Me.txtDe.AllowDrag = false
        Me.txtDe.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(192,Byte),Integer), CType(CType(255,Byte),Integer)))
        Me.txtDe.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtDe.Location = New System.Drawing.Point(95, 24)
        Me.txtDe.Name = "txtDe"
        Me.txtDe.Size = New System.Drawing.Size(274, 20)
        Me.txtDe.TabIndex = 1
        '
        'txtMensagem
        '
        Me.txtMensagem.AllowDrag = false
        Me.txtMensagem.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(192,Byte),Integer), CType(CType(255,Byte),Integer)))
        Me.txtMensagem.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtMensagem.Location = New System.Drawing.Point(95, 76)
        Me.txtMensagem.Multiline = true
        Me.txtMensagem.Name = "txtMensagem"
        Me.txtMensagem.Size = New System.Drawing.Size(501, 136)
        Me.txtMensagem.TabIndex = 1
        '
        'txtAssunto
        '
        Me.txtAssunto.AllowDrag = false
        Me.txtAssunto.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(192,Byte),Integer), CType(CType(255,Byte),Integer)))
        Me.txtAssunto.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtAssunto.Location = New System.Drawing.Point(95, 50)
        Me.txtAssunto.Name = "txtAssunto"
        Me.txtAssunto.Size = New System.Drawing.Size(274, 20)
        Me.txtAssunto.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = true
        Me.Label3.CustomTemplate = "LegendasFonteECor LegendasCorPreto"
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25! , System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(13, 53)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Assunto"
        '
        'chkEnviarPorEmail
        '
        Me.chkEnviarPorEmail.CustomTemplate = "TemporarioCheckBox"
        Me.chkEnviarPorEmail.Font = New System.Drawing.Font("Tahoma", 8.25! , System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEnviarPorEmail.ForeColor = System.Drawing.Color.Blue
        Me.chkEnviarPorEmail.Location = New System.Drawing.Point(482, 22)
        Me.chkEnviarPorEmail.Name = "chkEnviarPorEmail"
        Me.chkEnviarPorEmail.Size = New System.Drawing.Size(114, 17)
        Me.chkEnviarPorEmail.TabIndex = 7
        Me.chkEnviarPorEmail.Text = "Enviar Email"
        '
        'JOpcoesDocsPendentes
        '
        Me.Controls.Add(Me.gbox)
        Me.Controls.Add(Me.gBoxEmail)
        Me.Controls.Add(Me.BtOk)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(635, 377)
        Me.Text = "OPÇÕES"
        Me.gbox.ResumeLayout(false)
        Me.gBoxEmail.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub

    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Private WithEvents BtOk As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtMensagem As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtAssunto As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtDe As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents gbox As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents gBoxEmail As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents Label5 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cmbMapa As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents chkComDetalhes As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents chkExcel As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents chkEnviarPorEmail As Gizmox.WebGUI.Forms.CheckBox
End Class
