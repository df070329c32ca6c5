<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JDadosCliente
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
        Dim GroupBox2 As Gizmox.WebGUI.Forms.GroupBox
        GroupBox2 = New Gizmox.WebGUI.Forms.GroupBox()
        Me.btGravar = New Gizmox.WebGUI.Forms.Button()
        Me.txtCodCli = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.txtNome = New Gizmox.WebGUI.Forms.TextBox()
        Me.lblNIF = New Gizmox.WebGUI.Forms.Label()
        Me.txtNIF = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtLocalidade = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.txtMorada = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label7 = New Gizmox.WebGUI.Forms.Label()
        Me.Label8 = New Gizmox.WebGUI.Forms.Label()
        Me.txtTelefone = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label9 = New Gizmox.WebGUI.Forms.Label()
        Me.mTxtCodPostal = New Gizmox.WebGUI.Forms.MaskedTextBox()
        Me.cmbCodigoPais = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label11 = New Gizmox.WebGUI.Forms.Label()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.txtEmail = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label6 = New Gizmox.WebGUI.Forms.Label()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        GroupBox2.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        GroupBox2.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Standard
        GroupBox2.ForeColor = System.Drawing.Color.Blue
        GroupBox2.Location = New System.Drawing.Point(3, 3)
        GroupBox2.Name = "gbDisciplinasTurma"
        GroupBox2.Size = New System.Drawing.Size(616, 151)
        GroupBox2.TabIndex = 0
        GroupBox2.TabStop = False
        GroupBox2.Text = "Disciplinas da Turma"
        '
        'btGravar
        '
        Me.btGravar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btGravar.BackColor = System.Drawing.Color.White
        Me.btGravar.CustomTemplate = "BtGravar_Style"
        Me.btGravar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btGravar.ForeColor = System.Drawing.Color.Blue
        Me.btGravar.Location = New System.Drawing.Point(519, 291)
        Me.btGravar.Name = "btGravar"
        Me.btGravar.Size = New System.Drawing.Size(26, 25)
        Me.btGravar.TabIndex = 12
        Me.btGravar.Text = "G"
        Me.ToolTip1.SetToolTip(Me.btGravar, "Guardar")
        '
        'txtCodCli
        '
        Me.txtCodCli.AllowDrag = False
        Me.txtCodCli.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtCodCli.CustomTemplate = "TemporarioTextBox"
        Me.txtCodCli.Location = New System.Drawing.Point(130, 12)
        Me.txtCodCli.MaxLength = 12
        Me.txtCodCli.Name = "txtCodCli"
        Me.txtCodCli.Size = New System.Drawing.Size(126, 20)
        Me.txtCodCli.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.txtCodCli, "Código único que identifica o cliente. Sugestão, pode usar o nº de contribuinte d" & _
        "o cliente")
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(22, 47)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(103, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Nome"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNome
        '
        Me.txtNome.AllowDrag = False
        Me.txtNome.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtNome.CustomTemplate = "TemporarioTextBox"
        Me.txtNome.Location = New System.Drawing.Point(130, 44)
        Me.txtNome.MaxLength = 50
        Me.txtNome.Name = "txtNome"
        Me.txtNome.Size = New System.Drawing.Size(415, 20)
        Me.txtNome.TabIndex = 3
        '
        'lblNIF
        '
        Me.lblNIF.CustomTemplate = "TemporarioLegendas"
        Me.lblNIF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNIF.ForeColor = System.Drawing.Color.Blue
        Me.lblNIF.Location = New System.Drawing.Point(25, 187)
        Me.lblNIF.Name = "lblNIF"
        Me.lblNIF.Size = New System.Drawing.Size(100, 13)
        Me.lblNIF.TabIndex = 0
        Me.lblNIF.Text = "Nº Contribuinte"
        Me.lblNIF.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNIF
        '
        Me.txtNIF.AllowDrag = False
        Me.txtNIF.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtNIF.CustomTemplate = "TemporarioTextBox"
        Me.txtNIF.Location = New System.Drawing.Point(130, 184)
        Me.txtNIF.MaxLength = 12
        Me.txtNIF.Name = "txtNIF"
        Me.txtNIF.Size = New System.Drawing.Size(126, 20)
        Me.txtNIF.TabIndex = 7
        '
        'txtLocalidade
        '
        Me.txtLocalidade.AllowDrag = False
        Me.txtLocalidade.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtLocalidade.CustomTemplate = "TemporarioTextBox"
        Me.txtLocalidade.Location = New System.Drawing.Point(130, 149)
        Me.txtLocalidade.MaxLength = 50
        Me.txtLocalidade.Name = "txtLocalidade"
        Me.txtLocalidade.Size = New System.Drawing.Size(415, 20)
        Me.txtLocalidade.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.CustomTemplate = "TemporarioLegendas"
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(25, 82)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Morada"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMorada
        '
        Me.txtMorada.AllowDrag = False
        Me.txtMorada.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtMorada.CustomTemplate = "TemporarioTextBox"
        Me.txtMorada.Location = New System.Drawing.Point(130, 79)
        Me.txtMorada.MaxLength = 50
        Me.txtMorada.Name = "txtMorada"
        Me.txtMorada.Size = New System.Drawing.Size(415, 20)
        Me.txtMorada.TabIndex = 4
        '
        'Label7
        '
        Me.Label7.CustomTemplate = "TemporarioLegendas"
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(31, 117)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(94, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "C. Postal"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.CustomTemplate = "TemporarioLegendas"
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(28, 152)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(97, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Localidade"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTelefone
        '
        Me.txtTelefone.AllowDrag = False
        Me.txtTelefone.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtTelefone.CustomTemplate = "TemporarioTextBox"
        Me.txtTelefone.Location = New System.Drawing.Point(130, 219)
        Me.txtTelefone.MaxLength = 20
        Me.txtTelefone.Name = "txtTelefone"
        Me.txtTelefone.Size = New System.Drawing.Size(126, 20)
        Me.txtTelefone.TabIndex = 11
        '
        'Label9
        '
        Me.Label9.CustomTemplate = "TemporarioLegendas"
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(25, 222)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(100, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Telefone"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'mTxtCodPostal
        '
        Me.mTxtCodPostal.AllowDrag = False
        Me.mTxtCodPostal.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.DarkGray)
        Me.mTxtCodPostal.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.None
        Me.mTxtCodPostal.CustomStyle = "Masked"
        Me.mTxtCodPostal.CustomTemplate = "TemporarioMaskedTextBox"
        Me.mTxtCodPostal.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(122, Byte), Integer))
        Me.mTxtCodPostal.Location = New System.Drawing.Point(130, 114)
        Me.mTxtCodPostal.Mask = "9999-999"
        Me.mTxtCodPostal.MaxLength = 8
        Me.mTxtCodPostal.Name = "mTxtCodPostal"
        Me.mTxtCodPostal.Size = New System.Drawing.Size(59, 20)
        Me.mTxtCodPostal.TabIndex = 5
        '
        'cmbCodigoPais
        '
        Me.cmbCodigoPais.AllowDrag = False
        Me.cmbCodigoPais.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.cmbCodigoPais.CustomTemplate = "TemporarioComboBox"
        Me.cmbCodigoPais.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbCodigoPais.FormattingEnabled = True
        Me.cmbCodigoPais.Location = New System.Drawing.Point(419, 114)
        Me.cmbCodigoPais.Name = "cmbCodigoPais"
        Me.cmbCodigoPais.Size = New System.Drawing.Size(126, 21)
        Me.cmbCodigoPais.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.CustomTemplate = "TemporarioLegendas"
        Me.Label11.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(382, 117)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(33, 13)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "País"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(25, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Entidade"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEmail
        '
        Me.txtEmail.AllowDrag = False
        Me.txtEmail.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtEmail.CustomTemplate = "TemporarioTextBox"
        Me.txtEmail.Location = New System.Drawing.Point(130, 255)
        Me.txtEmail.MaxLength = 60
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(415, 20)
        Me.txtEmail.TabIndex = 10
        '
        'Label6
        '
        Me.Label6.CustomTemplate = "TemporarioLegendas"
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(81, 258)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(44, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "E-mail"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'JDadosCliente
        '
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.None
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtCodCli)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.cmbCodigoPais)
        Me.Controls.Add(Me.mTxtCodPostal)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtTelefone)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtMorada)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtLocalidade)
        Me.Controls.Add(Me.txtNIF)
        Me.Controls.Add(Me.lblNIF)
        Me.Controls.Add(Me.btGravar)
        Me.Controls.Add(Me.txtNome)
        Me.Controls.Add(Me.Label1)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.None
        Me.Size = New System.Drawing.Size(566, 329)
        Me.Text = "INSERIR / EDITAR CLIENTE"
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtNome As Gizmox.WebGUI.Forms.TextBox
    Private WithEvents btGravar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents lblNIF As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtNIF As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtLocalidade As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtMorada As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label7 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label8 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtTelefone As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label9 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents mTxtCodPostal As Gizmox.WebGUI.Forms.MaskedTextBox
    Friend WithEvents cmbCodigoPais As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label11 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtCodCli As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtEmail As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label6 As Gizmox.WebGUI.Forms.Label
End Class
