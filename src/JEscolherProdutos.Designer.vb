<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JEscolherProdutos
    Inherits MilaLia.Core.Web.FormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Gizmox WebGUI Form Designer.
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Gizmox WebGUI Form Designer
    'It can be modified using the Gizmox WebGUI Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle9 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim GroupBox1 As Gizmox.WebGUI.Forms.GroupBox
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtOk = New Gizmox.WebGUI.Forms.Button()
        Me.txtProcurar = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.DGProdutos = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtReferencia = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtDescricao = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtFamilia = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtSubfamilia = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgChkUsar = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.chkSelTodos = New Gizmox.WebGUI.Forms.CheckBox()
        Me.cmbFamilia = New Gizmox.WebGUI.Forms.ComboBox()
        Me.lblFamilia = New Gizmox.WebGUI.Forms.Label()
        Me.lblSubFamilia = New Gizmox.WebGUI.Forms.Label()
        Me.cmbSubFamilia = New Gizmox.WebGUI.Forms.ComboBox()
        Me.pnlFamilia = New Gizmox.WebGUI.Forms.Panel()
        GroupBox1 = New Gizmox.WebGUI.Forms.GroupBox()
        CType(Me.DGProdutos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFamilia.SuspendLayout()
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
        'ToolTip1
        '
        '
        'BtOk
        '
        Me.BtOk.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtOk.BackColor = System.Drawing.Color.White
        Me.BtOk.CustomTemplate = "BtOk_Style"
        Me.BtOk.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtOk.ForeColor = System.Drawing.Color.Blue
        Me.BtOk.Location = New System.Drawing.Point(581, 273)
        Me.BtOk.Name = "BtOk"
        Me.BtOk.Size = New System.Drawing.Size(26, 25)
        Me.BtOk.TabIndex = 4
        Me.BtOk.Text = "O"
        Me.ToolTip1.SetToolTip(Me.BtOk, "Aplicar")
        '
        'txtProcurar
        '
        Me.txtProcurar.AllowDrag = False
        Me.txtProcurar.CustomTemplate = "TemporarioTextBox"
        Me.txtProcurar.Location = New System.Drawing.Point(100, 6)
        Me.txtProcurar.Name = "txtProcurar"
        Me.txtProcurar.Size = New System.Drawing.Size(225, 20)
        Me.txtProcurar.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtProcurar, "Procure por referência ou descrição")
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(10, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 17)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Procurar"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DGProdutos
        '
        Me.DGProdutos.AllowDrag = False
        Me.DGProdutos.AllowUserToAddRows = False
        Me.DGProdutos.AllowUserToDeleteRows = False
        Me.DGProdutos.AllowUserToResizeColumns = False
        Me.DGProdutos.AllowUserToResizeRows = False
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.FromArgb((CType((CType(240, Byte)), Integer)), (CType((CType(240, Byte)), Integer)), (CType((CType(240, Byte)), Integer)))
        DataGridViewCellStyle9.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGProdutos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle9
        Me.DGProdutos.AutoSizeColumnsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGProdutos.BackgroundColor = System.Drawing.Color.White
        Me.DGProdutos.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGProdutos.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Fixed3D
        Me.DGProdutos.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle10.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle10.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGProdutos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.DGProdutos.ColumnHeadersHeight = 26
        Me.DGProdutos.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtReferencia, Me.dgtDescricao, Me.dgtFamilia, Me.dgtSubfamilia, Me.dgChkUsar, Me.DataGridViewTextBoxColumn1})
        Me.DGProdutos.CustomTemplate = "TemporarioNovoStyle"
        Me.DGProdutos.ItemsPerPage = 100
        Me.DGProdutos.Location = New System.Drawing.Point(13, 68)
        Me.DGProdutos.Name = "DGProdutos"
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle11.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle11.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.Color.FromArgb((CType((CType(241, Byte)), Integer)), (CType((CType(181, Byte)), Integer)), (CType((CType(181, Byte)), Integer)))
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGProdutos.RowHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.DGProdutos.RowHeadersVisible = False
        Me.DGProdutos.RowHeadersWidth = 50
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle12.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.Color.FromArgb((CType((CType(192, Byte)), Integer)), (CType((CType(192, Byte)), Integer)), (CType((CType(255, Byte)), Integer)))
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGProdutos.RowsDefaultCellStyle = DataGridViewCellStyle12
        Me.DGProdutos.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGProdutos.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGProdutos.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DGProdutos.Size = New System.Drawing.Size(595, 192)
        Me.DGProdutos.TabIndex = 0
        '
        'dgtReferencia
        '
        Me.dgtReferencia.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtReferencia.DefaultCellStyle = DataGridViewCellStyle16
        Me.dgtReferencia.HeaderText = "Referência"
        Me.dgtReferencia.MinimumWidth = 100
        Me.dgtReferencia.Name = "dgtReferencia"
        Me.dgtReferencia.ReadOnly = True
        '
        'dgtDescricao
        '
        Me.dgtDescricao.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtDescricao.DefaultCellStyle = DataGridViewCellStyle13
        Me.dgtDescricao.HeaderText = "Descrição"
        Me.dgtDescricao.MinimumWidth = 200
        Me.dgtDescricao.Name = "dgtDescricao"
        Me.dgtDescricao.ReadOnly = True
        Me.dgtDescricao.Width = 220
        '
        'dgtFamilia
        '
        Me.dgtFamilia.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtFamilia.DefaultCellStyle = DataGridViewCellStyle14
        Me.dgtFamilia.HeaderText = "Família"
        Me.dgtFamilia.MinimumWidth = 90
        Me.dgtFamilia.Name = "dgtFamilia"
        Me.dgtFamilia.ReadOnly = True
        Me.dgtFamilia.Visible = False
        Me.dgtFamilia.Width = 90
        '
        'dgtSubfamilia
        '
        Me.dgtSubfamilia.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtSubfamilia.DefaultCellStyle = DataGridViewCellStyle15
        Me.dgtSubfamilia.HeaderText = "Sub família"
        Me.dgtSubfamilia.MinimumWidth = 90
        Me.dgtSubfamilia.Name = "dgtSubfamilia"
        Me.dgtSubfamilia.ReadOnly = True
        Me.dgtSubfamilia.Visible = False
        Me.dgtSubfamilia.Width = 90
        '
        'dgChkUsar
        '
        Me.dgChkUsar.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle1.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.NullValue = False
        Me.dgChkUsar.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgChkUsar.HeaderText = "Usar"
        Me.dgChkUsar.MinimumWidth = 50
        Me.dgChkUsar.Name = "dgChkUsar"
        Me.dgChkUsar.Width = 50
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridViewTextBoxColumn1.HeaderText = " "
        Me.DataGridViewTextBoxColumn1.MinimumWidth = 25
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'chkSelTodos
        '
        Me.chkSelTodos.CustomTemplate = "TemporarioCheckBox"
        Me.chkSelTodos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSelTodos.ForeColor = System.Drawing.Color.Blue
        Me.chkSelTodos.Location = New System.Drawing.Point(503, 36)
        Me.chkSelTodos.Name = "chkSelTodos"
        Me.chkSelTodos.Size = New System.Drawing.Size(104, 19)
        Me.chkSelTodos.TabIndex = 9
        Me.chkSelTodos.Text = "Sel. Todos"
        Me.chkSelTodos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbFamilia
        '
        Me.cmbFamilia.AllowDrag = False
        Me.cmbFamilia.CustomTemplate = "TemporarioComboBox"
        Me.cmbFamilia.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbFamilia.FormattingEnabled = True
        Me.cmbFamilia.Location = New System.Drawing.Point(100, 3)
        Me.cmbFamilia.Name = "cmbFamilia"
        Me.cmbFamilia.Size = New System.Drawing.Size(89, 21)
        Me.cmbFamilia.TabIndex = 16
        '
        'lblFamilia
        '
        Me.lblFamilia.CustomTemplate = "TemporarioLegendas"
        Me.lblFamilia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFamilia.ForeColor = System.Drawing.Color.Blue
        Me.lblFamilia.Location = New System.Drawing.Point(15, 3)
        Me.lblFamilia.Name = "lblFamilia"
        Me.lblFamilia.Size = New System.Drawing.Size(82, 21)
        Me.lblFamilia.TabIndex = 13
        Me.lblFamilia.Text = "Família"
        Me.lblFamilia.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSubFamilia
        '
        Me.lblSubFamilia.CustomTemplate = "TemporarioLegendas"
        Me.lblSubFamilia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubFamilia.ForeColor = System.Drawing.Color.Blue
        Me.lblSubFamilia.Location = New System.Drawing.Point(211, 3)
        Me.lblSubFamilia.Name = "lblSubFamilia"
        Me.lblSubFamilia.Size = New System.Drawing.Size(82, 21)
        Me.lblSubFamilia.TabIndex = 13
        Me.lblSubFamilia.Text = "Sub familia"
        Me.lblSubFamilia.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbSubFamilia
        '
        Me.cmbSubFamilia.AllowDrag = False
        Me.cmbSubFamilia.CustomTemplate = "TemporarioComboBox"
        Me.cmbSubFamilia.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbSubFamilia.FormattingEnabled = True
        Me.cmbSubFamilia.Location = New System.Drawing.Point(298, 3)
        Me.cmbSubFamilia.Name = "cmbSubFamilia"
        Me.cmbSubFamilia.Size = New System.Drawing.Size(89, 21)
        Me.cmbSubFamilia.TabIndex = 16
        '
        'pnlFamilia
        '
        Me.pnlFamilia.Controls.Add(Me.lblFamilia)
        Me.pnlFamilia.Controls.Add(Me.cmbSubFamilia)
        Me.pnlFamilia.Controls.Add(Me.lblSubFamilia)
        Me.pnlFamilia.Controls.Add(Me.cmbFamilia)
        Me.pnlFamilia.Location = New System.Drawing.Point(0, 31)
        Me.pnlFamilia.Name = "pnlFamilia"
        Me.pnlFamilia.Size = New System.Drawing.Size(490, 35)
        Me.pnlFamilia.TabIndex = 17
        Me.pnlFamilia.Visible = False
        '
        'JEscolherProdutos
        '
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.pnlFamilia)
        Me.Controls.Add(Me.txtProcurar)
        Me.Controls.Add(Me.chkSelTodos)
        Me.Controls.Add(Me.DGProdutos)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BtOk)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(620, 307)
        Me.Text = "PRODUTOS"
        CType(Me.DGProdutos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFamilia.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Private WithEvents BtOk As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Private WithEvents DGProdutos As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgtReferencia As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgChkUsar As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents chkSelTodos As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents dgtDescricao As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtProcurar As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents cmbFamilia As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents lblFamilia As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblSubFamilia As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cmbSubFamilia As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents dgtFamilia As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtSubfamilia As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents pnlFamilia As Gizmox.WebGUI.Forms.Panel
End Class
