<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JListaConfProdutoCiclo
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
        Dim DataGridViewTextBoxColumn5 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
        Dim DataGridViewCellStyle5 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.btAdicionar = New Gizmox.WebGUI.Forms.Button()
        Me.DGConfig = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtTipoRefeicaoSIGE = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtProduto = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgImgEditar = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.dgImgApagar = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.DataGridViewTextBoxColumn1 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtRefMulta = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        DataGridViewTextBoxColumn5 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        CType(Me.DGConfig, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridViewTextBoxColumn5
        '
        DataGridViewTextBoxColumn5.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle5.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle5
        DataGridViewTextBoxColumn5.HeaderText = "Valor Máximo"
        DataGridViewTextBoxColumn5.Name = "dgtSerie"
        DataGridViewTextBoxColumn5.ReadOnly = True
        '
        'ToolTip1
        '
        '
        'btAdicionar
        '
        Me.btAdicionar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btAdicionar.BackColor = System.Drawing.Color.White
        Me.btAdicionar.CustomTemplate = "BtAdicionar_Style"
        Me.btAdicionar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btAdicionar.ForeColor = System.Drawing.Color.Blue
        Me.btAdicionar.Location = New System.Drawing.Point(751, 9)
        Me.btAdicionar.Name = "btAdicionar"
        Me.btAdicionar.Size = New System.Drawing.Size(25, 25)
        Me.btAdicionar.TabIndex = 6
        Me.btAdicionar.Text = "+"
        Me.ToolTip1.SetToolTip(Me.btAdicionar, "Criar novo")
        '
        'DGConfig
        '
        Me.DGConfig.AllowDrag = False
        Me.DGConfig.AllowUserToAddRows = False
        Me.DGConfig.AllowUserToDeleteRows = False
        Me.DGConfig.AllowUserToResizeColumns = False
        Me.DGConfig.AllowUserToResizeRows = False
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle9.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGConfig.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle9
        Me.DGConfig.AutoSizeColumnsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGConfig.BackgroundColor = System.Drawing.Color.White
        Me.DGConfig.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGConfig.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.DGConfig.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle6.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle6.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGConfig.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.DGConfig.ColumnHeadersHeight = 26
        Me.DGConfig.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtTipoRefeicaoSIGE, Me.DataGridViewTextBoxColumn2, Me.dgtProduto, DataGridViewTextBoxColumn5, Me.dgtRefMulta, Me.dgImgEditar, Me.dgImgApagar, Me.DataGridViewTextBoxColumn1})
        Me.DGConfig.CustomTemplate = "TemporarioNovoStyle"
        Me.DGConfig.ItemsPerPage = 30
        Me.DGConfig.Location = New System.Drawing.Point(9, 45)
        Me.DGConfig.Name = "DGConfig"
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle7.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle7.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(181, Byte), Integer))
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGConfig.RowHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.DGConfig.RowHeadersVisible = False
        Me.DGConfig.RowHeadersWidth = 50
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle8.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGConfig.RowsDefaultCellStyle = DataGridViewCellStyle8
        Me.DGConfig.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGConfig.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGConfig.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DGConfig.Size = New System.Drawing.Size(767, 310)
        Me.DGConfig.TabIndex = 0
        Me.DGConfig.UseInternalPaging = False
        '
        'dgtTipoRefeicaoSIGE
        '
        Me.dgtTipoRefeicaoSIGE.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtTipoRefeicaoSIGE.HeaderText = "Tipo refeição SIGE"
        Me.dgtTipoRefeicaoSIGE.MinimumWidth = 120
        Me.dgtTipoRefeicaoSIGE.Name = "dgtTipoRefeicaoSIGE"
        Me.dgtTipoRefeicaoSIGE.ReadOnly = True
        Me.dgtTipoRefeicaoSIGE.Width = 120
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn2.HeaderText = "Nivel de ensino"
        Me.DataGridViewTextBoxColumn2.MinimumWidth = 120
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Width = 120
        '
        'dgtProduto
        '
        Me.dgtProduto.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtProduto.HeaderText = "Produto"
        Me.dgtProduto.MinimumWidth = 200
        Me.dgtProduto.Name = "dgtProduto"
        Me.dgtProduto.Width = 200
        '
        'dgImgEditar
        '
        Me.dgImgEditar.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgImgEditar.HeaderText = " "
        Me.dgImgEditar.MinimumWidth = 25
        Me.dgImgEditar.Name = "dgImgEditar"
        Me.dgImgEditar.Width = 25
        '
        'dgImgApagar
        '
        Me.dgImgApagar.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgImgApagar.HeaderText = " "
        Me.dgImgApagar.MinimumWidth = 25
        Me.dgImgApagar.Name = "dgImgApagar"
        Me.dgImgApagar.ReadOnly = True
        Me.dgImgApagar.Width = 25
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.HeaderText = " "
        Me.DataGridViewTextBoxColumn1.MinimumWidth = 25
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'dgtRefMulta
        '
        Me.dgtRefMulta.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtRefMulta.HeaderText = "Refeição c/multa"
        Me.dgtRefMulta.Name = "dgtRefMulta"
        Me.dgtRefMulta.ReadOnly = True
        Me.dgtRefMulta.Width = 120
        '
        'JListaConfProdutoCiclo
        '
        Me.Controls.Add(Me.btAdicionar)
        Me.Controls.Add(Me.DGConfig)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.Resizable
        Me.Size = New System.Drawing.Size(785, 387)
        Me.Text = "CONFIGURAÇÃO"
        CType(Me.DGConfig, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Private WithEvents DGConfig As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents btAdicionar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dgImgApagar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtProduto As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgImgEditar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents dgtTipoRefeicaoSIGE As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtRefMulta As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
End Class
