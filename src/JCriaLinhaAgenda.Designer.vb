<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JCriaLinhaAgenda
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
        Me.BtGravar = New Gizmox.WebGUI.Forms.Button()
        Me.txtValorNC = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtDataPrevNC = New Gizmox.WebGUI.Forms.MaskedTextBox()
        Me.Label10 = New Gizmox.WebGUI.Forms.Label()
        Me.txtDescontoNC = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.TxtDescricao = New Gizmox.WebGUI.Forms.TextBox()
        Me.TxtValor = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label8 = New Gizmox.WebGUI.Forms.Label()
        Me.TxtDescontoPercent = New Gizmox.WebGUI.Forms.TextBox()
        Me.RdDescPercent = New Gizmox.WebGUI.Forms.RadioButton()
        Me.RdDescValor = New Gizmox.WebGUI.Forms.RadioButton()
        Me.TxtDesconto = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label9 = New Gizmox.WebGUI.Forms.Label()
        Me.GrpBoxDesconto = New Gizmox.WebGUI.Forms.GroupBox()
        Me.TxtValorSemDesconto = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label6 = New Gizmox.WebGUI.Forms.Label()
        Me.gbPorMes = New Gizmox.WebGUI.Forms.GroupBox()
        Me.ckbTodos = New Gizmox.WebGUI.Forms.CheckBox()
        Me.maio = New Gizmox.WebGUI.Forms.CheckBox()
        Me.GroupBox3 = New Gizmox.WebGUI.Forms.GroupBox()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.nUPInicio = New Gizmox.WebGUI.Forms.NumericUpDown()
        Me.ckbFatAntecipada = New Gizmox.WebGUI.Forms.CheckBox()
        Me.nupate = New Gizmox.WebGUI.Forms.NumericUpDown()
        Me.junho = New Gizmox.WebGUI.Forms.CheckBox()
        Me.julho = New Gizmox.WebGUI.Forms.CheckBox()
        Me.agosto = New Gizmox.WebGUI.Forms.CheckBox()
        Me.janeiro = New Gizmox.WebGUI.Forms.CheckBox()
        Me.fevereiro = New Gizmox.WebGUI.Forms.CheckBox()
        Me.marco = New Gizmox.WebGUI.Forms.CheckBox()
        Me.abril = New Gizmox.WebGUI.Forms.CheckBox()
        Me.dezembro = New Gizmox.WebGUI.Forms.CheckBox()
        Me.novembro = New Gizmox.WebGUI.Forms.CheckBox()
        Me.outubro = New Gizmox.WebGUI.Forms.CheckBox()
        Me.setembro = New Gizmox.WebGUI.Forms.CheckBox()
        Me.chkEmitirNC = New Gizmox.WebGUI.Forms.CheckBox()
        Me.Label7 = New Gizmox.WebGUI.Forms.Label()
        Me.PnlNC = New Gizmox.WebGUI.Forms.Panel()
        Me.Label11 = New Gizmox.WebGUI.Forms.Label()
        Me.Label5 = New Gizmox.WebGUI.Forms.Label()
        Me.Label12 = New Gizmox.WebGUI.Forms.Label()
        Me.dtpDataFaturacao = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.dtpDataAplicavelAte = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.cbxCriarPorMeses = New Gizmox.WebGUI.Forms.CheckBox()
        Me.selecaoProduto = New SelecaoProduto()
        Dim GroupBox1 As Gizmox.WebGUI.Forms.GroupBox
        GroupBox1 = New Gizmox.WebGUI.Forms.GroupBox()
        Me.GrpBoxDesconto.SuspendLayout()
        Me.gbPorMes.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.nUPInicio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nupate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlNC.SuspendLayout()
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
        'BtGravar
        '
        Me.BtGravar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtGravar.BackColor = System.Drawing.Color.White
        Me.BtGravar.CustomTemplate = "BtOK_Style"
        Me.BtGravar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtGravar.ForeColor = System.Drawing.Color.Blue
        Me.BtGravar.Location = New System.Drawing.Point(438, 461)
        Me.BtGravar.Name = "BtGravar"
        Me.BtGravar.Size = New System.Drawing.Size(28, 18)
        Me.BtGravar.TabIndex = 7
        Me.BtGravar.Text = "A"
        Me.ToolTip1.SetToolTip(Me.BtGravar, "Aplicar alterações")
        '
        'txtValorNC
        '
        Me.txtValorNC.AllowDrag = False
        Me.txtValorNC.CustomTemplate = "TemporarioTextBox"
        Me.txtValorNC.Location = New System.Drawing.Point(196, 9)
        Me.txtValorNC.Name = "txtValorNC"
        Me.txtValorNC.Size = New System.Drawing.Size(76, 20)
        Me.txtValorNC.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtValorNC, "Valor da nota de crédito")
        '
        'txtDataPrevNC
        '
        Me.txtDataPrevNC.AllowDrag = False
        Me.txtDataPrevNC.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.DarkGray)
        Me.txtDataPrevNC.CustomStyle = "Masked"
        Me.txtDataPrevNC.CustomTemplate = "TemporarioMaskedTextBox"
        Me.txtDataPrevNC.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(122, Byte), Integer))
        Me.txtDataPrevNC.Location = New System.Drawing.Point(372, 9)
        Me.txtDataPrevNC.Margin = New Gizmox.WebGUI.Forms.Padding(0)
        Me.txtDataPrevNC.Mask = "99-99-9999"
        Me.txtDataPrevNC.Name = "txtDataPrevNC"
        Me.txtDataPrevNC.Size = New System.Drawing.Size(77, 20)
        Me.txtDataPrevNC.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtDataPrevNC, "Data Prevista para emitir a nota de crédito")
        '
        'Label10
        '
        Me.Label10.CustomTemplate = "TemporarioLegendas"
        Me.Label10.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(275, 12)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(90, 17)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Data Prevista"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Label10, "Data Prevista para emitir a nota de crédito")
        '
        'txtDescontoNC
        '
        Me.txtDescontoNC.AllowDrag = False
        Me.txtDescontoNC.CustomTemplate = "TemporarioTextBox"
        Me.txtDescontoNC.Location = New System.Drawing.Point(86, 9)
        Me.txtDescontoNC.MaxLength = 3
        Me.txtDescontoNC.Name = "txtDescontoNC"
        Me.txtDescontoNC.Size = New System.Drawing.Size(50, 20)
        Me.txtDescontoNC.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtDescontoNC, "Desconto em percentagem para a nota de crédito")
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(42, 73)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Descrição"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.CustomTemplate = "TemporarioLegendas"
        Me.Label4.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(17, 125)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(89, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Valor a cobrar"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtDescricao
        '
        Me.TxtDescricao.AllowDrag = False
        Me.TxtDescricao.CustomTemplate = "TemporarioTextBox"
        Me.TxtDescricao.Location = New System.Drawing.Point(111, 70)
        Me.TxtDescricao.Name = "TxtDescricao"
        Me.TxtDescricao.Size = New System.Drawing.Size(357, 20)
        Me.TxtDescricao.TabIndex = 2
        '
        'TxtValor
        '
        Me.TxtValor.AllowDrag = False
        Me.TxtValor.CustomTemplate = "TemporarioTextBox"
        Me.TxtValor.Location = New System.Drawing.Point(111, 122)
        Me.TxtValor.Name = "TxtValor"
        Me.TxtValor.Size = New System.Drawing.Size(131, 20)
        Me.TxtValor.TabIndex = 4
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.CustomTemplate = "TemporarioLegendas"
        Me.Label8.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(56, 76)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(55, 16)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "%"
        '
        'TxtDescontoPercent
        '
        Me.TxtDescontoPercent.AllowDrag = False
        Me.TxtDescontoPercent.CustomTemplate = "TemporarioTextBox"
        Me.TxtDescontoPercent.Enabled = False
        Me.TxtDescontoPercent.Location = New System.Drawing.Point(81, 74)
        Me.TxtDescontoPercent.MaxLength = 3
        Me.TxtDescontoPercent.Name = "TxtDescontoPercent"
        Me.TxtDescontoPercent.ReadOnly = True
        Me.TxtDescontoPercent.Size = New System.Drawing.Size(111, 20)
        Me.TxtDescontoPercent.TabIndex = 4
        '
        'RdDescPercent
        '
        Me.RdDescPercent.Checked = True
        Me.RdDescPercent.CustomTemplate = "TemporarioRadioButtonStyler"
        Me.RdDescPercent.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RdDescPercent.ForeColor = System.Drawing.Color.Blue
        Me.RdDescPercent.Location = New System.Drawing.Point(90, 18)
        Me.RdDescPercent.Name = "RdDescPercent"
        Me.RdDescPercent.Size = New System.Drawing.Size(102, 17)
        Me.RdDescPercent.TabIndex = 13
        Me.RdDescPercent.Text = "Percentagem"
        '
        'RdDescValor
        '
        Me.RdDescValor.CustomTemplate = "TemporarioRadioButtonStyler"
        Me.RdDescValor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RdDescValor.ForeColor = System.Drawing.Color.Blue
        Me.RdDescValor.Location = New System.Drawing.Point(12, 18)
        Me.RdDescValor.Name = "RdDescValor"
        Me.RdDescValor.Size = New System.Drawing.Size(69, 17)
        Me.RdDescValor.TabIndex = 13
        Me.RdDescValor.Text = "Valor"
        '
        'TxtDesconto
        '
        Me.TxtDesconto.AllowDrag = False
        Me.TxtDesconto.CustomTemplate = "TemporarioTextBox"
        Me.TxtDesconto.Location = New System.Drawing.Point(81, 48)
        Me.TxtDesconto.MaxLength = 7
        Me.TxtDesconto.Name = "TxtDesconto"
        Me.TxtDesconto.Size = New System.Drawing.Size(111, 20)
        Me.TxtDesconto.TabIndex = 4
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.CustomTemplate = "TemporarioLegendas"
        Me.Label9.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(16, 50)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(55, 16)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Desconto"
        '
        'GrpBoxDesconto
        '
        Me.GrpBoxDesconto.Controls.Add(Me.Label8)
        Me.GrpBoxDesconto.Controls.Add(Me.TxtDescontoPercent)
        Me.GrpBoxDesconto.Controls.Add(Me.RdDescPercent)
        Me.GrpBoxDesconto.Controls.Add(Me.RdDescValor)
        Me.GrpBoxDesconto.Controls.Add(Me.TxtDesconto)
        Me.GrpBoxDesconto.Controls.Add(Me.Label9)
        Me.GrpBoxDesconto.CustomTemplate = "TemporarioTitulo"
        Me.GrpBoxDesconto.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.GrpBoxDesconto.Location = New System.Drawing.Point(245, 91)
        Me.GrpBoxDesconto.Name = "GrpBoxDesconto"
        Me.GrpBoxDesconto.Size = New System.Drawing.Size(223, 105)
        Me.GrpBoxDesconto.TabIndex = 14
        Me.GrpBoxDesconto.TabStop = False
        Me.GrpBoxDesconto.Text = " Desconto"
        '
        'TxtValorSemDesconto
        '
        Me.TxtValorSemDesconto.AllowDrag = False
        Me.TxtValorSemDesconto.CustomTemplate = "TemporarioTextBox"
        Me.TxtValorSemDesconto.Location = New System.Drawing.Point(111, 96)
        Me.TxtValorSemDesconto.Name = "TxtValorSemDesconto"
        Me.TxtValorSemDesconto.ReadOnly = True
        Me.TxtValorSemDesconto.Size = New System.Drawing.Size(131, 20)
        Me.TxtValorSemDesconto.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.CustomTemplate = "TemporarioLegendas"
        Me.Label6.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(17, 98)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(89, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Valor"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'gbPorMes
        '
        Me.gbPorMes.Controls.Add(Me.ckbTodos)
        Me.gbPorMes.Controls.Add(Me.maio)
        Me.gbPorMes.Controls.Add(Me.GroupBox3)
        Me.gbPorMes.Controls.Add(Me.junho)
        Me.gbPorMes.Controls.Add(Me.julho)
        Me.gbPorMes.Controls.Add(Me.agosto)
        Me.gbPorMes.Controls.Add(Me.janeiro)
        Me.gbPorMes.Controls.Add(Me.fevereiro)
        Me.gbPorMes.Controls.Add(Me.marco)
        Me.gbPorMes.Controls.Add(Me.abril)
        Me.gbPorMes.Controls.Add(Me.dezembro)
        Me.gbPorMes.Controls.Add(Me.novembro)
        Me.gbPorMes.Controls.Add(Me.outubro)
        Me.gbPorMes.Controls.Add(Me.setembro)
        Me.gbPorMes.CustomTemplate = "TemporarioTitulo"
        Me.gbPorMes.Enabled = False
        Me.gbPorMes.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.gbPorMes.Location = New System.Drawing.Point(111, 203)
        Me.gbPorMes.Name = "gbPorMes"
        Me.gbPorMes.Size = New System.Drawing.Size(357, 183)
        Me.gbPorMes.TabIndex = 15
        Me.gbPorMes.TabStop = False
        Me.gbPorMes.Text = "Meses"
        '
        'ckbTodos
        '
        Me.ckbTodos.AutoSize = True
        Me.ckbTodos.CustomTemplate = "TemporarioCheckBox"
        Me.ckbTodos.Location = New System.Drawing.Point(19, 17)
        Me.ckbTodos.Name = "ckbTodos"
        Me.ckbTodos.Size = New System.Drawing.Size(105, 17)
        Me.ckbTodos.TabIndex = 0
        Me.ckbTodos.Text = "Selecionar todos"
        '
        'maio
        '
        Me.maio.AutoSize = True
        Me.maio.CustomTemplate = "TemporarioCheckBox"
        Me.maio.Location = New System.Drawing.Point(19, 95)
        Me.maio.Name = "maio"
        Me.maio.Size = New System.Drawing.Size(48, 17)
        Me.maio.TabIndex = 0
        Me.maio.Text = "Maio"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.nUPInicio)
        Me.GroupBox3.Controls.Add(Me.ckbFatAntecipada)
        Me.GroupBox3.Controls.Add(Me.nupate)
        Me.GroupBox3.CustomTemplate = "TemporarioTitulo"
        Me.GroupBox3.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.GroupBox3.Location = New System.Drawing.Point(5, 127)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(349, 47)
        Me.GroupBox3.TabIndex = 18
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Faturação antecipada"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.CustomTemplate = "TemporarioLegendas"
        Me.Label3.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(84, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 16)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "aplicável até"
        '
        'nUPInicio
        '
        Me.nUPInicio.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.nUPInicio.CurrentValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nUPInicio.CurrentValueChanged = False
        Me.nUPInicio.Location = New System.Drawing.Point(19, 17)
        Me.nUPInicio.Maximum = New Decimal(New Integer() {31, 0, 0, 0})
        Me.nUPInicio.Name = "nUPInicio"
        Me.nUPInicio.Size = New System.Drawing.Size(48, 20)
        Me.nUPInicio.TabIndex = 16
        Me.nUPInicio.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Left
        Me.nUPInicio.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'ckbFatAntecipada
        '
        Me.ckbFatAntecipada.AutoSize = True
        Me.ckbFatAntecipada.CustomTemplate = "TemporarioCheckBox"
        Me.ckbFatAntecipada.Location = New System.Drawing.Point(217, 19)
        Me.ckbFatAntecipada.Name = "ckbFatAntecipada"
        Me.ckbFatAntecipada.Size = New System.Drawing.Size(131, 17)
        Me.ckbFatAntecipada.TabIndex = 17
        Me.ckbFatAntecipada.Text = "Faturação antecipada"
        '
        'nupate
        '
        Me.nupate.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.nupate.CurrentValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nupate.CurrentValueChanged = False
        Me.nupate.Location = New System.Drawing.Point(155, 17)
        Me.nupate.Maximum = New Decimal(New Integer() {31, 0, 0, 0})
        Me.nupate.Name = "nupate"
        Me.nupate.Size = New System.Drawing.Size(48, 20)
        Me.nupate.TabIndex = 16
        Me.nupate.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Left
        Me.nupate.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'junho
        '
        Me.junho.AutoSize = True
        Me.junho.CustomTemplate = "TemporarioCheckBox"
        Me.junho.Location = New System.Drawing.Point(108, 95)
        Me.junho.Name = "junho"
        Me.junho.Size = New System.Drawing.Size(55, 17)
        Me.junho.TabIndex = 0
        Me.junho.Text = "Junho"
        '
        'julho
        '
        Me.julho.AutoSize = True
        Me.julho.CustomTemplate = "TemporarioCheckBox"
        Me.julho.Location = New System.Drawing.Point(187, 95)
        Me.julho.Name = "julho"
        Me.julho.Size = New System.Drawing.Size(51, 17)
        Me.julho.TabIndex = 0
        Me.julho.Text = "Julho"
        '
        'agosto
        '
        Me.agosto.AutoSize = True
        Me.agosto.CustomTemplate = "TemporarioCheckBox"
        Me.agosto.Location = New System.Drawing.Point(276, 95)
        Me.agosto.Name = "agosto"
        Me.agosto.Size = New System.Drawing.Size(60, 17)
        Me.agosto.TabIndex = 0
        Me.agosto.Text = "Agosto"
        '
        'janeiro
        '
        Me.janeiro.AutoSize = True
        Me.janeiro.CustomTemplate = "TemporarioCheckBox"
        Me.janeiro.Location = New System.Drawing.Point(19, 70)
        Me.janeiro.Name = "janeiro"
        Me.janeiro.Size = New System.Drawing.Size(61, 17)
        Me.janeiro.TabIndex = 0
        Me.janeiro.Text = "Janeiro"
        '
        'fevereiro
        '
        Me.fevereiro.AutoSize = True
        Me.fevereiro.CustomTemplate = "TemporarioCheckBox"
        Me.fevereiro.Location = New System.Drawing.Point(108, 70)
        Me.fevereiro.Name = "fevereiro"
        Me.fevereiro.Size = New System.Drawing.Size(72, 17)
        Me.fevereiro.TabIndex = 0
        Me.fevereiro.Text = "Fevereiro"
        '
        'marco
        '
        Me.marco.AutoSize = True
        Me.marco.CustomTemplate = "TemporarioCheckBox"
        Me.marco.Location = New System.Drawing.Point(187, 70)
        Me.marco.Name = "marco"
        Me.marco.Size = New System.Drawing.Size(55, 17)
        Me.marco.TabIndex = 0
        Me.marco.Text = "Março"
        '
        'abril
        '
        Me.abril.AutoSize = True
        Me.abril.CustomTemplate = "TemporarioCheckBox"
        Me.abril.Location = New System.Drawing.Point(276, 70)
        Me.abril.Name = "abril"
        Me.abril.Size = New System.Drawing.Size(47, 17)
        Me.abril.TabIndex = 0
        Me.abril.Text = "Abril"
        '
        'dezembro
        '
        Me.dezembro.AutoSize = True
        Me.dezembro.CustomTemplate = "TemporarioCheckBox"
        Me.dezembro.Location = New System.Drawing.Point(276, 45)
        Me.dezembro.Name = "dezembro"
        Me.dezembro.Size = New System.Drawing.Size(74, 17)
        Me.dezembro.TabIndex = 0
        Me.dezembro.Text = "Dezembro"
        '
        'novembro
        '
        Me.novembro.AutoSize = True
        Me.novembro.CustomTemplate = "TemporarioCheckBox"
        Me.novembro.Location = New System.Drawing.Point(187, 45)
        Me.novembro.Name = "novembro"
        Me.novembro.Size = New System.Drawing.Size(75, 17)
        Me.novembro.TabIndex = 0
        Me.novembro.Text = "Novembro"
        '
        'outubro
        '
        Me.outubro.AutoSize = True
        Me.outubro.CustomTemplate = "TemporarioCheckBox"
        Me.outubro.Location = New System.Drawing.Point(108, 45)
        Me.outubro.Name = "outubro"
        Me.outubro.Size = New System.Drawing.Size(66, 17)
        Me.outubro.TabIndex = 0
        Me.outubro.Text = "Outubro"
        '
        'setembro
        '
        Me.setembro.AutoSize = True
        Me.setembro.CustomTemplate = "TemporarioCheckBox"
        Me.setembro.Location = New System.Drawing.Point(19, 45)
        Me.setembro.Name = "setembro"
        Me.setembro.Size = New System.Drawing.Size(72, 17)
        Me.setembro.TabIndex = 0
        Me.setembro.Text = "Setembro"
        '
        'chkEmitirNC
        '
        Me.chkEmitirNC.CustomTemplate = "TemporarioCheckBox"
        Me.chkEmitirNC.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEmitirNC.ForeColor = System.Drawing.Color.Blue
        Me.chkEmitirNC.Location = New System.Drawing.Point(111, 391)
        Me.chkEmitirNC.Name = "chkEmitirNC"
        Me.chkEmitirNC.Size = New System.Drawing.Size(186, 21)
        Me.chkEmitirNC.TabIndex = 9
        Me.chkEmitirNC.Text = "Emitir Nota de crédito"
        '
        'Label7
        '
        Me.Label7.CustomTemplate = "TemporarioLegendas"
        Me.Label7.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(148, 10)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(45, 20)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Valor"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PnlNC
        '
        Me.PnlNC.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.PnlNC.Controls.Add(Me.txtDescontoNC)
        Me.PnlNC.Controls.Add(Me.Label11)
        Me.PnlNC.Controls.Add(Me.txtDataPrevNC)
        Me.PnlNC.Controls.Add(Me.Label10)
        Me.PnlNC.Controls.Add(Me.Label7)
        Me.PnlNC.Controls.Add(Me.txtValorNC)
        Me.PnlNC.Location = New System.Drawing.Point(9, 418)
        Me.PnlNC.Name = "PnlNC"
        Me.PnlNC.Size = New System.Drawing.Size(459, 38)
        Me.PnlNC.TabIndex = 15
        Me.PnlNC.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.CustomTemplate = "TemporarioLegendas"
        Me.Label11.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(5, 10)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(55, 16)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Desconto %"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.CustomTemplate = "TemporarioLegendas"
        Me.Label5.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(35, 175)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(71, 16)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Aplicável até"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.CustomTemplate = "TemporarioLegendas"
        Me.Label12.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(12, 149)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(99, 16)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Data da faturação"
        '
        'dtpDataFaturacao
        '
        Me.dtpDataFaturacao.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.Default
        Me.dtpDataFaturacao.CustomFormat = ""
        Me.dtpDataFaturacao.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Short
        Me.dtpDataFaturacao.Location = New System.Drawing.Point(111, 147)
        Me.dtpDataFaturacao.Name = "dtpDataFaturacao"
        Me.dtpDataFaturacao.Size = New System.Drawing.Size(131, 21)
        Me.dtpDataFaturacao.TabIndex = 1
        '
        'dtpDataAplicavelAte
        '
        Me.dtpDataAplicavelAte.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.Default
        Me.dtpDataAplicavelAte.CustomFormat = ""
        Me.dtpDataAplicavelAte.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Short
        Me.dtpDataAplicavelAte.Location = New System.Drawing.Point(111, 173)
        Me.dtpDataAplicavelAte.Name = "dtpDataAplicavelAte"
        Me.dtpDataAplicavelAte.Size = New System.Drawing.Size(131, 21)
        Me.dtpDataAplicavelAte.TabIndex = 1
        '
        'cbxCriarPorMeses
        '
        Me.cbxCriarPorMeses.AutoSize = True
        Me.cbxCriarPorMeses.CustomTemplate = "TemporarioCheckBox"
        Me.cbxCriarPorMeses.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.cbxCriarPorMeses.ForeColor = System.Drawing.Color.Blue
        Me.cbxCriarPorMeses.Location = New System.Drawing.Point(5, 203)
        Me.cbxCriarPorMeses.Name = "cbxCriarPorMeses"
        Me.cbxCriarPorMeses.Size = New System.Drawing.Size(106, 20)
        Me.cbxCriarPorMeses.TabIndex = 16
        Me.cbxCriarPorMeses.Text = "Criar por meses"
        '
        'selecaoProduto
        '
        Me.selecaoProduto.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.selecaoProduto.Location = New System.Drawing.Point(5, 4)
        Me.selecaoProduto.Name = "selecaoProduto"
        Me.selecaoProduto.Size = New System.Drawing.Size(466, 63)
        Me.selecaoProduto.TabIndex = 17
        '
        'JCriaLinhaAgenda
        '
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.selecaoProduto)
        Me.Controls.Add(Me.cbxCriarPorMeses)
        Me.Controls.Add(Me.dtpDataAplicavelAte)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.dtpDataFaturacao)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.PnlNC)
        Me.Controls.Add(Me.chkEmitirNC)
        Me.Controls.Add(Me.gbPorMes)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TxtValorSemDesconto)
        Me.Controls.Add(Me.GrpBoxDesconto)
        Me.Controls.Add(Me.TxtValor)
        Me.Controls.Add(Me.TxtDescricao)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.BtGravar)
        Me.Controls.Add(Me.Label1)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(480, 488)
        Me.Text = "CRIAR LINHAS DE AGENDA"
        Me.GrpBoxDesconto.ResumeLayout(False)
        Me.gbPorMes.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.nUPInicio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nupate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlNC.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Private WithEvents BtGravar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents TxtDescricao As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents TxtValor As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label8 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents TxtDescontoPercent As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents RdDescPercent As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents RdDescValor As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents TxtDesconto As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label9 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents GrpBoxDesconto As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents TxtValorSemDesconto As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label6 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents gbPorMes As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents ckbTodos As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents maio As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents junho As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents julho As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents agosto As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents janeiro As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents fevereiro As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents marco As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents abril As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents dezembro As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents novembro As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents outubro As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents setembro As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents nUPInicio As Gizmox.WebGUI.Forms.NumericUpDown
    Friend WithEvents nupate As Gizmox.WebGUI.Forms.NumericUpDown
    Friend WithEvents ckbFatAntecipada As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents GroupBox3 As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents chkEmitirNC As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents Label7 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtValorNC As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents PnlNC As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents txtDataPrevNC As Gizmox.WebGUI.Forms.MaskedTextBox
    Friend WithEvents Label10 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtDescontoNC As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label11 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label5 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents dtpDataAplicavelAte As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents dtpDataFaturacao As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents Label12 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cbxCriarPorMeses As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents selecaoProduto As SelecaoProduto
End Class
