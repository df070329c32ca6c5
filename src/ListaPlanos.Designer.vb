<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ListaPlanos
    Inherits MilaLia.Core.Web.UserControlBase

    'Descartar substituições do formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: O procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.btAdicionar = New Gizmox.WebGUI.Forms.Button()
        Me.DGPlanos = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgTNprodutos = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtNome = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtAnoLetivo = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgTValor = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtCriadoEm = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtAlunosAssoc = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgImgLinhas = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.dgImgAlterar = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.DgImgRemover = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtCopiarPlano = New Gizmox.WebGUI.Forms.Button()
        Me.btAplicarPlanosAlunos = New Gizmox.WebGUI.Forms.Button()
        Me.txtProcurar = New Gizmox.WebGUI.Forms.TextBox()
        Me.btExportarExcelAlunosPlano = New Gizmox.WebGUI.Forms.Button()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.lbPlanos = New Gizmox.WebGUI.Forms.Label()
        Me.Label7 = New Gizmox.WebGUI.Forms.Label()
        Me.btAtualizarPrecos = New Gizmox.WebGUI.Forms.Button()
        CType(Me.DGPlanos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btAdicionar
        '
        Me.btAdicionar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btAdicionar.BackColor = System.Drawing.Color.White
        Me.btAdicionar.CustomTemplate = "BtAdicionar_Style"
        Me.btAdicionar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btAdicionar.ForeColor = System.Drawing.Color.Blue
        Me.btAdicionar.Location = New System.Drawing.Point(633, 52)
        Me.btAdicionar.Name = "btAdicionar"
        Me.btAdicionar.Size = New System.Drawing.Size(25, 25)
        Me.btAdicionar.TabIndex = 6
        Me.btAdicionar.Text = "+"
        Me.ToolTip1.SetToolTip(Me.btAdicionar, "Novo plano")
        '
        'DGPlanos
        '
        Me.DGPlanos.AllowDrag = False
        Me.DGPlanos.AllowUserToAddRows = False
        Me.DGPlanos.AllowUserToDeleteRows = False
        Me.DGPlanos.AllowUserToResizeColumns = False
        Me.DGPlanos.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle1.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGPlanos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DGPlanos.BackgroundColor = System.Drawing.Color.White
        Me.DGPlanos.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGPlanos.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.DGPlanos.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle2.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle2.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGPlanos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DGPlanos.ColumnHeadersHeight = 26
        Me.DGPlanos.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgTNprodutos, Me.dgtNome, Me.dgtAnoLetivo, Me.dgTValor, Me.dgtCriadoEm, Me.dgtAlunosAssoc, Me.dgImgLinhas, Me.dgImgAlterar, Me.DgImgRemover})
        Me.DGPlanos.CustomTemplate = "TemporarioNovoStyle"
        Me.DGPlanos.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.DGPlanos.ItemsPerPage = 100
        Me.DGPlanos.Location = New System.Drawing.Point(5, 52)
        Me.DGPlanos.Name = "DGPlanos"
        Me.DGPlanos.RowHeadersVisible = False
        Me.DGPlanos.RowHeadersWidth = 50
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle3.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGPlanos.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.DGPlanos.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGPlanos.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGPlanos.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGPlanos.Size = New System.Drawing.Size(678, 318)
        Me.DGPlanos.TabIndex = 7
        '
        'dgTNprodutos
        '
        Me.dgTNprodutos.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgTNprodutos.HeaderText = "Nº produtos"
        Me.dgTNprodutos.Name = "dgTNprodutos"
        Me.dgTNprodutos.Width = 80
        '
        'dgtNome
        '
        Me.dgtNome.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle4.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtNome.DefaultCellStyle = DataGridViewCellStyle4
        Me.dgtNome.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtNome.HeaderText = "Nome"
        Me.dgtNome.MinimumWidth = 100
        Me.dgtNome.Name = "dgtNome"
        Me.dgtNome.ReadOnly = True
        Me.dgtNome.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtNome.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgtAnoLetivo
        '
        Me.dgtAnoLetivo.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle5.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle5.Padding = New Gizmox.WebGUI.Forms.Padding(3, 0, 3, 0)
        Me.dgtAnoLetivo.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgtAnoLetivo.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtAnoLetivo.HeaderText = "Ano letivo"
        Me.dgtAnoLetivo.MinimumWidth = 100
        Me.dgtAnoLetivo.Name = "dgtAnoLetivo"
        Me.dgtAnoLetivo.ReadOnly = True
        Me.dgtAnoLetivo.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtAnoLetivo.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgTValor
        '
        Me.dgTValor.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle6.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgTValor.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgTValor.HeaderText = "Valor"
        Me.dgTValor.Name = "dgTValor"
        Me.dgTValor.Width = 80
        '
        'dgtCriadoEm
        '
        Me.dgtCriadoEm.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle7.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtCriadoEm.DefaultCellStyle = DataGridViewCellStyle7
        Me.dgtCriadoEm.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtCriadoEm.HeaderText = "Criado em"
        Me.dgtCriadoEm.MinimumWidth = 100
        Me.dgtCriadoEm.Name = "dgtCriadoEm"
        Me.dgtCriadoEm.ReadOnly = True
        Me.dgtCriadoEm.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtCriadoEm.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgtAlunosAssoc
        '
        Me.dgtAlunosAssoc.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle8.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtAlunosAssoc.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgtAlunosAssoc.HeaderText = "Nº Alunos"
        Me.dgtAlunosAssoc.Name = "dgtAlunosAssoc"
        Me.dgtAlunosAssoc.ToolTipText = "Nº de alunos subscritos"
        Me.dgtAlunosAssoc.Width = 80
        '
        'dgImgLinhas
        '
        Me.dgImgLinhas.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgImgLinhas.HeaderText = " "
        Me.dgImgLinhas.MinimumWidth = 25
        Me.dgImgLinhas.Name = "dgImgLinhas"
        Me.dgImgLinhas.Width = 25
        '
        'dgImgAlterar
        '
        Me.dgImgAlterar.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgImgAlterar.HeaderText = " "
        Me.dgImgAlterar.MinimumWidth = 25
        Me.dgImgAlterar.Name = "dgImgAlterar"
        Me.dgImgAlterar.Width = 25
        '
        'DgImgRemover
        '
        Me.DgImgRemover.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DgImgRemover.HeaderText = " "
        Me.DgImgRemover.MinimumWidth = 25
        Me.DgImgRemover.Name = "DgImgRemover"
        Me.DgImgRemover.Width = 25
        '
        'BtCopiarPlano
        '
        Me.BtCopiarPlano.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtCopiarPlano.BackColor = System.Drawing.Color.White
        Me.BtCopiarPlano.CustomTemplate = "BtCopiar_Style"
        Me.BtCopiarPlano.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtCopiarPlano.ForeColor = System.Drawing.Color.Blue
        Me.BtCopiarPlano.Location = New System.Drawing.Point(658, 52)
        Me.BtCopiarPlano.Name = "BtCopiarPlano"
        Me.BtCopiarPlano.Size = New System.Drawing.Size(25, 25)
        Me.BtCopiarPlano.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.BtCopiarPlano, "Copiar plano")
        '
        'btAplicarPlanosAlunos
        '
        Me.btAplicarPlanosAlunos.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btAplicarPlanosAlunos.BackColor = System.Drawing.Color.White
        Me.btAplicarPlanosAlunos.CustomTemplate = "BtSoTexto"
        Me.btAplicarPlanosAlunos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btAplicarPlanosAlunos.ForeColor = System.Drawing.Color.Blue
        Me.btAplicarPlanosAlunos.Location = New System.Drawing.Point(608, 52)
        Me.btAplicarPlanosAlunos.Name = "btAplicarPlanosAlunos"
        Me.btAplicarPlanosAlunos.Size = New System.Drawing.Size(25, 25)
        Me.btAplicarPlanosAlunos.TabIndex = 6
        Me.btAplicarPlanosAlunos.Text = "A"
        Me.ToolTip1.SetToolTip(Me.btAplicarPlanosAlunos, "Aplicar planos a alunos")
        '
        'txtProcurar
        '
        Me.txtProcurar.AllowDrag = False
        Me.txtProcurar.CustomTemplate = "TemporarioTextBox"
        Me.txtProcurar.Location = New System.Drawing.Point(87, 12)
        Me.txtProcurar.Name = "txtProcurar"
        Me.txtProcurar.Size = New System.Drawing.Size(136, 20)
        Me.txtProcurar.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtProcurar, "Nome do plano")
        '
        'btExportarExcelAlunosPlano
        '
        Me.btExportarExcelAlunosPlano.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btExportarExcelAlunosPlano.BackColor = System.Drawing.Color.White
        Me.btExportarExcelAlunosPlano.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btExportarExcelAlunosPlano.ForeColor = System.Drawing.Color.Blue
        Me.btExportarExcelAlunosPlano.Location = New System.Drawing.Point(583, 52)
        Me.btExportarExcelAlunosPlano.Name = "btExportarExcelAlunosPlano"
        Me.btExportarExcelAlunosPlano.Size = New System.Drawing.Size(25, 25)
        Me.btExportarExcelAlunosPlano.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.btExportarExcelAlunosPlano, "Exportar alunos associados a cada plano")
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btAtualizarPrecos)
        Me.Panel1.Controls.Add(Me.lbPlanos)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.txtProcurar)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(5, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(678, 47)
        Me.Panel1.TabIndex = 8
        '
        'lbPlanos
        '
        Me.lbPlanos.CustomTemplate = "TemporarioLegendas"
        Me.lbPlanos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbPlanos.ForeColor = System.Drawing.Color.Blue
        Me.lbPlanos.Location = New System.Drawing.Point(304, 15)
        Me.lbPlanos.Name = "lbPlanos"
        Me.lbPlanos.Size = New System.Drawing.Size(206, 17)
        Me.lbPlanos.TabIndex = 1
        Me.lbPlanos.Text = "Planos de"
        '
        'Label7
        '
        Me.Label7.CustomTemplate = "TemporarioLegendas"
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(14, 15)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(70, 17)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Procurar"
        '
        'btAtualizarPrecos
        '
        Me.btAtualizarPrecos.BackColor = System.Drawing.Color.White
        Me.btAtualizarPrecos.CustomTemplate = "BtSoTexto"
        Me.btAtualizarPrecos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btAtualizarPrecos.ForeColor = System.Drawing.Color.Blue
        Me.btAtualizarPrecos.Location = New System.Drawing.Point(519, 9)
        Me.btAtualizarPrecos.Name = "btAtualizarPrecos"
        Me.btAtualizarPrecos.Size = New System.Drawing.Size(154, 25)
        Me.btAtualizarPrecos.TabIndex = 6
        Me.btAtualizarPrecos.Text = "Atualizar preços"
        Me.ToolTip1.SetToolTip(Me.btAtualizarPrecos, "Atualizar preços com base no valor atual do produto")
        Me.btAtualizarPrecos.Visible = False
        '
        'ListaPlanos
        '
        Me.Controls.Add(Me.btExportarExcelAlunosPlano)
        Me.Controls.Add(Me.btAplicarPlanosAlunos)
        Me.Controls.Add(Me.btAdicionar)
        Me.Controls.Add(Me.BtCopiarPlano)
        Me.Controls.Add(Me.DGPlanos)
        Me.Controls.Add(Me.Panel1)
        Me.DockPadding.All = 5
        Me.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.Size = New System.Drawing.Size(688, 375)
        CType(Me.DGPlanos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents DGPlanos As Gizmox.WebGUI.Forms.DataGridView
    Private WithEvents dgtNome As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtAnoLetivo As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtCriadoEm As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents btAdicionar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents dgTNprodutos As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgTValor As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents BtCopiarPlano As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dgtAlunosAssoc As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgImgAlterar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents DgImgRemover As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents dgImgLinhas As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Private WithEvents btAplicarPlanosAlunos As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lbPlanos As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label7 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtProcurar As Gizmox.WebGUI.Forms.TextBox
    Private WithEvents btExportarExcelAlunosPlano As Gizmox.WebGUI.Forms.Button
    Private WithEvents btAtualizarPrecos As Gizmox.WebGUI.Forms.Button

End Class
