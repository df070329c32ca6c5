<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AnaliseVendasLiquidacao
    Inherits MilaLia.Core.Web.UserControlBase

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
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtProcesso = New Gizmox.WebGUI.Forms.Button()
        Me.CmbAno = New Gizmox.WebGUI.Forms.ComboBox()
        Me.CmbTurma = New Gizmox.WebGUI.Forms.ComboBox()
        Me.cmbSeries = New Gizmox.WebGUI.Forms.ComboBox()
        Me.BtAtualizarPesquisa = New Gizmox.WebGUI.Forms.Button()
        Me.btProcProduto = New Gizmox.WebGUI.Forms.Button()
        Me.btVerAnulados = New Gizmox.WebGUI.Forms.Button()
        Me.BtVerNC = New Gizmox.WebGUI.Forms.Button()
        Me.btVerLiquidado = New Gizmox.WebGUI.Forms.Button()
        Me.btVerALiquidar = New Gizmox.WebGUI.Forms.Button()
        Me.cmbCAE = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.Label7 = New Gizmox.WebGUI.Forms.Label()
        Me.DpDataInicio = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.DpDataFim = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.TxtProcesso = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label8 = New Gizmox.WebGUI.Forms.Label()
        Me.TxtTotalLiquidado = New Gizmox.WebGUI.Forms.TextBox()
        Me.TxtTotalALiquidar = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtTotalNC = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label10 = New Gizmox.WebGUI.Forms.Label()
        Me.txtTotalAnulado = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label6 = New Gizmox.WebGUI.Forms.Label()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.GroupBox1 = New Gizmox.WebGUI.Forms.GroupBox()
        Me.chkProcDataLiq = New Gizmox.WebGUI.Forms.CheckBox()
        Me.Label9 = New Gizmox.WebGUI.Forms.Label()
        Me.Label5 = New Gizmox.WebGUI.Forms.Label()
        Me.Label13 = New Gizmox.WebGUI.Forms.Label()
        Me.Label12 = New Gizmox.WebGUI.Forms.Label()
        Me.GrelhaAnaliseVendasLiquidacao1 = New Faturacao.Web.GrelhaAnaliseVendasLiquidacao()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.btProcPlanos = New Gizmox.WebGUI.Forms.Button()
        Me.Label11 = New Gizmox.WebGUI.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtProcesso
        '
        Me.BtProcesso.BackColor = System.Drawing.Color.White
        Me.BtProcesso.CustomTemplate = "BtSoTexto"
        Me.BtProcesso.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtProcesso.ForeColor = System.Drawing.Color.Blue
        Me.BtProcesso.Location = New System.Drawing.Point(177, 51)
        Me.BtProcesso.Name = "BtProcesso"
        Me.BtProcesso.Size = New System.Drawing.Size(26, 20)
        Me.BtProcesso.TabIndex = 6
        Me.BtProcesso.Text = "..."
        Me.ToolTip1.SetToolTip(Me.BtProcesso, "Procurar processo")
        '
        'CmbAno
        '
        Me.CmbAno.CustomTemplate = "TemporarioComboBox"
        Me.CmbAno.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbAno.FormattingEnabled = True
        Me.CmbAno.Location = New System.Drawing.Point(279, 52)
        Me.CmbAno.Name = "CmbAno"
        Me.CmbAno.Size = New System.Drawing.Size(88, 21)
        Me.CmbAno.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.CmbAno, "Anos")
        '
        'CmbTurma
        '
        Me.CmbTurma.CustomTemplate = "TemporarioComboBox"
        Me.CmbTurma.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbTurma.FormattingEnabled = True
        Me.CmbTurma.Location = New System.Drawing.Point(279, 83)
        Me.CmbTurma.Name = "CmbTurma"
        Me.CmbTurma.Size = New System.Drawing.Size(88, 21)
        Me.CmbTurma.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.CmbTurma, "Turmas")
        '
        'cmbSeries
        '
        Me.cmbSeries.CustomTemplate = "TemporarioComboBox"
        Me.cmbSeries.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbSeries.DropDownWidth = 150
        Me.cmbSeries.FormattingEnabled = True
        Me.cmbSeries.Location = New System.Drawing.Point(519, 51)
        Me.cmbSeries.Name = "cmbSeries"
        Me.cmbSeries.Size = New System.Drawing.Size(80, 21)
        Me.cmbSeries.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.cmbSeries, "Séries")
        '
        'BtAtualizarPesquisa
        '
        Me.BtAtualizarPesquisa.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtAtualizarPesquisa.BackColor = System.Drawing.Color.White
        Me.BtAtualizarPesquisa.CustomTemplate = "BtSoTexto"
        Me.BtAtualizarPesquisa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtAtualizarPesquisa.ForeColor = System.Drawing.Color.Blue
        Me.BtAtualizarPesquisa.Location = New System.Drawing.Point(807, 80)
        Me.BtAtualizarPesquisa.Name = "BtAtualizarPesquisa"
        Me.BtAtualizarPesquisa.Size = New System.Drawing.Size(105, 25)
        Me.BtAtualizarPesquisa.TabIndex = 6
        Me.BtAtualizarPesquisa.Text = "Filtrar"
        Me.BtAtualizarPesquisa.TextImageRelation = Gizmox.WebGUI.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.BtAtualizarPesquisa, "Atualizar lista com os filtros de pesquisa")
        '
        'btProcProduto
        '
        Me.btProcProduto.BackColor = System.Drawing.Color.White
        Me.btProcProduto.CustomTemplate = "BtSoTexto"
        Me.btProcProduto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btProcProduto.ForeColor = System.Drawing.Color.Blue
        Me.btProcProduto.Location = New System.Drawing.Point(687, 24)
        Me.btProcProduto.Name = "btProcProduto"
        Me.btProcProduto.Size = New System.Drawing.Size(26, 20)
        Me.btProcProduto.TabIndex = 6
        Me.btProcProduto.Text = "..."
        Me.ToolTip1.SetToolTip(Me.btProcProduto, "Escolher produtos")
        '
        'btVerAnulados
        '
        Me.btVerAnulados.BackColor = System.Drawing.Color.White
        Me.btVerAnulados.CustomTemplate = "Pesquisar"
        Me.btVerAnulados.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btVerAnulados.ForeColor = System.Drawing.Color.Blue
        Me.btVerAnulados.Location = New System.Drawing.Point(185, 134)
        Me.btVerAnulados.Name = "btVerAnulados"
        Me.btVerAnulados.Size = New System.Drawing.Size(25, 25)
        Me.btVerAnulados.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.btVerAnulados, "Mostar apenas anulados")
        '
        'BtVerNC
        '
        Me.BtVerNC.BackColor = System.Drawing.Color.White
        Me.BtVerNC.CustomTemplate = "Pesquisar"
        Me.BtVerNC.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtVerNC.ForeColor = System.Drawing.Color.Blue
        Me.BtVerNC.Location = New System.Drawing.Point(380, 134)
        Me.BtVerNC.Name = "BtVerNC"
        Me.BtVerNC.Size = New System.Drawing.Size(25, 25)
        Me.BtVerNC.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.BtVerNC, "Mostar apenas NC")
        '
        'btVerLiquidado
        '
        Me.btVerLiquidado.BackColor = System.Drawing.Color.White
        Me.btVerLiquidado.CustomTemplate = "Pesquisar"
        Me.btVerLiquidado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btVerLiquidado.ForeColor = System.Drawing.Color.Blue
        Me.btVerLiquidado.Location = New System.Drawing.Point(612, 134)
        Me.btVerLiquidado.Name = "btVerLiquidado"
        Me.btVerLiquidado.Size = New System.Drawing.Size(25, 25)
        Me.btVerLiquidado.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.btVerLiquidado, "Mostar apenas documentos com liquidação")
        '
        'btVerALiquidar
        '
        Me.btVerALiquidar.BackColor = System.Drawing.Color.White
        Me.btVerALiquidar.CustomTemplate = "Pesquisar"
        Me.btVerALiquidar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btVerALiquidar.ForeColor = System.Drawing.Color.Blue
        Me.btVerALiquidar.Location = New System.Drawing.Point(827, 134)
        Me.btVerALiquidar.Name = "btVerALiquidar"
        Me.btVerALiquidar.Size = New System.Drawing.Size(25, 25)
        Me.btVerALiquidar.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.btVerALiquidar, "Mostar apenas documentos a liquidar")
        '
        'cmbCAE
        '
        Me.cmbCAE.CustomTemplate = "TemporarioComboBox"
        Me.cmbCAE.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbCAE.DropDownWidth = 150
        Me.cmbCAE.FormattingEnabled = True
        Me.cmbCAE.Location = New System.Drawing.Point(517, 80)
        Me.cmbCAE.Name = "cmbCAE"
        Me.cmbCAE.Size = New System.Drawing.Size(82, 21)
        Me.cmbCAE.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.cmbCAE, "Séries")
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(6, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 21)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Data início"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(212, 23)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 21)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Data fim"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.CustomTemplate = "TemporarioLegendas"
        Me.Label7.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(599, 23)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(78, 21)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Produto(s)"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DpDataInicio
        '
        Me.DpDataInicio.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.Monday
        Me.DpDataInicio.CustomFormat = "dd-MM-yyyy"
        Me.DpDataInicio.CustomTemplate = "TemporarioDateTimePicker"
        Me.DpDataInicio.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.[Custom]
        Me.DpDataInicio.Location = New System.Drawing.Point(84, 23)
        Me.DpDataInicio.Name = "DpDataInicio"
        Me.DpDataInicio.Size = New System.Drawing.Size(88, 21)
        Me.DpDataInicio.TabIndex = 11
        '
        'DpDataFim
        '
        Me.DpDataFim.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.Monday
        Me.DpDataFim.CustomFormat = "dd-MM-yyyy"
        Me.DpDataFim.CustomTemplate = "TemporarioDateTimePicker"
        Me.DpDataFim.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.[Custom]
        Me.DpDataFim.Location = New System.Drawing.Point(279, 23)
        Me.DpDataFim.Name = "DpDataFim"
        Me.DpDataFim.Size = New System.Drawing.Size(88, 21)
        Me.DpDataFim.TabIndex = 12
        '
        'TxtProcesso
        '
        Me.TxtProcesso.AllowDrag = False
        Me.TxtProcesso.CustomTemplate = "TemporarioTextBox"
        Me.TxtProcesso.Location = New System.Drawing.Point(84, 51)
        Me.TxtProcesso.Name = "TxtProcesso"
        Me.TxtProcesso.Size = New System.Drawing.Size(88, 20)
        Me.TxtProcesso.TabIndex = 9
        '
        'Label8
        '
        Me.Label8.CustomTemplate = "TemporarioLegendas"
        Me.Label8.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(6, 50)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(75, 21)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Nº Processo"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtTotalLiquidado
        '
        Me.TxtTotalLiquidado.AllowDrag = False
        Me.TxtTotalLiquidado.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.TxtTotalLiquidado.Location = New System.Drawing.Point(529, 136)
        Me.TxtTotalLiquidado.Name = "TxtTotalLiquidado"
        Me.TxtTotalLiquidado.ReadOnly = True
        Me.TxtTotalLiquidado.Size = New System.Drawing.Size(80, 20)
        Me.TxtTotalLiquidado.TabIndex = 9
        Me.TxtTotalLiquidado.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Right
        '
        'TxtTotalALiquidar
        '
        Me.TxtTotalALiquidar.AllowDrag = False
        Me.TxtTotalALiquidar.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.TxtTotalALiquidar.Location = New System.Drawing.Point(743, 136)
        Me.TxtTotalALiquidar.Name = "TxtTotalALiquidar"
        Me.TxtTotalALiquidar.ReadOnly = True
        Me.TxtTotalALiquidar.Size = New System.Drawing.Size(80, 20)
        Me.TxtTotalALiquidar.TabIndex = 9
        Me.TxtTotalALiquidar.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Right
        '
        'txtTotalNC
        '
        Me.txtTotalNC.AllowDrag = False
        Me.txtTotalNC.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtTotalNC.Location = New System.Drawing.Point(289, 136)
        Me.txtTotalNC.Name = "txtTotalNC"
        Me.txtTotalNC.ReadOnly = True
        Me.txtTotalNC.Size = New System.Drawing.Size(88, 20)
        Me.txtTotalNC.TabIndex = 9
        Me.txtTotalNC.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.CustomTemplate = "TemporarioLegendas LegendasCorPreto"
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(215, 136)
        Me.Label10.Name = "Label10"
        Me.Label10.Padding = New Gizmox.WebGUI.Forms.Padding(0, 0, 5, 0)
        Me.Label10.Size = New System.Drawing.Size(71, 20)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "Total NC"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTotalAnulado
        '
        Me.txtTotalAnulado.AllowDrag = False
        Me.txtTotalAnulado.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtTotalAnulado.Location = New System.Drawing.Point(113, 136)
        Me.txtTotalAnulado.Name = "txtTotalAnulado"
        Me.txtTotalAnulado.ReadOnly = True
        Me.txtTotalAnulado.Size = New System.Drawing.Size(69, 20)
        Me.txtTotalAnulado.TabIndex = 9
        Me.txtTotalAnulado.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.CustomTemplate = "TemporarioLegendas LegendasCorPreto"
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(19, 136)
        Me.Label6.Name = "Label6"
        Me.Label6.Padding = New Gizmox.WebGUI.Forms.Padding(0, 0, 5, 0)
        Me.Label6.Size = New System.Drawing.Size(91, 20)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Total Anulado"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.CustomTemplate = "TemporarioLegendas LegendasCorPreto"
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(639, 138)
        Me.Label4.Name = "Label4"
        Me.Label4.Padding = New Gizmox.WebGUI.Forms.Padding(0, 0, 5, 0)
        Me.Label4.Size = New System.Drawing.Size(101, 17)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Total a Liquidar"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.CustomTemplate = "TemporarioLegendas LegendasCorPreto"
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(419, 136)
        Me.Label3.Name = "Label3"
        Me.Label3.Padding = New Gizmox.WebGUI.Forms.Padding(0, 0, 5, 0)
        Me.Label3.Size = New System.Drawing.Size(100, 20)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Total Liquidado"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.btProcPlanos)
        Me.GroupBox1.Controls.Add(Me.chkProcDataLiq)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.cmbCAE)
        Me.GroupBox1.Controls.Add(Me.btProcProduto)
        Me.GroupBox1.Controls.Add(Me.BtAtualizarPesquisa)
        Me.GroupBox1.Controls.Add(Me.cmbSeries)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.DpDataInicio)
        Me.GroupBox1.Controls.Add(Me.DpDataFim)
        Me.GroupBox1.Controls.Add(Me.CmbTurma)
        Me.GroupBox1.Controls.Add(Me.CmbAno)
        Me.GroupBox1.Controls.Add(Me.BtProcesso)
        Me.GroupBox1.Controls.Add(Me.TxtProcesso)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.CustomTemplate = "TemporarioTitulo"
        Me.GroupBox1.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Standard
        Me.GroupBox1.Location = New System.Drawing.Point(10, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(919, 113)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Pesquisa Vendas/Liquidação"
        '
        'chkProcDataLiq
        '
        Me.chkProcDataLiq.CustomTemplate = "TemporarioCheckBox"
        Me.chkProcDataLiq.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkProcDataLiq.ForeColor = System.Drawing.Color.Blue
        Me.chkProcDataLiq.Location = New System.Drawing.Point(381, 25)
        Me.chkProcDataLiq.Name = "chkProcDataLiq"
        Me.chkProcDataLiq.Size = New System.Drawing.Size(195, 17)
        Me.chkProcDataLiq.TabIndex = 9
        Me.chkProcDataLiq.Text = "Procurar por data Liquidação"
        '
        'Label9
        '
        Me.Label9.CustomTemplate = "TemporarioLegendas"
        Me.Label9.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(454, 80)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(48, 21)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "CAE"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.CustomTemplate = "TemporarioLegendas"
        Me.Label5.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(457, 50)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(45, 21)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Série"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.CustomTemplate = "TemporarioLegendas"
        Me.Label13.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(215, 84)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(55, 21)
        Me.Label13.TabIndex = 8
        Me.Label13.Text = "Turma"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Me.Label12.CustomTemplate = "TemporarioLegendas"
        Me.Label12.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(215, 52)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(55, 21)
        Me.Label12.TabIndex = 8
        Me.Label12.Text = "Ano"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GrelhaAnaliseVendasLiquidacao1
        '
        Me.GrelhaAnaliseVendasLiquidacao1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnableAllowFocusChange
        Me.GrelhaAnaliseVendasLiquidacao1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.GrelhaAnaliseVendasLiquidacao1.DockPadding.All = 5
        Me.GrelhaAnaliseVendasLiquidacao1.Location = New System.Drawing.Point(5, 182)
        Me.GrelhaAnaliseVendasLiquidacao1.Name = "GrelhaAnaliseVendasLiquidacao1"
        Me.GrelhaAnaliseVendasLiquidacao1.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.GrelhaAnaliseVendasLiquidacao1.Size = New System.Drawing.Size(940, 232)
        Me.GrelhaAnaliseVendasLiquidacao1.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btVerALiquidar)
        Me.Panel1.Controls.Add(Me.btVerLiquidado)
        Me.Panel1.Controls.Add(Me.BtVerNC)
        Me.Panel1.Controls.Add(Me.btVerAnulados)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.txtTotalNC)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.TxtTotalALiquidar)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.txtTotalAnulado)
        Me.Panel1.Controls.Add(Me.TxtTotalLiquidado)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(5, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(940, 177)
        Me.Panel1.TabIndex = 12
        '
        'btProcPlanos
        '
        Me.btProcPlanos.BackColor = System.Drawing.Color.White
        Me.btProcPlanos.CustomTemplate = "BtSoTexto"
        Me.btProcPlanos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btProcPlanos.ForeColor = System.Drawing.Color.Blue
        Me.btProcPlanos.Location = New System.Drawing.Point(886, 25)
        Me.btProcPlanos.Name = "btProcPlanos"
        Me.btProcPlanos.Size = New System.Drawing.Size(26, 20)
        Me.btProcPlanos.TabIndex = 6
        Me.btProcPlanos.Text = "..."
        Me.ToolTip1.SetToolTip(Me.btProcPlanos, "Escolher planos")
        '
        'Label11
        '
        Me.Label11.CustomTemplate = "TemporarioLegendas"
        Me.Label11.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(798, 24)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(78, 21)
        Me.Label11.TabIndex = 8
        Me.Label11.Text = "Plano(s)"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AnaliseVendasLiquidacao
        '
        Me.Controls.Add(Me.GrelhaAnaliseVendasLiquidacao1)
        Me.Controls.Add(Me.Panel1)
        Me.DockPadding.All = 5
        Me.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.Size = New System.Drawing.Size(950, 419)
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label7 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents CmbAno As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents CmbTurma As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents DpDataInicio As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents DpDataFim As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents TxtProcesso As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label8 As Gizmox.WebGUI.Forms.Label
    Private WithEvents BtProcesso As Gizmox.WebGUI.Forms.Button
    Friend WithEvents TxtTotalLiquidado As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents TxtTotalALiquidar As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents GroupBox1 As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents Label13 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label12 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cmbSeries As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label5 As Gizmox.WebGUI.Forms.Label
    Private WithEvents BtAtualizarPesquisa As Gizmox.WebGUI.Forms.Button
    Private WithEvents btProcProduto As Gizmox.WebGUI.Forms.Button
    Friend WithEvents txtTotalNC As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label10 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtTotalAnulado As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label6 As Gizmox.WebGUI.Forms.Label
    Private WithEvents btVerAnulados As Gizmox.WebGUI.Forms.Button
    Private WithEvents btVerLiquidado As Gizmox.WebGUI.Forms.Button
    Private WithEvents btVerALiquidar As Gizmox.WebGUI.Forms.Button
    Private WithEvents BtVerNC As Gizmox.WebGUI.Forms.Button
    Friend WithEvents GrelhaAnaliseVendasLiquidacao1 As Faturacao.Web.GrelhaAnaliseVendasLiquidacao
    Friend WithEvents Label9 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cmbCAE As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents chkProcDataLiq As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label11 As Gizmox.WebGUI.Forms.Label
    Private WithEvents btProcPlanos As Gizmox.WebGUI.Forms.Button

End Class
