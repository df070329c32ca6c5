<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ListaResponsaveis
    Inherits MilaLia.Core.Web.UserControlBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
    Dim DataGridViewTextBoxColumn2 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle5 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle6 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle7 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle8 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle9 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle10 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle11 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle12 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle13 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle14 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle15 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle16 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
    Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
    Me.btAdicionar = New Gizmox.WebGUI.Forms.Button()
    Me.BtGravar = New Gizmox.WebGUI.Forms.Button()
    Me.BtAvisos = New Gizmox.WebGUI.Forms.Button()
    Me.BtEditarMandatoAluno = New Gizmox.WebGUI.Forms.Button()
    Me.btProcurarPlano = New Gizmox.WebGUI.Forms.Button()
    Me.txtProcurarPlano = New Gizmox.WebGUI.Forms.TextBox()
    Me.btRetirarRespAgenda = New Gizmox.WebGUI.Forms.Button()
    Me.btGravarPeriodicidade = New Gizmox.WebGUI.Forms.Button()
    Me.btGravarDesconto = New Gizmox.WebGUI.Forms.Button()
    Me.Label2 = New Gizmox.WebGUI.Forms.Label()
    Me.CmbAnoLetivo = New Gizmox.WebGUI.Forms.ComboBox()
    Me.TxtNumProc = New Gizmox.WebGUI.Forms.TextBox()
    Me.Label1 = New Gizmox.WebGUI.Forms.Label()
    Me.DGResponsaveis = New Gizmox.WebGUI.Forms.DataGridView()
    Me.dgtNome = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
    Me.dgtPendente = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
    Me.dgtContribuinte = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
    Me.dgChkCliente = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
    Me.dgtPerc = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
    Me.dgtEmail = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
    Me.dgChkDD = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
    Me.dgImgEditar = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
    Me.dgImgRemover = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
    Me.Label3 = New Gizmox.WebGUI.Forms.Label()
    Me.cbxMostraTodosOsPlanosDisponiveis = New Gizmox.WebGUI.Forms.CheckBox()
    Me.dgplanos = New Gizmox.WebGUI.Forms.DataGridView()
    Me.DataGridViewCheckBoxColumn1 = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
    Me.DataGridViewTextBoxColumn1 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
    Me.Label10 = New Gizmox.WebGUI.Forms.Label()
    Me.Label11 = New Gizmox.WebGUI.Forms.Label()
    Me.Label4 = New Gizmox.WebGUI.Forms.Label()
    Me.pnlPeriodicidade = New Gizmox.WebGUI.Forms.Panel()
    Me.cmbPeriodicidade = New Gizmox.WebGUI.Forms.ComboBox()
    Me.lblPeriodicidade = New Gizmox.WebGUI.Forms.Label()
    Me.cmbDesconto = New Gizmox.WebGUI.Forms.ComboBox()
    Me.Label5 = New Gizmox.WebGUI.Forms.Label()
    Me.pnlDesconto = New Gizmox.WebGUI.Forms.Panel()
    Me.Label6 = New Gizmox.WebGUI.Forms.Label()
    Me.txtCodCliente = New Gizmox.WebGUI.Forms.TextBox()
    DataGridViewTextBoxColumn2 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
    CType(Me.DGResponsaveis, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.dgplanos, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnlPeriodicidade.SuspendLayout()
    Me.pnlDesconto.SuspendLayout()
    Me.SuspendLayout()
    DataGridViewTextBoxColumn2.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
    DataGridViewCellStyle1.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
    DataGridViewCellStyle1.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
    DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle1
    DataGridViewTextBoxColumn2.HeaderText = "Parentesco"
    DataGridViewTextBoxColumn2.Name = "dgtParentesco"
    DataGridViewTextBoxColumn2.ReadOnly = True
    DataGridViewTextBoxColumn2.Width = 90
    '
    'btAdicionar
    '
    Me.btAdicionar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
    Me.btAdicionar.BackColor = System.Drawing.Color.White
    Me.btAdicionar.CustomTemplate = "BtAdicionar_Style"
    Me.btAdicionar.Enabled = False
    Me.btAdicionar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btAdicionar.ForeColor = System.Drawing.Color.Blue
    Me.btAdicionar.Location = New System.Drawing.Point(736, 49)
    Me.btAdicionar.Name = "btAdicionar"
    Me.btAdicionar.Size = New System.Drawing.Size(25, 25)
    Me.btAdicionar.TabIndex = 6
    Me.btAdicionar.Text = "+"
    Me.ToolTip1.SetToolTip(Me.btAdicionar, "Nova linha")
    '
    'BtGravar
    '
    Me.BtGravar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
    Me.BtGravar.BackColor = System.Drawing.Color.White
    Me.BtGravar.CustomTemplate = "BtSoTexto"
    Me.BtGravar.Enabled = False
    Me.BtGravar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.BtGravar.ForeColor = System.Drawing.Color.Blue
    Me.BtGravar.Location = New System.Drawing.Point(629, 289)
    Me.BtGravar.Name = "BtGravar"
    Me.BtGravar.Size = New System.Drawing.Size(132, 25)
    Me.BtGravar.TabIndex = 4
    Me.BtGravar.Text = "Regenerar agenda"
    Me.ToolTip1.SetToolTip(Me.BtGravar, "Regenerar agenda")
    '
    'BtAvisos
    '
    Me.BtAvisos.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
    Me.BtAvisos.BackColor = System.Drawing.Color.White
    Me.BtAvisos.CustomTemplate = "BtSoTexto"
    Me.BtAvisos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.BtAvisos.ForeColor = System.Drawing.Color.Blue
    Me.BtAvisos.Location = New System.Drawing.Point(546, 289)
    Me.BtAvisos.Name = "BtAvisos"
    Me.BtAvisos.Size = New System.Drawing.Size(83, 25)
    Me.BtAvisos.TabIndex = 6
    Me.BtAvisos.Text = "Pré-Validar"
    Me.ToolTip1.SetToolTip(Me.BtAvisos, "Validar a aplicação de planos")
    '
    'BtEditarMandatoAluno
    '
    Me.BtEditarMandatoAluno.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
    Me.BtEditarMandatoAluno.BackColor = System.Drawing.Color.White
    Me.BtEditarMandatoAluno.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.BtEditarMandatoAluno.ForeColor = System.Drawing.Color.Blue
    Me.BtEditarMandatoAluno.Location = New System.Drawing.Point(532, 8)
    Me.BtEditarMandatoAluno.Name = "BtEditarMandatoAluno"
    Me.BtEditarMandatoAluno.Size = New System.Drawing.Size(25, 25)
    Me.BtEditarMandatoAluno.TabIndex = 6
    Me.ToolTip1.SetToolTip(Me.BtEditarMandatoAluno, "Autorização de Débito")
    Me.BtEditarMandatoAluno.Visible = False
    '
    'btProcurarPlano
    '
    Me.btProcurarPlano.BackColor = System.Drawing.Color.White
    Me.btProcurarPlano.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btProcurarPlano.ForeColor = System.Drawing.Color.Blue
    Me.btProcurarPlano.Location = New System.Drawing.Point(325, 179)
    Me.btProcurarPlano.Name = "btProcurarPlano"
    Me.btProcurarPlano.Size = New System.Drawing.Size(26, 25)
    Me.btProcurarPlano.TabIndex = 12
    Me.ToolTip1.SetToolTip(Me.btProcurarPlano, "Iniciar pesquisa")
    '
    'txtProcurarPlano
    '
    Me.txtProcurarPlano.AllowDrag = False
    Me.txtProcurarPlano.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
    Me.txtProcurarPlano.CustomTemplate = "TemporarioTextBox"
    Me.txtProcurarPlano.Location = New System.Drawing.Point(115, 182)
    Me.txtProcurarPlano.Name = "txtProcurarPlano"
    Me.txtProcurarPlano.Size = New System.Drawing.Size(206, 20)
    Me.txtProcurarPlano.TabIndex = 1
    Me.ToolTip1.SetToolTip(Me.txtProcurarPlano, "Pesquise por nome do plano")
    '
    'btRetirarRespAgenda
    '
    Me.btRetirarRespAgenda.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
    Me.btRetirarRespAgenda.BackColor = System.Drawing.Color.White
    Me.btRetirarRespAgenda.CustomTemplate = "BtSoTexto"
    Me.btRetirarRespAgenda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btRetirarRespAgenda.ForeColor = System.Drawing.Color.Blue
    Me.btRetirarRespAgenda.Location = New System.Drawing.Point(576, 182)
    Me.btRetirarRespAgenda.Name = "btRetirarRespAgenda"
    Me.btRetirarRespAgenda.Size = New System.Drawing.Size(185, 25)
    Me.btRetirarRespAgenda.TabIndex = 6
    Me.btRetirarRespAgenda.Text = "Retirar Resp. da agenda"
    Me.ToolTip1.SetToolTip(Me.btRetirarRespAgenda, "Retira responsável da agenda")
    Me.btRetirarRespAgenda.Visible = False
    '
    'btGravarPeriodicidade
    '
    Me.btGravarPeriodicidade.BackColor = System.Drawing.Color.White
    Me.btGravarPeriodicidade.CustomTemplate = "BtGravar_Style"
    Me.btGravarPeriodicidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btGravarPeriodicidade.ForeColor = System.Drawing.Color.Blue
    Me.btGravarPeriodicidade.Location = New System.Drawing.Point(241, 8)
    Me.btGravarPeriodicidade.Name = "btGravarPeriodicidade"
    Me.btGravarPeriodicidade.Size = New System.Drawing.Size(26, 25)
    Me.btGravarPeriodicidade.TabIndex = 12
    Me.btGravarPeriodicidade.Text = "G"
    Me.ToolTip1.SetToolTip(Me.btGravarPeriodicidade, "Guardar periodicidade")
    '
    'btGravarDesconto
    '
    Me.btGravarDesconto.BackColor = System.Drawing.Color.White
    Me.btGravarDesconto.CustomTemplate = "BtGravar_Style"
    Me.btGravarDesconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btGravarDesconto.ForeColor = System.Drawing.Color.Blue
    Me.btGravarDesconto.Location = New System.Drawing.Point(185, 8)
    Me.btGravarDesconto.Name = "btGravarDesconto"
    Me.btGravarDesconto.Size = New System.Drawing.Size(26, 25)
    Me.btGravarDesconto.TabIndex = 12
    Me.btGravarDesconto.Text = "G"
    Me.ToolTip1.SetToolTip(Me.btGravarDesconto, "Guardar desconto")
    '
    'Label2
    '
    Me.Label2.CustomTemplate = "TemporarioLegendas LegendasLetrasMaiores"
    Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label2.ForeColor = System.Drawing.Color.Blue
    Me.Label2.Location = New System.Drawing.Point(10, 14)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(70, 13)
    Me.Label2.TabIndex = 0
    Me.Label2.Text = "Ano letivo"
    '
    'CmbAnoLetivo
    '
    Me.CmbAnoLetivo.AllowDrag = False
    Me.CmbAnoLetivo.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
    Me.CmbAnoLetivo.CustomTemplate = "TemporarioComboBox"
    Me.CmbAnoLetivo.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
    Me.CmbAnoLetivo.FormattingEnabled = True
    Me.CmbAnoLetivo.Location = New System.Drawing.Point(90, 11)
    Me.CmbAnoLetivo.Name = "CmbAnoLetivo"
    Me.CmbAnoLetivo.Size = New System.Drawing.Size(121, 21)
    Me.CmbAnoLetivo.TabIndex = 2
    '
    'TxtNumProc
    '
    Me.TxtNumProc.AllowDrag = False
    Me.TxtNumProc.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
    Me.TxtNumProc.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
    Me.TxtNumProc.CustomTemplate = "TemporarioTextBox"
    Me.TxtNumProc.Location = New System.Drawing.Point(654, 3)
    Me.TxtNumProc.Name = "TxtNumProc"
    Me.TxtNumProc.ReadOnly = True
    Me.TxtNumProc.Size = New System.Drawing.Size(107, 20)
    Me.TxtNumProc.TabIndex = 1
    '
    'Label1
    '
    Me.Label1.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
    Me.Label1.CustomTemplate = "TemporarioLegendas LegendasLetrasMaiores"
    Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.ForeColor = System.Drawing.Color.Blue
    Me.Label1.Location = New System.Drawing.Point(573, 6)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(77, 13)
    Me.Label1.TabIndex = 8
    Me.Label1.Text = "Nº Processo"
    '
    'DGResponsaveis
    '
    Me.DGResponsaveis.AllowDrag = False
    Me.DGResponsaveis.AllowUserToAddRows = False
    Me.DGResponsaveis.AllowUserToDeleteRows = False
    Me.DGResponsaveis.AllowUserToResizeColumns = False
    Me.DGResponsaveis.AllowUserToResizeRows = False
    DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    DataGridViewCellStyle2.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
    Me.DGResponsaveis.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
    Me.DGResponsaveis.Anchor = CType(((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
    Me.DGResponsaveis.AutoSizeColumnsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnsMode.AllCells
    Me.DGResponsaveis.BackgroundColor = System.Drawing.Color.White
    Me.DGResponsaveis.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
    Me.DGResponsaveis.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Fixed3D
    Me.DGResponsaveis.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
    DataGridViewCellStyle3.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
    DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
    DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Blue
    DataGridViewCellStyle3.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
    DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle3.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
    Me.DGResponsaveis.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
    Me.DGResponsaveis.ColumnHeadersHeight = 26
    Me.DGResponsaveis.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {DataGridViewTextBoxColumn2, Me.dgtNome, Me.dgtPendente, Me.dgtContribuinte, Me.dgChkCliente, Me.dgtPerc, Me.dgtEmail, Me.dgChkDD, Me.dgImgEditar, Me.dgImgRemover})
    Me.DGResponsaveis.CustomTemplate = "TemporarioNovoStyle"
    Me.DGResponsaveis.ItemsPerPage = 30
    Me.DGResponsaveis.Location = New System.Drawing.Point(8, 49)
    Me.DGResponsaveis.Name = "DGResponsaveis"
    DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
    DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.0!)
    DataGridViewCellStyle4.ForeColor = System.Drawing.Color.DimGray
    DataGridViewCellStyle4.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
    DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(181, Byte), Integer))
    DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle4.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
    Me.DGResponsaveis.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
    Me.DGResponsaveis.RowHeadersVisible = False
    Me.DGResponsaveis.RowHeadersWidth = 50
    DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle5.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
    Me.DGResponsaveis.RowsDefaultCellStyle = DataGridViewCellStyle5
    Me.DGResponsaveis.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
    Me.DGResponsaveis.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
    Me.DGResponsaveis.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
    Me.DGResponsaveis.Size = New System.Drawing.Size(753, 122)
    Me.DGResponsaveis.TabIndex = 0
    Me.DGResponsaveis.UseInternalPaging = False
    '
    'dgtNome
    '
    Me.dgtNome.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
    DataGridViewCellStyle6.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle6.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
    DataGridViewCellStyle6.Padding = New Gizmox.WebGUI.Forms.Padding(5, 0, 5, 0)
    Me.dgtNome.DefaultCellStyle = DataGridViewCellStyle6
    Me.dgtNome.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
    Me.dgtNome.HeaderText = "Nome"
    Me.dgtNome.MinimumWidth = 155
    Me.dgtNome.Name = "dgtNome"
    Me.dgtNome.ReadOnly = True
    Me.dgtNome.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
    '
    'dgtPendente
    '
    Me.dgtPendente.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
    DataGridViewCellStyle7.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
    DataGridViewCellStyle7.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
    Me.dgtPendente.DefaultCellStyle = DataGridViewCellStyle7
    Me.dgtPendente.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
    Me.dgtPendente.HeaderText = "Pend."
    Me.dgtPendente.Name = "dgtPendente"
    Me.dgtPendente.ReadOnly = True
    Me.dgtPendente.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
    Me.dgtPendente.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
    Me.dgtPendente.Width = 60
    '
    'dgtContribuinte
    '
    Me.dgtContribuinte.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
    DataGridViewCellStyle8.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
    DataGridViewCellStyle8.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
    Me.dgtContribuinte.DefaultCellStyle = DataGridViewCellStyle8
    Me.dgtContribuinte.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
    Me.dgtContribuinte.HeaderText = "Contribuinte"
    Me.dgtContribuinte.MinimumWidth = 100
    Me.dgtContribuinte.Name = "dgtContribuinte"
    Me.dgtContribuinte.ReadOnly = True
    Me.dgtContribuinte.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
    Me.dgtContribuinte.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
    '
    'dgChkCliente
    '
    Me.dgChkCliente.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
    DataGridViewCellStyle9.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
    DataGridViewCellStyle9.NullValue = False
    Me.dgChkCliente.DefaultCellStyle = DataGridViewCellStyle9
    Me.dgChkCliente.HeaderText = "Cliente"
    Me.dgChkCliente.MinimumWidth = 50
    Me.dgChkCliente.Name = "dgChkCliente"
    Me.dgChkCliente.ReadOnly = True
    Me.dgChkCliente.Width = 50
    '
    'dgtPerc
    '
    Me.dgtPerc.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
    DataGridViewCellStyle10.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
    DataGridViewCellStyle10.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
    Me.dgtPerc.DefaultCellStyle = DataGridViewCellStyle10
    Me.dgtPerc.HeaderText = "Perc %"
    Me.dgtPerc.MinimumWidth = 70
    Me.dgtPerc.Name = "dgtPerc"
    Me.dgtPerc.ReadOnly = True
    Me.dgtPerc.Width = 70
    '
    'dgtEmail
    '
    Me.dgtEmail.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
    Me.dgtEmail.DefaultCellStyle = DataGridViewCellStyle11
    Me.dgtEmail.HeaderText = "Email"
    Me.dgtEmail.MinimumWidth = 100
    Me.dgtEmail.Name = "dgtEmail"
    Me.dgtEmail.ReadOnly = True
    '
    'dgChkDD
    '
    Me.dgChkDD.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
    DataGridViewCellStyle12.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
    DataGridViewCellStyle12.NullValue = False
    Me.dgChkDD.DefaultCellStyle = DataGridViewCellStyle12
    Me.dgChkDD.HeaderText = "DD"
    Me.dgChkDD.MinimumWidth = 25
    Me.dgChkDD.Name = "dgChkDD"
    Me.dgChkDD.ReadOnly = True
    Me.dgChkDD.ToolTipText = "Débito direto ativo"
    Me.dgChkDD.Width = 30
    '
    'dgImgEditar
    '
    Me.dgImgEditar.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
    DataGridViewCellStyle13.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
    DataGridViewCellStyle13.NullValue = Nothing
    Me.dgImgEditar.DefaultCellStyle = DataGridViewCellStyle13
    Me.dgImgEditar.HeaderText = " "
    Me.dgImgEditar.MinimumWidth = 25
    Me.dgImgEditar.Name = "dgImgEditar"
    Me.dgImgEditar.Width = 25
    '
    'dgImgRemover
    '
    Me.dgImgRemover.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
    DataGridViewCellStyle14.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
    DataGridViewCellStyle14.NullValue = Nothing
    Me.dgImgRemover.DefaultCellStyle = DataGridViewCellStyle14
    Me.dgImgRemover.HeaderText = " "
    Me.dgImgRemover.MinimumWidth = 25
    Me.dgImgRemover.Name = "dgImgRemover"
    Me.dgImgRemover.Width = 25
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.CustomTemplate = "LegendasFonteECor LegendasLetrasMaiores"
    Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label3.ForeColor = System.Drawing.Color.Blue
    Me.Label3.Location = New System.Drawing.Point(10, 210)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(38, 13)
    Me.Label3.TabIndex = 0
    Me.Label3.Text = "Planos subscritos"
    '
    'cbxMostraTodosOsPlanosDisponiveis
    '
    Me.cbxMostraTodosOsPlanosDisponiveis.CustomTemplate = "TemporarioCheckBox"
    Me.cbxMostraTodosOsPlanosDisponiveis.Location = New System.Drawing.Point(190, 210)
    Me.cbxMostraTodosOsPlanosDisponiveis.Name = "cbxMostraTodosOsPlanosDisponiveis"
    Me.cbxMostraTodosOsPlanosDisponiveis.Size = New System.Drawing.Size(161, 17)
    Me.cbxMostraTodosOsPlanosDisponiveis.TabIndex = 9
    Me.cbxMostraTodosOsPlanosDisponiveis.Text = "Mostrar todos os planos"
    '
    'dgplanos
    '
    Me.dgplanos.AllowDrag = False
    Me.dgplanos.AllowUserToAddRows = False
    Me.dgplanos.AllowUserToDeleteRows = False
    Me.dgplanos.AllowUserToResizeColumns = False
    Me.dgplanos.AllowUserToResizeRows = False
    Me.dgplanos.Anchor = CType(((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Left), Gizmox.WebGUI.Forms.AnchorStyles)
    Me.dgplanos.BackgroundColor = System.Drawing.Color.White
    Me.dgplanos.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
    Me.dgplanos.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Fixed3D
    Me.dgplanos.ColumnHeadersHeightSizeMode = Gizmox.WebGUI.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.dgplanos.ColumnHeadersVisible = False
    Me.dgplanos.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.DataGridViewCheckBoxColumn1, Me.DataGridViewTextBoxColumn1})
    Me.dgplanos.Location = New System.Drawing.Point(8, 231)
    Me.dgplanos.MultiSelect = False
    Me.dgplanos.Name = "dgplanos"
    Me.dgplanos.RowHeadersVisible = False
    Me.dgplanos.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
    Me.dgplanos.Size = New System.Drawing.Size(343, 83)
    Me.dgplanos.TabIndex = 10
    Me.dgplanos.UseInternalPaging = False
    '
    'DataGridViewCheckBoxColumn1
    '
    DataGridViewCellStyle15.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
    DataGridViewCellStyle15.NullValue = False
    Me.DataGridViewCheckBoxColumn1.DefaultCellStyle = DataGridViewCellStyle15
    Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
    Me.DataGridViewCheckBoxColumn1.Width = 30
    '
    'DataGridViewTextBoxColumn1
    '
    Me.DataGridViewTextBoxColumn1.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
    Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle16
    Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
    Me.DataGridViewTextBoxColumn1.ReadOnly = True
    '
    'Label10
    '
    Me.Label10.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Left), Gizmox.WebGUI.Forms.AnchorStyles)
    Me.Label10.BackColor = System.Drawing.Color.Brown
    Me.Label10.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Brown)
    Me.Label10.Location = New System.Drawing.Point(358, 290)
    Me.Label10.Name = "Label10"
    Me.Label10.Size = New System.Drawing.Size(26, 22)
    Me.Label10.TabIndex = 13
    '
    'Label11
    '
    Me.Label11.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Left), Gizmox.WebGUI.Forms.AnchorStyles)
    Me.Label11.Location = New System.Drawing.Point(392, 290)
    Me.Label11.Name = "Label11"
    Me.Label11.Size = New System.Drawing.Size(131, 22)
    Me.Label11.TabIndex = 14
    Me.Label11.Text = "Documentos associados"
    Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label4
    '
    Me.Label4.CustomTemplate = "TemporarioLegendas LegendasLetrasMaiores"
    Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label4.ForeColor = System.Drawing.Color.Blue
    Me.Label4.Location = New System.Drawing.Point(10, 185)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(77, 13)
    Me.Label4.TabIndex = 8
    Me.Label4.Text = "Pesquisa"
    '
    'pnlPeriodicidade
    '
    Me.pnlPeriodicidade.Controls.Add(Me.btGravarPeriodicidade)
    Me.pnlPeriodicidade.Controls.Add(Me.cmbPeriodicidade)
    Me.pnlPeriodicidade.Controls.Add(Me.lblPeriodicidade)
    Me.pnlPeriodicidade.Location = New System.Drawing.Point(221, 3)
    Me.pnlPeriodicidade.Name = "pnlPeriodicidade"
    Me.pnlPeriodicidade.Size = New System.Drawing.Size(278, 41)
    Me.pnlPeriodicidade.TabIndex = 15
    Me.pnlPeriodicidade.Visible = False
    '
    'cmbPeriodicidade
    '
    Me.cmbPeriodicidade.AllowDrag = False
    Me.cmbPeriodicidade.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
    Me.cmbPeriodicidade.CustomTemplate = "TemporarioComboBox"
    Me.cmbPeriodicidade.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
    Me.cmbPeriodicidade.FormattingEnabled = True
    Me.cmbPeriodicidade.Location = New System.Drawing.Point(117, 11)
    Me.cmbPeriodicidade.Name = "cmbPeriodicidade"
    Me.cmbPeriodicidade.Size = New System.Drawing.Size(110, 21)
    Me.cmbPeriodicidade.TabIndex = 1
    '
    'lblPeriodicidade
    '
    Me.lblPeriodicidade.CustomTemplate = "TemporarioLegendas"
    Me.lblPeriodicidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblPeriodicidade.ForeColor = System.Drawing.Color.Blue
    Me.lblPeriodicidade.Location = New System.Drawing.Point(21, 15)
    Me.lblPeriodicidade.Name = "lblPeriodicidade"
    Me.lblPeriodicidade.Size = New System.Drawing.Size(96, 13)
    Me.lblPeriodicidade.TabIndex = 0
    Me.lblPeriodicidade.Text = "Periodicidade"
    '
    'cmbDesconto
    '
    Me.cmbDesconto.AllowDrag = False
    Me.cmbDesconto.CustomTemplate = "TemporarioComboBox"
    Me.cmbDesconto.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
    Me.cmbDesconto.DropDownWidth = 224
    Me.cmbDesconto.FormattingEnabled = True
    Me.cmbDesconto.Location = New System.Drawing.Point(73, 11)
    Me.cmbDesconto.Name = "cmbDesconto"
    Me.cmbDesconto.Size = New System.Drawing.Size(102, 21)
    Me.cmbDesconto.TabIndex = 13
    '
    'Label5
    '
    Me.Label5.CustomTemplate = "TemporarioLegendas"
    Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label5.ForeColor = System.Drawing.Color.Blue
    Me.Label5.Location = New System.Drawing.Point(6, 14)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(64, 13)
    Me.Label5.TabIndex = 0
    Me.Label5.Text = "Desconto"
    '
    'pnlDesconto
    '
    Me.pnlDesconto.Controls.Add(Me.btGravarDesconto)
    Me.pnlDesconto.Controls.Add(Me.Label5)
    Me.pnlDesconto.Controls.Add(Me.cmbDesconto)
    Me.pnlDesconto.Location = New System.Drawing.Point(361, 174)
    Me.pnlDesconto.Name = "pnlDesconto"
    Me.pnlDesconto.Size = New System.Drawing.Size(215, 56)
    Me.pnlDesconto.TabIndex = 16
    Me.pnlDesconto.Visible = False
    '
    'Label6
    '
    Me.Label6.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
    Me.Label6.CustomTemplate = "TemporarioLegendas LegendasLetrasMaiores"
    Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label6.ForeColor = System.Drawing.Color.Blue
    Me.Label6.Location = New System.Drawing.Point(573, 29)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(77, 13)
    Me.Label6.TabIndex = 8
    Me.Label6.Text = "Cód. cliente"
    '
    'txtCodCliente
    '
    Me.txtCodCliente.AllowDrag = False
    Me.txtCodCliente.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
    Me.txtCodCliente.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
    Me.txtCodCliente.CustomTemplate = "TemporarioTextBox"
    Me.txtCodCliente.Location = New System.Drawing.Point(654, 26)
    Me.txtCodCliente.Name = "txtCodCliente"
    Me.txtCodCliente.ReadOnly = True
    Me.txtCodCliente.Size = New System.Drawing.Size(107, 20)
    Me.txtCodCliente.TabIndex = 1
    '
    'ListaResponsaveis
    '
    Me.Controls.Add(Me.txtCodCliente)
    Me.Controls.Add(Me.Label6)
    Me.Controls.Add(Me.pnlDesconto)
    Me.Controls.Add(Me.pnlPeriodicidade)
    Me.Controls.Add(Me.btRetirarRespAgenda)
    Me.Controls.Add(Me.btProcurarPlano)
    Me.Controls.Add(Me.Label4)
    Me.Controls.Add(Me.txtProcurarPlano)
    Me.Controls.Add(Me.Label11)
    Me.Controls.Add(Me.Label10)
    Me.Controls.Add(Me.dgplanos)
    Me.Controls.Add(Me.cbxMostraTodosOsPlanosDisponiveis)
    Me.Controls.Add(Me.BtEditarMandatoAluno)
    Me.Controls.Add(Me.BtAvisos)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.BtGravar)
    Me.Controls.Add(Me.btAdicionar)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.TxtNumProc)
    Me.Controls.Add(Me.CmbAnoLetivo)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.DGResponsaveis)
    Me.Size = New System.Drawing.Size(772, 325)
    CType(Me.DGResponsaveis, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.dgplanos, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnlPeriodicidade.ResumeLayout(False)
    Me.pnlDesconto.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub

    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents CmbAnoLetivo As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents TxtNumProc As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Private WithEvents btAdicionar As Gizmox.WebGUI.Forms.Button
    Private WithEvents DGResponsaveis As Gizmox.WebGUI.Forms.DataGridView
    Private WithEvents dgtNome As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtPendente As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtContribuinte As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgChkCliente As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents dgtPerc As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtEmail As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents BtGravar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents dgImgEditar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents dgImgRemover As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Private WithEvents BtAvisos As Gizmox.WebGUI.Forms.Button
    Private WithEvents BtEditarMandatoAluno As Gizmox.WebGUI.Forms.Button
    Friend WithEvents cbxMostraTodosOsPlanosDisponiveis As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents dgplanos As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents DataGridViewCheckBoxColumn1 As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label10 As Gizmox.WebGUI.Forms.Label
  Friend WithEvents Label11 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtProcurarPlano As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Private WithEvents btProcurarPlano As Gizmox.WebGUI.Forms.Button
    Private WithEvents btRetirarRespAgenda As Gizmox.WebGUI.Forms.Button
    Friend WithEvents pnlPeriodicidade As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents cmbPeriodicidade As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents lblPeriodicidade As Gizmox.WebGUI.Forms.Label
    Private WithEvents btGravarPeriodicidade As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dgChkDD As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents cmbDesconto As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label5 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents pnlDesconto As Gizmox.WebGUI.Forms.Panel
    Private WithEvents btGravarDesconto As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label6 As Gizmox.WebGUI.Forms.Label
  Friend WithEvents txtCodCliente As Gizmox.WebGUI.Forms.TextBox
  
End Class
