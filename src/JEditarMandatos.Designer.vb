<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JEditarMandatos
    Inherits MilaLia.Core.Web.FormBase

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtGravar = New Gizmox.WebGUI.Forms.Button()
        Me.btImprimir = New Gizmox.WebGUI.Forms.Button()
        Me.btAdicionarMandato = New Gizmox.WebGUI.Forms.Button()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.lblNIF = New Gizmox.WebGUI.Forms.Label()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.Label5 = New Gizmox.WebGUI.Forms.Label()
        Me.TxtNIF = New Gizmox.WebGUI.Forms.TextBox()
        Me.TxtIBAN = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label8 = New Gizmox.WebGUI.Forms.Label()
        Me.TxtSwift = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label9 = New Gizmox.WebGUI.Forms.Label()
        Me.TxtCliente = New Gizmox.WebGUI.Forms.TextBox()
        Me.CmbEstado = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label10 = New Gizmox.WebGUI.Forms.Label()
        Me.txtMandato = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.DpDataAssinatura = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.TxtDescricao = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label6 = New Gizmox.WebGUI.Forms.Label()
        Me.Label7 = New Gizmox.WebGUI.Forms.Label()
        Me.ChkAtiva = New Gizmox.WebGUI.Forms.CheckBox()
        Me.CmbMandatos = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label11 = New Gizmox.WebGUI.Forms.Label()
        Dim gbDisciplinasTurma As Gizmox.WebGUI.Forms.GroupBox = New Gizmox.WebGUI.Forms.GroupBox()
        Me.lblNIF.SuspendLayout()
        Me.Label7.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbDisciplinasTurma
        '
        gbDisciplinasTurma.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        gbDisciplinasTurma.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        gbDisciplinasTurma.ForeColor = System.Drawing.Color.Blue
        gbDisciplinasTurma.Location = New System.Drawing.Point(3, 3)
        gbDisciplinasTurma.Name = "gbDisciplinasTurma"
        gbDisciplinasTurma.Size = New System.Drawing.Size(616, 151)
        gbDisciplinasTurma.TabIndex = 0
        gbDisciplinasTurma.TabStop = False
        gbDisciplinasTurma.Text = "Disciplinas da Turma"
        '
        'BtGravar
        '
        Me.BtGravar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtGravar.BackColor = System.Drawing.Color.White
        Me.BtGravar.CustomTemplate = "BtGravar_Style"
        Me.BtGravar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(CType(0, Byte), Byte))
        Me.BtGravar.ForeColor = System.Drawing.Color.Blue
        Me.BtGravar.Location = New System.Drawing.Point(519, 274)
        Me.BtGravar.Name = "BtGravar"
        Me.BtGravar.Size = New System.Drawing.Size(26, 25)
        Me.BtGravar.TabIndex = 12
        Me.BtGravar.Text = "G"
        Me.ToolTip1.SetToolTip(Me.BtGravar, "Guardar")
        '
        'btImprimir
        '
        Me.btImprimir.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btImprimir.BackColor = System.Drawing.Color.White
        Me.btImprimir.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(CType(0, Byte), Byte))
        Me.btImprimir.ForeColor = System.Drawing.Color.Blue
        Me.btImprimir.Location = New System.Drawing.Point(490, 274)
        Me.btImprimir.Name = "btImprimir"
        Me.btImprimir.Size = New System.Drawing.Size(26, 25)
        Me.btImprimir.TabIndex = 12
        Me.btImprimir.Text = "I"
        Me.ToolTip1.SetToolTip(Me.btImprimir, "Imprimir Mandato")
        '
        'btAdicionarMandato
        '
        Me.btAdicionarMandato.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btAdicionarMandato.BackColor = System.Drawing.Color.White
        Me.btAdicionarMandato.CustomTemplate = "BtAdicionar_Style"
        Me.btAdicionarMandato.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(CType(0, Byte), Byte))
        Me.btAdicionarMandato.ForeColor = System.Drawing.Color.Blue
        Me.btAdicionarMandato.Location = New System.Drawing.Point(307, 6)
        Me.btAdicionarMandato.Name = "btAdicionarMandato"
        Me.btAdicionarMandato.Size = New System.Drawing.Size(25, 25)
        Me.btAdicionarMandato.TabIndex = 6
        Me.btAdicionarMandato.Text = "+"
        Me.ToolTip1.SetToolTip(Me.btAdicionarMandato, "Novo Mandato")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(CType(0, Byte), Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(72, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Cliente"
        '
        'lblNIF
        '
        Me.lblNIF.Controls.Add(Me.Label4)
        Me.lblNIF.CustomTemplate = "TemporarioLegendas"
        Me.lblNIF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(CType(0, Byte), Byte))
        Me.lblNIF.ForeColor = System.Drawing.Color.Blue
        Me.lblNIF.Location = New System.Drawing.Point(313, 87)
        Me.lblNIF.Name = "lblNIF"
        Me.lblNIF.Size = New System.Drawing.Size(96, 13)
        Me.lblNIF.TabIndex = 0
        Me.lblNIF.Text = "Nº Contribuinte"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.CustomTemplate = "TemporarioLegendas"
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(CType(0, Byte), Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(-90, -1)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Nº Contribuinte"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.CustomTemplate = "TemporarioLegendas"
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(CType(0, Byte), Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(20, 222)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(105, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Data Assinatura"
        '
        'TxtNIF
        '
        Me.TxtNIF.AllowDrag = False
        Me.TxtNIF.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.TxtNIF.CustomTemplate = "TemporarioTextBox"
        Me.TxtNIF.Location = New System.Drawing.Point(409, 84)
        Me.TxtNIF.MaxLength = 12
        Me.TxtNIF.Name = "TxtNIF"
        Me.TxtNIF.ReadOnly = True
        Me.TxtNIF.Size = New System.Drawing.Size(136, 20)
        Me.TxtNIF.TabIndex = 7
        '
        'TxtIBAN
        '
        Me.TxtIBAN.AllowDrag = False
        Me.TxtIBAN.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.TxtIBAN.CustomTemplate = "TemporarioTextBox"
        Me.TxtIBAN.Location = New System.Drawing.Point(130, 154)
        Me.TxtIBAN.MaxLength = 25
        Me.TxtIBAN.Name = "TxtIBAN"
        Me.TxtIBAN.Size = New System.Drawing.Size(168, 20)
        Me.TxtIBAN.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.CustomTemplate = "TemporarioLegendas"
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(CType(0, Byte), Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(84, 157)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(70, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "IBAN"
        '
        'TxtSwift
        '
        Me.TxtSwift.AllowDrag = False
        Me.TxtSwift.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.TxtSwift.CustomTemplate = "TemporarioTextBox"
        Me.TxtSwift.Location = New System.Drawing.Point(408, 154)
        Me.TxtSwift.MaxLength = 11
        Me.TxtSwift.Name = "TxtSwift"
        Me.TxtSwift.Size = New System.Drawing.Size(137, 20)
        Me.TxtSwift.TabIndex = 11
        '
        'Label9
        '
        Me.Label9.CustomTemplate = "TemporarioLegendas"
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(CType(0, Byte), Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(346, 157)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(59, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Swift-BIC"
        '
        'TxtCliente
        '
        Me.TxtCliente.AllowDrag = False
        Me.TxtCliente.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.TxtCliente.CustomTemplate = "TemporarioTextBox"
        Me.TxtCliente.Location = New System.Drawing.Point(130, 51)
        Me.TxtCliente.MaxLength = 50
        Me.TxtCliente.Name = "TxtCliente"
        Me.TxtCliente.ReadOnly = True
        Me.TxtCliente.Size = New System.Drawing.Size(415, 20)
        Me.TxtCliente.TabIndex = 2
        Me.TxtCliente.Visible = False
        '
        'CmbEstado
        '
        Me.CmbEstado.AllowDrag = False
        Me.CmbEstado.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.CmbEstado.CustomTemplate = "TemporarioComboBox"
        Me.CmbEstado.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbEstado.FormattingEnabled = True
        Me.CmbEstado.Location = New System.Drawing.Point(130, 186)
        Me.CmbEstado.Name = "CmbEstado"
        Me.CmbEstado.Size = New System.Drawing.Size(168, 21)
        Me.CmbEstado.TabIndex = 1
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.CustomTemplate = "TemporarioLegendas"
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(CType(0, Byte), Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(73, 189)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(48, 13)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Estado"
        '
        'txtMandato
        '
        Me.txtMandato.AllowDrag = False
        Me.txtMandato.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtMandato.CustomTemplate = "TemporarioTextBox"
        Me.txtMandato.Location = New System.Drawing.Point(130, 84)
        Me.txtMandato.MaxLength = 35
        Me.txtMandato.Name = "txtMandato"
        Me.txtMandato.ReadOnly = True
        Me.txtMandato.Size = New System.Drawing.Size(168, 20)
        Me.txtMandato.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(CType(0, Byte), Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(42, 86)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "N º Mandato"
        '
        'DpDataAssinatura
        '
        Me.DpDataAssinatura.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.[Default]
        Me.DpDataAssinatura.CustomFormat = "dd-MM-yyyy"
        Me.DpDataAssinatura.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.[Custom]
        Me.DpDataAssinatura.Location = New System.Drawing.Point(130, 220)
        Me.DpDataAssinatura.Name = "DpDataAssinatura"
        Me.DpDataAssinatura.Size = New System.Drawing.Size(168, 21)
        Me.DpDataAssinatura.TabIndex = 13
        '
        'TxtDescricao
        '
        Me.TxtDescricao.AllowDrag = False
        Me.TxtDescricao.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.TxtDescricao.CustomTemplate = "TemporarioTextBox"
        Me.TxtDescricao.Location = New System.Drawing.Point(130, 120)
        Me.TxtDescricao.MaxLength = 50
        Me.TxtDescricao.Name = "TxtDescricao"
        Me.TxtDescricao.Size = New System.Drawing.Size(415, 20)
        Me.TxtDescricao.TabIndex = 7
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.CustomTemplate = "TemporarioLegendas"
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(CType(0, Byte), Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(-90, -1)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(96, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Nº Contribuinte"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Controls.Add(Me.Label6)
        Me.Label7.CustomTemplate = "TemporarioLegendas"
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(CType(0, Byte), Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(56, 123)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(96, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Descrição"
        '
        'ChkAtiva
        '
        Me.ChkAtiva.AutoSize = True
        Me.ChkAtiva.CustomTemplate = "TemporarioCheckBox"
        Me.ChkAtiva.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(CType(0, Byte), Byte))
        Me.ChkAtiva.ForeColor = System.Drawing.Color.Blue
        Me.ChkAtiva.Location = New System.Drawing.Point(418, 225)
        Me.ChkAtiva.Name = "ChkAtiva"
        Me.ChkAtiva.Size = New System.Drawing.Size(127, 17)
        Me.ChkAtiva.TabIndex = 9
        Me.ChkAtiva.Text = "Autorização Ativa"
        '
        'CmbMandatos
        '
        Me.CmbMandatos.AllowDrag = False
        Me.CmbMandatos.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.CmbMandatos.CustomTemplate = "TemporarioComboBox"
        Me.CmbMandatos.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbMandatos.FormattingEnabled = True
        Me.CmbMandatos.Location = New System.Drawing.Point(130, 9)
        Me.CmbMandatos.Name = "CmbMandatos"
        Me.CmbMandatos.Size = New System.Drawing.Size(168, 21)
        Me.CmbMandatos.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.CustomTemplate = "TemporarioLegendas"
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(CType(0, Byte), Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(61, 12)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(96, 13)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Mandato"
        '
        'JEditarMandatos
        '
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.btAdicionarMandato)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.CmbMandatos)
        Me.Controls.Add(Me.ChkAtiva)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.btImprimir)
        Me.Controls.Add(Me.TxtDescricao)
        Me.Controls.Add(Me.DpDataAssinatura)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtMandato)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.CmbEstado)
        Me.Controls.Add(Me.TxtCliente)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TxtSwift)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TxtIBAN)
        Me.Controls.Add(Me.TxtNIF)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblNIF)
        Me.Controls.Add(Me.BtGravar)
        Me.Controls.Add(Me.Label2)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(566, 311)
        Me.Text = "AUTORIZAÇÃO DE DÉBITO"
        Me.lblNIF.ResumeLayout(False)
        Me.Label7.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Private WithEvents BtGravar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents lblNIF As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label5 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents TxtNIF As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents TxtIBAN As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label8 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents TxtSwift As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label9 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents TxtCliente As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents CmbEstado As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label10 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtMandato As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents DpDataAssinatura As Gizmox.WebGUI.Forms.DateTimePicker
    Private WithEvents btImprimir As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents TxtDescricao As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label6 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label7 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents ChkAtiva As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents CmbMandatos As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label11 As Gizmox.WebGUI.Forms.Label
    Private WithEvents btAdicionarMandato As Gizmox.WebGUI.Forms.Button

End Class
