<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LinhasPlanoControl
    Inherits MilaLia.Core.Web.UserControlBase

    'usercontrol overrides dispose to clean up the component list.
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
        Dim DataGridViewCellStyle12 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim dgtProduto As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.btnSave = New Gizmox.WebGUI.Forms.Button()
        Me.txtDescontoNC = New Gizmox.WebGUI.Forms.TextBox()
        Me.chkEmitirNC = New Gizmox.WebGUI.Forms.CheckBox()
        Me.btAplicarDesconto = New Gizmox.WebGUI.Forms.Button()
        Me.btAdicionar1 = New Gizmox.WebGUI.Forms.Button()
        Me.DGLinhasPlano = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtDescricao = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtFaturadoEm = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtValor = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtAplicavelAte = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtTaxaDescontoNC = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtDescontoNC = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgImgEditar = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.dgImgRemover = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.DataGridViewTextBoxColumn1 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.TxtValorTotal = New Gizmox.WebGUI.Forms.TextBox()
        Me.TxtTotalProdutos = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label11 = New Gizmox.WebGUI.Forms.Label()
        Me.PnlNC = New Gizmox.WebGUI.Forms.Panel()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.txtValorAplicar = New Gizmox.WebGUI.Forms.TextBox()
        dgtProduto = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        CType(Me.DGLinhasPlano, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlNC.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgtProduto
        '
        dgtProduto.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle12.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle12.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        dgtProduto.DefaultCellStyle = DataGridViewCellStyle12
        dgtProduto.HeaderText = "Produto"
        dgtProduto.Name = "dgtProduto"
        dgtProduto.ReadOnly = True
        dgtProduto.Width = 120
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btnSave.BackColor = System.Drawing.Color.White
        Me.btnSave.CustomTemplate = "BtGravar_Style"
        Me.btnSave.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.ForeColor = System.Drawing.Color.Blue
        Me.btnSave.Location = New System.Drawing.Point(749, 370)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(26, 25)
        Me.btnSave.TabIndex = 4
        Me.btnSave.Text = "G"
        Me.ToolTip1.SetToolTip(Me.btnSave, "Guardar")
        '
        'txtDescontoNC
        '
        Me.txtDescontoNC.AllowDrag = False
        Me.txtDescontoNC.CustomTemplate = "TemporarioTextBox"
        Me.txtDescontoNC.Location = New System.Drawing.Point(193, 6)
        Me.txtDescontoNC.MaxLength = 3
        Me.txtDescontoNC.Name = "txtDescontoNC"
        Me.txtDescontoNC.Size = New System.Drawing.Size(50, 20)
        Me.txtDescontoNC.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtDescontoNC, "Desconto em percentagem para a nota de crédito")
        '
        'chkEmitirNC
        '
        Me.chkEmitirNC.CustomTemplate = "TemporarioCheckBox"
        Me.chkEmitirNC.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEmitirNC.ForeColor = System.Drawing.Color.Blue
        Me.chkEmitirNC.Location = New System.Drawing.Point(14, 378)
        Me.chkEmitirNC.Name = "chkEmitirNC"
        Me.chkEmitirNC.Size = New System.Drawing.Size(188, 21)
        Me.chkEmitirNC.TabIndex = 9
        Me.chkEmitirNC.Text = "Descontos Nota de crédito"
        Me.ToolTip1.SetToolTip(Me.chkEmitirNC, "Aplica desconto para ser emitadas notas de crédito")
        Me.chkEmitirNC.Visible = False
        '
        'btAplicarDesconto
        '
        Me.btAplicarDesconto.BackColor = System.Drawing.Color.White
        Me.btAplicarDesconto.CustomTemplate = "BtSoTexto"
        Me.btAplicarDesconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btAplicarDesconto.ForeColor = System.Drawing.Color.Blue
        Me.btAplicarDesconto.Location = New System.Drawing.Point(265, 4)
        Me.btAplicarDesconto.Name = "btAplicarDesconto"
        Me.btAplicarDesconto.Size = New System.Drawing.Size(70, 25)
        Me.btAplicarDesconto.TabIndex = 6
        Me.btAplicarDesconto.Text = "Aplicar"
        Me.ToolTip1.SetToolTip(Me.btAplicarDesconto, "Aplicar desconto")
        '
        'btAdicionar1
        '
        Me.btAdicionar1.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btAdicionar1.BackColor = System.Drawing.Color.White
        Me.btAdicionar1.CustomTemplate = "BtAdicionar_Style"
        Me.btAdicionar1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btAdicionar1.ForeColor = System.Drawing.Color.Blue
        Me.btAdicionar1.Location = New System.Drawing.Point(744, 10)
        Me.btAdicionar1.Name = "btAdicionar1"
        Me.btAdicionar1.Size = New System.Drawing.Size(26, 25)
        Me.btAdicionar1.TabIndex = 4
        Me.btAdicionar1.Text = "+"
        Me.ToolTip1.SetToolTip(Me.btAdicionar1, "Nova linha")
        '
        'DGLinhasPlano
        '
        Me.DGLinhasPlano.AllowDrag = False
        Me.DGLinhasPlano.AllowUserToAddRows = False
        Me.DGLinhasPlano.AllowUserToDeleteRows = False
        Me.DGLinhasPlano.AllowUserToResizeColumns = False
        Me.DGLinhasPlano.AllowUserToResizeRows = False
        DataGridViewCellStyle13.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle13.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGLinhasPlano.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle13
        Me.DGLinhasPlano.Anchor = CType(((Gizmox.WebGUI.Forms.AnchorStyles.Left Or Gizmox.WebGUI.Forms.AnchorStyles.Top) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.DGLinhasPlano.AutoSizeColumnsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGLinhasPlano.BackgroundColor = System.Drawing.Color.White
        Me.DGLinhasPlano.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGLinhasPlano.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Fixed3D
        Me.DGLinhasPlano.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle14.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle14.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGLinhasPlano.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle14
        Me.DGLinhasPlano.ColumnHeadersHeight = 26
        Me.DGLinhasPlano.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {dgtProduto, Me.dgtDescricao, Me.dgtFaturadoEm, Me.dgtValor, Me.dgtAplicavelAte, Me.dgtTaxaDescontoNC, Me.dgtDescontoNC, Me.dgImgEditar, Me.dgImgRemover, Me.DataGridViewTextBoxColumn1})
        Me.DGLinhasPlano.CustomTemplate = "TemporarioNovoStyle"
        Me.DGLinhasPlano.ItemsPerPage = 30
        Me.DGLinhasPlano.Location = New System.Drawing.Point(10, 5)
        Me.DGLinhasPlano.Name = "DGLinhasPlano"
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle15.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle15.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(181, Byte), Integer))
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGLinhasPlano.RowHeadersDefaultCellStyle = DataGridViewCellStyle15
        Me.DGLinhasPlano.RowHeadersVisible = False
        Me.DGLinhasPlano.RowHeadersWidth = 50
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle9.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGLinhasPlano.RowsDefaultCellStyle = DataGridViewCellStyle9
        Me.DGLinhasPlano.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGLinhasPlano.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGLinhasPlano.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DGLinhasPlano.Size = New System.Drawing.Size(755, 331)
        Me.DGLinhasPlano.TabIndex = 0
        Me.DGLinhasPlano.UseInternalPaging = False
        '
        'dgtDescricao
        '
        Me.dgtDescricao.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle10.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle10.Padding = New Gizmox.WebGUI.Forms.Padding(5, 0, 5, 0)
        Me.dgtDescricao.DefaultCellStyle = DataGridViewCellStyle10
        Me.dgtDescricao.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtDescricao.HeaderText = "Descrição"
        Me.dgtDescricao.MinimumWidth = 130
        Me.dgtDescricao.Name = "dgtDescricao"
        Me.dgtDescricao.ReadOnly = True
        Me.dgtDescricao.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtDescricao.Width = 130
        '
        'dgtFaturadoEm
        '
        Me.dgtFaturadoEm.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle18.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle18.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtFaturadoEm.DefaultCellStyle = DataGridViewCellStyle18
        Me.dgtFaturadoEm.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtFaturadoEm.HeaderText = "Faturar em"
        Me.dgtFaturadoEm.Name = "dgtFaturadoEm"
        Me.dgtFaturadoEm.ReadOnly = True
        Me.dgtFaturadoEm.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtFaturadoEm.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgtFaturadoEm.Width = 85
        '
        'dgtValor
        '
        Me.dgtValor.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle19.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle19.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtValor.DefaultCellStyle = DataGridViewCellStyle19
        Me.dgtValor.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtValor.HeaderText = "Valor"
        Me.dgtValor.Name = "dgtValor"
        Me.dgtValor.ReadOnly = True
        Me.dgtValor.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtValor.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgtValor.Width = 80
        '
        'dgtAplicavelAte
        '
        Me.dgtAplicavelAte.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtAplicavelAte.HeaderText = "Aplicável até"
        Me.dgtAplicavelAte.MinimumWidth = 100
        Me.dgtAplicavelAte.Name = "dgtAplicavelAte"
        Me.dgtAplicavelAte.ReadOnly = True
        '
        'dgtTaxaDescontoNC
        '
        Me.dgtTaxaDescontoNC.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle16.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle16.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtTaxaDescontoNC.DefaultCellStyle = DataGridViewCellStyle16
        Me.dgtTaxaDescontoNC.HeaderText = "Tx. Desc. NC"
        Me.dgtTaxaDescontoNC.MinimumWidth = 90
        Me.dgtTaxaDescontoNC.Name = "dgtTaxaDescontoNC"
        Me.dgtTaxaDescontoNC.ReadOnly = True
        Me.dgtTaxaDescontoNC.Width = 90
        '
        'dgtDescontoNC
        '
        Me.dgtDescontoNC.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle17.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle17.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtDescontoNC.DefaultCellStyle = DataGridViewCellStyle17
        Me.dgtDescontoNC.HeaderText = "Desconto NC"
        Me.dgtDescontoNC.MinimumWidth = 90
        Me.dgtDescontoNC.Name = "dgtDescontoNC"
        Me.dgtDescontoNC.ReadOnly = True
        Me.dgtDescontoNC.Width = 90
        '
        'dgImgEditar
        '
        Me.dgImgEditar.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgImgEditar.HeaderText = " "
        Me.dgImgEditar.MinimumWidth = 25
        Me.dgImgEditar.Name = "dgImgEditar"
        Me.dgImgEditar.Width = 25
        '
        'dgImgRemover
        '
        Me.dgImgRemover.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgImgRemover.HeaderText = " "
        Me.dgImgRemover.MinimumWidth = 25
        Me.dgImgRemover.Name = "dgImgRemover"
        Me.dgImgRemover.Width = 25
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.HeaderText = " "
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'TxtValorTotal
        '
        Me.TxtValorTotal.AllowDrag = False
        Me.TxtValorTotal.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.TxtValorTotal.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.TxtValorTotal.Location = New System.Drawing.Point(405, 345)
        Me.TxtValorTotal.Name = "TxtValorTotal"
        Me.TxtValorTotal.ReadOnly = True
        Me.TxtValorTotal.Size = New System.Drawing.Size(124, 20)
        Me.TxtValorTotal.TabIndex = 1
        '
        'TxtTotalProdutos
        '
        Me.TxtTotalProdutos.AllowDrag = False
        Me.TxtTotalProdutos.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.TxtTotalProdutos.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.TxtTotalProdutos.Location = New System.Drawing.Point(14, 345)
        Me.TxtTotalProdutos.Name = "TxtTotalProdutos"
        Me.TxtTotalProdutos.ReadOnly = True
        Me.TxtTotalProdutos.Size = New System.Drawing.Size(121, 20)
        Me.TxtTotalProdutos.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.CustomTemplate = "TemporarioLegendas"
        Me.Label11.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(125, 9)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(55, 16)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Desconto %"
        '
        'PnlNC
        '
        Me.PnlNC.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.PnlNC.Controls.Add(Me.Label1)
        Me.PnlNC.Controls.Add(Me.txtValorAplicar)
        Me.PnlNC.Controls.Add(Me.btAplicarDesconto)
        Me.PnlNC.Controls.Add(Me.txtDescontoNC)
        Me.PnlNC.Controls.Add(Me.Label11)
        Me.PnlNC.Location = New System.Drawing.Point(214, 370)
        Me.PnlNC.Name = "PnlNC"
        Me.PnlNC.Size = New System.Drawing.Size(357, 35)
        Me.PnlNC.TabIndex = 15
        Me.PnlNC.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(22, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Valor"
        '
        'txtValorAplicar
        '
        Me.txtValorAplicar.AllowDrag = False
        Me.txtValorAplicar.CustomTemplate = "TemporarioTextBox"
        Me.txtValorAplicar.Location = New System.Drawing.Point(59, 8)
        Me.txtValorAplicar.MaxLength = 20
        Me.txtValorAplicar.Name = "txtValorAplicar"
        Me.txtValorAplicar.Size = New System.Drawing.Size(50, 20)
        Me.txtValorAplicar.TabIndex = 4
        '
        'LinhasPlanoControl
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.btAdicionar1)
        Me.Controls.Add(Me.chkEmitirNC)
        Me.Controls.Add(Me.PnlNC)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.TxtTotalProdutos)
        Me.Controls.Add(Me.TxtValorTotal)
        Me.Controls.Add(Me.DGLinhasPlano)
        Me.DockPadding.All = 5
        Me.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.Size = New System.Drawing.Size(780, 419)
        CType(Me.DGLinhasPlano, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlNC.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Private WithEvents DGLinhasPlano As Gizmox.WebGUI.Forms.DataGridView
    Private WithEvents dgtDescricao As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtFaturadoEm As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtValor As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtAplicavelAte As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TxtValorTotal As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents TxtTotalProdutos As Gizmox.WebGUI.Forms.TextBox
    Private WithEvents btnSave As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dgImgEditar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents dgImgRemover As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents txtDescontoNC As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label11 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents PnlNC As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents chkEmitirNC As Gizmox.WebGUI.Forms.CheckBox
    Private WithEvents btAplicarDesconto As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dgtTaxaDescontoNC As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtDescontoNC As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents btAdicionar1 As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtValorAplicar As Gizmox.WebGUI.Forms.TextBox
End Class
