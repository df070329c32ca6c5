<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ListaProdutosCtrl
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
        Dim DataGridViewCellStyle10 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.btAdicionar = New Gizmox.WebGUI.Forms.Button()
        Me.DGProdutos = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgTRef = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtDescricao = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtPreco = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgTIva = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.colFamilia = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.colSubFamilia = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtAnulado = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgImgEditar = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.dgImgRemover = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.btReload = New Gizmox.WebGUI.Forms.Button()
        Me.btnPesquisa = New Gizmox.WebGUI.Forms.Button()
        Me.btAplicarProdutosAlunos = New Gizmox.WebGUI.Forms.Button()
        Me.BtExcel = New Gizmox.WebGUI.Forms.Button()
        Me.btSincRefeicoes = New Gizmox.WebGUI.Forms.Button()
        Me.btObterRequis = New Gizmox.WebGUI.Forms.Button()
        Me.btProdutoCiclo = New Gizmox.WebGUI.Forms.Button()
        Me.txtPesquisa = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel4 = New Gizmox.WebGUI.Forms.Panel()
        Me.chkIncluirAnulados = New Gizmox.WebGUI.Forms.CheckBox()
        Me.Panel6 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel5 = New Gizmox.WebGUI.Forms.Panel()
        Me.btAtividades = New Gizmox.WebGUI.Forms.Button()
        Me.btConfigurarAtividadesExtra = New Gizmox.WebGUI.Forms.Button()
        Me.Panel2 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel3 = New Gizmox.WebGUI.Forms.Panel()
        CType(Me.DGProdutos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Panel1, Gizmox.WebGUI.Forms.Control).SuspendLayout()
        CType(Me.Panel4, Gizmox.WebGUI.Forms.Control).SuspendLayout()
        CType(Me.Panel6, Gizmox.WebGUI.Forms.Control).SuspendLayout()
        CType(Me.Panel5, Gizmox.WebGUI.Forms.Control).SuspendLayout()
        CType(Me.Panel3, Gizmox.WebGUI.Forms.Control).SuspendLayout()
        Me.SuspendLayout()
        '
        'btAdicionar
        '
        Me.btAdicionar.BackColor = System.Drawing.Color.White
        Me.btAdicionar.CustomTemplate = "BtSoTexto"
        Me.btAdicionar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btAdicionar.ForeColor = System.Drawing.Color.Blue
        Me.btAdicionar.Location = New System.Drawing.Point(215, 9)
        Me.btAdicionar.Name = "btAdicionar"
        Me.btAdicionar.Size = New System.Drawing.Size(124, 25)
        Me.btAdicionar.TabIndex = 6
        Me.btAdicionar.Text = "Adicionar Produto"
        Me.ToolTip1.SetToolTip(Me.btAdicionar, "Novo produto")
        '
        'DGProdutos
        '
        Me.DGProdutos.AllowDrag = False
        Me.DGProdutos.AllowUserToAddRows = False
        Me.DGProdutos.AllowUserToDeleteRows = False
        Me.DGProdutos.AllowUserToResizeColumns = False
        Me.DGProdutos.AllowUserToResizeRows = False
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle10.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGProdutos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle10
        Me.DGProdutos.BackgroundColor = System.Drawing.Color.White
        Me.DGProdutos.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGProdutos.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.DGProdutos.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle11.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle11.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGProdutos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.DGProdutos.ColumnHeadersHeight = 26
        Me.DGProdutos.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgTRef, Me.dgtDescricao, Me.dgtPreco, Me.dgTIva, Me.colFamilia, Me.colSubFamilia, Me.dgtAnulado, Me.dgImgEditar, Me.dgImgRemover})
        Me.DGProdutos.CustomTemplate = "TemporarioNovoStyle"
        Me.DGProdutos.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.DGProdutos.ItemsPerPage = 100
        Me.DGProdutos.Location = New System.Drawing.Point(0, 0)
        Me.DGProdutos.Margin = New Gizmox.WebGUI.Forms.Padding(2)
        Me.DGProdutos.Name = "DGProdutos"
        Me.DGProdutos.RowHeadersVisible = False
        Me.DGProdutos.RowHeadersWidth = 50
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle12.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGProdutos.RowsDefaultCellStyle = DataGridViewCellStyle12
        Me.DGProdutos.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGProdutos.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGProdutos.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DGProdutos.Size = New System.Drawing.Size(840, 233)
        Me.DGProdutos.TabIndex = 7
        '
        'dgTRef
        '
        Me.dgTRef.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgTRef.DefaultCellStyle = DataGridViewCellStyle13
        Me.dgTRef.HeaderText = "Referência"
        Me.dgTRef.Name = "dgTRef"
        Me.dgTRef.ReadOnly = True
        '
        'dgtDescricao
        '
        Me.dgtDescricao.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle14.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtDescricao.DefaultCellStyle = DataGridViewCellStyle14
        Me.dgtDescricao.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtDescricao.HeaderText = "Descrição"
        Me.dgtDescricao.MinimumWidth = 100
        Me.dgtDescricao.Name = "dgtDescricao"
        Me.dgtDescricao.ReadOnly = True
        Me.dgtDescricao.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtDescricao.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgtPreco
        '
        Me.dgtPreco.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle15.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle15.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle15.Padding = New Gizmox.WebGUI.Forms.Padding(3, 0, 3, 0)
        Me.dgtPreco.DefaultCellStyle = DataGridViewCellStyle15
        Me.dgtPreco.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtPreco.HeaderText = "Preço"
        Me.dgtPreco.MinimumWidth = 80
        Me.dgtPreco.Name = "dgtPreco"
        Me.dgtPreco.ReadOnly = True
        Me.dgtPreco.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtPreco.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgtPreco.Width = 80
        '
        'dgTIva
        '
        Me.dgTIva.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle16.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle16.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgTIva.DefaultCellStyle = DataGridViewCellStyle16
        Me.dgTIva.HeaderText = "Iva"
        Me.dgTIva.Name = "dgTIva"
        Me.dgTIva.ReadOnly = True
        Me.dgTIva.Width = 80
        '
        'colFamilia
        '
        Me.colFamilia.DefaultCellStyle = DataGridViewCellStyle17
        Me.colFamilia.HeaderText = "Família"
        Me.colFamilia.Name = "colFamilia"
        Me.colFamilia.ReadOnly = True
        '
        'colSubFamilia
        '
        Me.colSubFamilia.DefaultCellStyle = DataGridViewCellStyle18
        Me.colSubFamilia.HeaderText = "Sub Família"
        Me.colSubFamilia.Name = "colSubFamilia"
        Me.colSubFamilia.ReadOnly = True
        '
        'dgtAnulado
        '
        Me.dgtAnulado.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle19.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle19.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtAnulado.DefaultCellStyle = DataGridViewCellStyle19
        Me.dgtAnulado.HeaderText = "Anulado"
        Me.dgtAnulado.MinimumWidth = 70
        Me.dgtAnulado.Name = "dgtAnulado"
        Me.dgtAnulado.ReadOnly = True
        Me.dgtAnulado.Width = 70
        '
        'dgImgEditar
        '
        Me.dgImgEditar.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle20.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle20.NullValue = Nothing
        Me.dgImgEditar.DefaultCellStyle = DataGridViewCellStyle20
        Me.dgImgEditar.HeaderText = " "
        Me.dgImgEditar.MinimumWidth = 25
        Me.dgImgEditar.Name = "dgImgEditar"
        Me.dgImgEditar.Width = 25
        '
        'dgImgRemover
        '
        Me.dgImgRemover.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle21.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle21.NullValue = Nothing
        Me.dgImgRemover.DefaultCellStyle = DataGridViewCellStyle21
        Me.dgImgRemover.HeaderText = " "
        Me.dgImgRemover.MinimumWidth = 25
        Me.dgImgRemover.Name = "dgImgRemover"
        Me.dgImgRemover.Width = 25
        '
        'btReload
        '
        Me.btReload.BackColor = System.Drawing.Color.White
        Me.btReload.CustomTemplate = "BtSoTexto"
        Me.btReload.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btReload.ForeColor = System.Drawing.Color.Blue
        Me.btReload.Location = New System.Drawing.Point(346, 9)
        Me.btReload.Name = "btReload"
        Me.btReload.Size = New System.Drawing.Size(145, 25)
        Me.btReload.TabIndex = 6
        Me.btReload.Text = "Sincronizar produtos"
        Me.ToolTip1.SetToolTip(Me.btReload, "Sincronizar produtos")
        '
        'btnPesquisa
        '
        Me.btnPesquisa.BackColor = System.Drawing.Color.White
        Me.btnPesquisa.CustomTemplate = "Pesquisar"
        Me.btnPesquisa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPesquisa.ForeColor = System.Drawing.Color.Blue
        Me.btnPesquisa.Location = New System.Drawing.Point(409, 4)
        Me.btnPesquisa.Name = "btnPesquisa"
        Me.btnPesquisa.Size = New System.Drawing.Size(25, 25)
        Me.btnPesquisa.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.btnPesquisa, "Pesquisar produto")
        '
        'btAplicarProdutosAlunos
        '
        Me.btAplicarProdutosAlunos.BackColor = System.Drawing.Color.White
        Me.btAplicarProdutosAlunos.CustomTemplate = "BtSoTexto"
        Me.btAplicarProdutosAlunos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btAplicarProdutosAlunos.ForeColor = System.Drawing.Color.Blue
        Me.btAplicarProdutosAlunos.Location = New System.Drawing.Point(498, 9)
        Me.btAplicarProdutosAlunos.Name = "btAplicarProdutosAlunos"
        Me.btAplicarProdutosAlunos.Size = New System.Drawing.Size(169, 25)
        Me.btAplicarProdutosAlunos.TabIndex = 6
        Me.btAplicarProdutosAlunos.Text = "Adicionar produto agenda"
        Me.ToolTip1.SetToolTip(Me.btAplicarProdutosAlunos, "Adicionar produto agenda")
        '
        'BtExcel
        '
        Me.BtExcel.BackColor = System.Drawing.Color.White
        Me.BtExcel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtExcel.ForeColor = System.Drawing.Color.Blue
        Me.BtExcel.Location = New System.Drawing.Point(674, 9)
        Me.BtExcel.Name = "BtExcel"
        Me.BtExcel.Size = New System.Drawing.Size(25, 25)
        Me.BtExcel.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.BtExcel, "Exportar produtos para ficheiro Excel")
        '
        'btSincRefeicoes
        '
        Me.btSincRefeicoes.BackColor = System.Drawing.Color.White
        Me.btSincRefeicoes.CustomTemplate = "BtSoTexto"
        Me.btSincRefeicoes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btSincRefeicoes.ForeColor = System.Drawing.Color.Blue
        Me.btSincRefeicoes.Location = New System.Drawing.Point(466, 4)
        Me.btSincRefeicoes.Name = "btSincRefeicoes"
        Me.btSincRefeicoes.Size = New System.Drawing.Size(185, 25)
        Me.btSincRefeicoes.TabIndex = 6
        Me.btSincRefeicoes.Text = "Refeições consumidas"
        Me.ToolTip1.SetToolTip(Me.btSincRefeicoes, "Obter refeições consumidas através do SIGE")
        Me.btSincRefeicoes.Visible = False
        '
        'btObterRequis
        '
        Me.btObterRequis.BackColor = System.Drawing.Color.White
        Me.btObterRequis.CustomTemplate = "BtSoTexto"
        Me.btObterRequis.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btObterRequis.ForeColor = System.Drawing.Color.Blue
        Me.btObterRequis.Location = New System.Drawing.Point(661, 4)
        Me.btObterRequis.Name = "btObterRequis"
        Me.btObterRequis.Size = New System.Drawing.Size(145, 25)
        Me.btObterRequis.TabIndex = 6
        Me.btObterRequis.Text = "Obter requisições"
        Me.ToolTip1.SetToolTip(Me.btObterRequis, "Obter requisições de alunos")
        Me.btObterRequis.Visible = False
        '
        'btProdutoCiclo
        '
        Me.btProdutoCiclo.BackColor = System.Drawing.Color.White
        Me.btProdutoCiclo.CustomTemplate = "BtSoTexto"
        Me.btProdutoCiclo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btProdutoCiclo.ForeColor = System.Drawing.Color.Blue
        Me.btProdutoCiclo.Location = New System.Drawing.Point(6, 9)
        Me.btProdutoCiclo.Name = "btProdutoCiclo"
        Me.btProdutoCiclo.Size = New System.Drawing.Size(202, 25)
        Me.btProdutoCiclo.TabIndex = 6
        Me.btProdutoCiclo.Text = "Configurar produtos alimentação"
        Me.btProdutoCiclo.Visible = False
        '
        'txtPesquisa
        '
        Me.txtPesquisa.AllowDrag = False
        Me.txtPesquisa.Location = New System.Drawing.Point(82, 7)
        Me.txtPesquisa.Name = "txtPesquisa"
        Me.txtPesquisa.Size = New System.Drawing.Size(320, 20)
        Me.txtPesquisa.TabIndex = 9
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "LegendasFonteECor"
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(16, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 20)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Pesquisa"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(5, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(840, 103)
        Me.Panel1.TabIndex = 10
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.chkIncluirAnulados)
        Me.Panel4.Controls.Add(Me.Panel6)
        Me.Panel4.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(0, 67)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(840, 36)
        Me.Panel4.TabIndex = 10
        '
        'chkIncluirAnulados
        '
        Me.chkIncluirAnulados.CustomTemplate = "TemporarioCheckBox"
        Me.chkIncluirAnulados.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIncluirAnulados.ForeColor = System.Drawing.Color.Blue
        Me.chkIncluirAnulados.Location = New System.Drawing.Point(0, 14)
        Me.chkIncluirAnulados.Name = "chkIncluirAnulados"
        Me.chkIncluirAnulados.Size = New System.Drawing.Size(139, 17)
        Me.chkIncluirAnulados.TabIndex = 9
        Me.chkIncluirAnulados.Text = "Incluir anulados"
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.BtExcel)
        Me.Panel6.Controls.Add(Me.btProdutoCiclo)
        Me.Panel6.Controls.Add(Me.btAplicarProdutosAlunos)
        Me.Panel6.Controls.Add(Me.btAdicionar)
        Me.Panel6.Controls.Add(Me.btReload)
        Me.Panel6.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.Panel6.Location = New System.Drawing.Point(139, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(701, 36)
        Me.Panel6.TabIndex = 7
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.btAtividades)
        Me.Panel5.Controls.Add(Me.btConfigurarAtividadesExtra)
        Me.Panel5.Controls.Add(Me.btObterRequis)
        Me.Panel5.Controls.Add(Me.btSincRefeicoes)
        Me.Panel5.Controls.Add(Me.Label1)
        Me.Panel5.Controls.Add(Me.txtPesquisa)
        Me.Panel5.Controls.Add(Me.btnPesquisa)
        Me.Panel5.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(840, 67)
        Me.Panel5.TabIndex = 11
        '
        'btAtividades
        '
        Me.btAtividades.BackColor = System.Drawing.Color.White
        Me.btAtividades.CustomTemplate = "BtSoTexto"
        Me.btAtividades.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btAtividades.ForeColor = System.Drawing.Color.Blue
        Me.btAtividades.Location = New System.Drawing.Point(661, 33)
        Me.btAtividades.Name = "btAtividades"
        Me.btAtividades.Size = New System.Drawing.Size(106, 25)
        Me.btAtividades.TabIndex = 7
        Me.btAtividades.Text = "Atividades"
        Me.btAtividades.Visible = False
        '
        'btConfigurarAtividadesExtra
        '
        Me.btConfigurarAtividadesExtra.BackColor = System.Drawing.Color.White
        Me.btConfigurarAtividadesExtra.CustomTemplate = "BtSoTexto"
        Me.btConfigurarAtividadesExtra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btConfigurarAtividadesExtra.ForeColor = System.Drawing.Color.Blue
        Me.btConfigurarAtividadesExtra.Location = New System.Drawing.Point(466, 33)
        Me.btConfigurarAtividadesExtra.Name = "btConfigurarAtividadesExtra"
        Me.btConfigurarAtividadesExtra.Size = New System.Drawing.Size(185, 25)
        Me.btConfigurarAtividadesExtra.TabIndex = 6
        Me.btConfigurarAtividadesExtra.Text = "Configurar Atividades"
        Me.btConfigurarAtividadesExtra.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(5, 341)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(777, 29)
        Me.Panel2.TabIndex = 11
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.DGProdutos)
        Me.Panel3.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(5, 108)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(840, 233)
        Me.Panel3.TabIndex = 12
        '
        'ListaProdutosCtrl
        '
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.DockPadding.All = 5
        Me.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.Size = New System.Drawing.Size(850, 375)
        CType(Me.DGProdutos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Panel1, Gizmox.WebGUI.Forms.Control).ResumeLayout(False)
        CType(Me.Panel4, Gizmox.WebGUI.Forms.Control).ResumeLayout(False)
        CType(Me.Panel6, Gizmox.WebGUI.Forms.Control).ResumeLayout(False)
        CType(Me.Panel5, Gizmox.WebGUI.Forms.Control).ResumeLayout(False)
        CType(Me.Panel3, Gizmox.WebGUI.Forms.Control).ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents DGProdutos As Gizmox.WebGUI.Forms.DataGridView
    Private WithEvents dgtDescricao As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtPreco As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents btAdicionar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents dgTRef As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgTIva As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgImgEditar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents dgImgRemover As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Private WithEvents btReload As Gizmox.WebGUI.Forms.Button
    Friend WithEvents colFamilia As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSubFamilia As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtPesquisa As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Private WithEvents btnPesquisa As Gizmox.WebGUI.Forms.Button
    Private WithEvents btAplicarProdutosAlunos As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dgtAnulado As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents BtExcel As Gizmox.WebGUI.Forms.Button
    Private WithEvents btProdutoCiclo As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel2 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel3 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel4 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel6 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel5 As Gizmox.WebGUI.Forms.Panel
    Private WithEvents btSincRefeicoes As Gizmox.WebGUI.Forms.Button
    Private WithEvents btObterRequis As Gizmox.WebGUI.Forms.Button
    Friend WithEvents chkIncluirAnulados As Gizmox.WebGUI.Forms.CheckBox
    Private WithEvents btConfigurarAtividadesExtra As Gizmox.WebGUI.Forms.Button
    Private WithEvents btAtividades As Gizmox.WebGUI.Forms.Button

End Class
