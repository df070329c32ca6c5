<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JOcoesImpressao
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
        Me.BtImprimir = New Gizmox.WebGUI.Forms.Button()
        Me.chkA5 = New Gizmox.WebGUI.Forms.CheckBox()
        Me.chkComLogotipo = New Gizmox.WebGUI.Forms.CheckBox()
        Me.btAdicionarDestinatarios = New Gizmox.WebGUI.Forms.Button()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.CmbVias = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Chk2Via = New Gizmox.WebGUI.Forms.CheckBox()
        Me.CmbDocumento = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.PnlDoc = New Gizmox.WebGUI.Forms.Panel()
        Me.ChkEnviarEmail = New Gizmox.WebGUI.Forms.CheckBox()
        Me.TxtNIF = New Gizmox.WebGUI.Forms.TextBox()
        Me.TxtPara = New Gizmox.WebGUI.Forms.TextBox()
        Me.lblCli = New Gizmox.WebGUI.Forms.Label()
        Me.Label5 = New Gizmox.WebGUI.Forms.Label()
        Me.PanelEmail = New Gizmox.WebGUI.Forms.Panel()
        Me.TxtMensagem = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label8 = New Gizmox.WebGUI.Forms.Label()
        Me.TxtAssunto = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label7 = New Gizmox.WebGUI.Forms.Label()
        Me.TxtDE = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label6 = New Gizmox.WebGUI.Forms.Label()
        Me.PnlA5 = New Gizmox.WebGUI.Forms.Panel()
        Dim GroupBox1 As Gizmox.WebGUI.Forms.GroupBox = New Gizmox.WebGUI.Forms.GroupBox()
        Me.PnlDoc.SuspendLayout()
        Me.PanelEmail.SuspendLayout()
        Me.PnlA5.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        GroupBox1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        GroupBox1.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        GroupBox1.ForeColor = System.Drawing.Color.Blue
        GroupBox1.Location = New System.Drawing.Point(3, 3)
        GroupBox1.Name = "gbDisciplinasTurma"
        GroupBox1.Size = New System.Drawing.Size(616, 151)
        GroupBox1.TabIndex = 0
        GroupBox1.TabStop = False
        GroupBox1.Text = "Disciplinas da Turma"
        '
        'BtImprimir
        '
        Me.BtImprimir.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtImprimir.BackColor = System.Drawing.Color.White
        Me.BtImprimir.CustomTemplate = "BtImprime_Style"
        Me.BtImprimir.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtImprimir.ForeColor = System.Drawing.Color.Blue
        Me.BtImprimir.Location = New System.Drawing.Point(422, 282)
        Me.BtImprimir.Name = "BtImprimir"
        Me.BtImprimir.Size = New System.Drawing.Size(25, 25)
        Me.BtImprimir.TabIndex = 6
        Me.BtImprimir.Text = "I"
        Me.ToolTip1.SetToolTip(Me.BtImprimir, "Imprimir")
        '
        'chkA5
        '
        Me.chkA5.CustomTemplate = "TemporarioCheckBox"
        Me.chkA5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkA5.ForeColor = System.Drawing.Color.Blue
        Me.chkA5.Location = New System.Drawing.Point(10, 8)
        Me.chkA5.Name = "chkA5"
        Me.chkA5.Size = New System.Drawing.Size(105, 17)
        Me.chkA5.TabIndex = 7
        Me.chkA5.Text = "Papel A5"
        Me.ToolTip1.SetToolTip(Me.chkA5, "Imprimir em formato A5")
        Me.chkA5.Visible = False
        '
        'chkComLogotipo
        '
        Me.chkComLogotipo.Checked = True
        Me.chkComLogotipo.CheckState = Gizmox.WebGUI.Forms.CheckState.Checked
        Me.chkComLogotipo.CustomTemplate = "TemporarioCheckBox"
        Me.chkComLogotipo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkComLogotipo.ForeColor = System.Drawing.Color.Blue
        Me.chkComLogotipo.Location = New System.Drawing.Point(10, 33)
        Me.chkComLogotipo.Name = "chkComLogotipo"
        Me.chkComLogotipo.Size = New System.Drawing.Size(105, 17)
        Me.chkComLogotipo.TabIndex = 7
        Me.chkComLogotipo.Text = "Com Logotipo"
        Me.ToolTip1.SetToolTip(Me.chkComLogotipo, "Imprimir com Logotipo")
        '
        'btAdicionarDestinatarios
        '
        Me.btAdicionarDestinatarios.BackColor = System.Drawing.Color.White
        Me.btAdicionarDestinatarios.CustomTemplate = "BtAdicionar_Style"
        Me.btAdicionarDestinatarios.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btAdicionarDestinatarios.ForeColor = System.Drawing.Color.Blue
        Me.btAdicionarDestinatarios.Location = New System.Drawing.Point(413, 29)
        Me.btAdicionarDestinatarios.Name = "btAdicionarDestinatarios"
        Me.btAdicionarDestinatarios.Size = New System.Drawing.Size(25, 25)
        Me.btAdicionarDestinatarios.TabIndex = 6
        Me.btAdicionarDestinatarios.Text = "+"
        Me.ToolTip1.SetToolTip(Me.btAdicionarDestinatarios, "Adicionar Destinatários")
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(14, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Nº de vias"
        '
        'CmbVias
        '
        Me.CmbVias.AllowDrag = False
        Me.CmbVias.CustomTemplate = "TemporarioComboBox"
        Me.CmbVias.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbVias.FormattingEnabled = True
        Me.CmbVias.Location = New System.Drawing.Point(89, 16)
        Me.CmbVias.Name = "CmbVias"
        Me.CmbVias.Size = New System.Drawing.Size(118, 21)
        Me.CmbVias.TabIndex = 1
        '
        'Chk2Via
        '
        Me.Chk2Via.CustomTemplate = "TemporarioCheckBox"
        Me.Chk2Via.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Chk2Via.ForeColor = System.Drawing.Color.Blue
        Me.Chk2Via.Location = New System.Drawing.Point(89, 51)
        Me.Chk2Via.Name = "Chk2Via"
        Me.Chk2Via.Size = New System.Drawing.Size(59, 17)
        Me.Chk2Via.TabIndex = 7
        Me.Chk2Via.Text = "2ª Via"
        '
        'CmbDocumento
        '
        Me.CmbDocumento.AllowDrag = False
        Me.CmbDocumento.CustomTemplate = "TemporarioComboBox"
        Me.CmbDocumento.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbDocumento.FormattingEnabled = True
        Me.CmbDocumento.Location = New System.Drawing.Point(82, 5)
        Me.CmbDocumento.Name = "CmbDocumento"
        Me.CmbDocumento.Size = New System.Drawing.Size(118, 21)
        Me.CmbDocumento.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(7, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Documento"
        '
        'PnlDoc
        '
        Me.PnlDoc.Controls.Add(Me.Label1)
        Me.PnlDoc.Controls.Add(Me.CmbDocumento)
        Me.PnlDoc.Location = New System.Drawing.Point(219, 12)
        Me.PnlDoc.Name = "PnlDoc"
        Me.PnlDoc.Size = New System.Drawing.Size(209, 31)
        Me.PnlDoc.TabIndex = 8
        Me.PnlDoc.Visible = False
        '
        'ChkEnviarEmail
        '
        Me.ChkEnviarEmail.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Left), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.ChkEnviarEmail.CustomTemplate = "TemporarioCheckBox"
        Me.ChkEnviarEmail.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkEnviarEmail.ForeColor = System.Drawing.Color.Blue
        Me.ChkEnviarEmail.Location = New System.Drawing.Point(9, 290)
        Me.ChkEnviarEmail.Name = "ChkEnviarEmail"
        Me.ChkEnviarEmail.Size = New System.Drawing.Size(153, 17)
        Me.ChkEnviarEmail.TabIndex = 7
        Me.ChkEnviarEmail.Text = "Enviar Para Email"
        '
        'TxtNIF
        '
        Me.TxtNIF.AllowDrag = False
        Me.TxtNIF.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.TxtNIF.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.TxtNIF.Location = New System.Drawing.Point(89, 83)
        Me.TxtNIF.Name = "TxtNIF"
        Me.TxtNIF.ReadOnly = True
        Me.TxtNIF.Size = New System.Drawing.Size(118, 20)
        Me.TxtNIF.TabIndex = 1
        '
        'TxtPara
        '
        Me.TxtPara.AllowDrag = False
        Me.TxtPara.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.TxtPara.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.TxtPara.Location = New System.Drawing.Point(80, 29)
        Me.TxtPara.Name = "TxtPara"
        Me.TxtPara.Size = New System.Drawing.Size(330, 25)
        Me.TxtPara.TabIndex = 1
        '
        'lblCli
        '
        Me.lblCli.CustomTemplate = "TemporarioLegendas LegendasCorPreto"
        Me.lblCli.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCli.ForeColor = System.Drawing.Color.Blue
        Me.lblCli.Location = New System.Drawing.Point(14, 82)
        Me.lblCli.Name = "lblCli"
        Me.lblCli.Size = New System.Drawing.Size(72, 20)
        Me.lblCli.TabIndex = 8
        Me.lblCli.Text = "NIF"
        Me.lblCli.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.CustomTemplate = "TemporarioLegendas LegendasCorPreto"
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(5, 28)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 20)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Para"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelEmail
        '
        Me.PanelEmail.Controls.Add(Me.btAdicionarDestinatarios)
        Me.PanelEmail.Controls.Add(Me.TxtMensagem)
        Me.PanelEmail.Controls.Add(Me.Label5)
        Me.PanelEmail.Controls.Add(Me.Label8)
        Me.PanelEmail.Controls.Add(Me.TxtAssunto)
        Me.PanelEmail.Controls.Add(Me.TxtPara)
        Me.PanelEmail.Controls.Add(Me.Label7)
        Me.PanelEmail.Controls.Add(Me.TxtDE)
        Me.PanelEmail.Controls.Add(Me.Label6)
        Me.PanelEmail.Location = New System.Drawing.Point(9, 106)
        Me.PanelEmail.Name = "PanelEmail"
        Me.PanelEmail.Size = New System.Drawing.Size(443, 161)
        Me.PanelEmail.TabIndex = 9
        Me.PanelEmail.Visible = False
        '
        'TxtMensagem
        '
        Me.TxtMensagem.AllowDrag = False
        Me.TxtMensagem.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.TxtMensagem.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.TxtMensagem.Location = New System.Drawing.Point(80, 103)
        Me.TxtMensagem.Multiline = True
        Me.TxtMensagem.Name = "TxtMensagem"
        Me.TxtMensagem.Size = New System.Drawing.Size(330, 48)
        Me.TxtMensagem.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.CustomTemplate = "TemporarioLegendas LegendasCorPreto"
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(5, 103)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(72, 20)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Mensagem"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtAssunto
        '
        Me.TxtAssunto.AllowDrag = False
        Me.TxtAssunto.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.TxtAssunto.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.TxtAssunto.Location = New System.Drawing.Point(80, 77)
        Me.TxtAssunto.Name = "TxtAssunto"
        Me.TxtAssunto.Size = New System.Drawing.Size(330, 20)
        Me.TxtAssunto.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.CustomTemplate = "TemporarioLegendas LegendasCorPreto"
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(5, 76)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(62, 20)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Assunto"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtDE
        '
        Me.TxtDE.AllowDrag = False
        Me.TxtDE.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.TxtDE.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.TxtDE.Location = New System.Drawing.Point(80, 3)
        Me.TxtDE.Name = "TxtDE"
        Me.TxtDE.Size = New System.Drawing.Size(330, 20)
        Me.TxtDE.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.CustomTemplate = "TemporarioLegendas LegendasCorPreto"
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(5, 3)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 20)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "De"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PnlA5
        '
        Me.PnlA5.Controls.Add(Me.chkComLogotipo)
        Me.PnlA5.Controls.Add(Me.chkA5)
        Me.PnlA5.Location = New System.Drawing.Point(219, 43)
        Me.PnlA5.Name = "PnlA5"
        Me.PnlA5.Size = New System.Drawing.Size(210, 59)
        Me.PnlA5.TabIndex = 10
        Me.PnlA5.Visible = False
        '
        'JOcoesImpressao
        '
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.PnlA5)
        Me.Controls.Add(Me.PanelEmail)
        Me.Controls.Add(Me.lblCli)
        Me.Controls.Add(Me.TxtNIF)
        Me.Controls.Add(Me.ChkEnviarEmail)
        Me.Controls.Add(Me.PnlDoc)
        Me.Controls.Add(Me.Chk2Via)
        Me.Controls.Add(Me.CmbVias)
        Me.Controls.Add(Me.BtImprimir)
        Me.Controls.Add(Me.Label2)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(464, 316)
        Me.Text = "IMPRESSÃO"
        Me.PnlDoc.ResumeLayout(False)
        Me.PanelEmail.ResumeLayout(False)
        Me.PnlA5.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Private WithEvents BtImprimir As Gizmox.WebGUI.Forms.Button
    Friend WithEvents CmbVias As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Chk2Via As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents CmbDocumento As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents PnlDoc As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents ChkEnviarEmail As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents TxtNIF As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents TxtPara As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents lblCli As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label5 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents PanelEmail As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents TxtMensagem As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label8 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents TxtAssunto As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label7 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents TxtDE As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label6 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents PnlA5 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents chkA5 As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents chkComLogotipo As Gizmox.WebGUI.Forms.CheckBox
    Private WithEvents btAdicionarDestinatarios As Gizmox.WebGUI.Forms.Button
End Class
