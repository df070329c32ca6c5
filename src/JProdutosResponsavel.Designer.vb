Imports Gizmox.WebGUI.Forms


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JProdutosResponsavel
    Inherits MilaLia.Core.Web.FormBase

    'Descartar substituições de formulário para limpar a lista de componentes.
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
        Dim gbDisciplinasTurma As Gizmox.WebGUI.Forms.GroupBox
        Dim DataGridViewCellStyle7 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtAplicar = New Gizmox.WebGUI.Forms.Button()
        Me.txtProcurar = New Gizmox.WebGUI.Forms.TextBox()
        Me.chkMostrarAplicados = New Gizmox.WebGUI.Forms.CheckBox()
        Me.chkMarcar = New Gizmox.WebGUI.Forms.CheckBox()
        Me.DGProdutos = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtReferencia = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtNome = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtPreco = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgChkSel = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.cmbPlanos = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        gbDisciplinasTurma = New Gizmox.WebGUI.Forms.GroupBox()
        CType(Me.DGProdutos, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'BtAplicar
        '
        Me.BtAplicar.BackColor = System.Drawing.Color.White
        Me.BtAplicar.CustomTemplate = "BtOk_Style"
        Me.BtAplicar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtAplicar.ForeColor = System.Drawing.Color.Blue
        Me.BtAplicar.Location = New System.Drawing.Point(548, 364)
        Me.BtAplicar.Name = "BtAplicar"
        Me.BtAplicar.Size = New System.Drawing.Size(28, 21)
        Me.BtAplicar.TabIndex = 12
        Me.BtAplicar.Text = "O"
        Me.ToolTip1.SetToolTip(Me.BtAplicar, "Aplicar produtos")
        '
        'txtProcurar
        '
        Me.txtProcurar.AllowDrag = False
        Me.txtProcurar.CustomTemplate = "TemporarioTextBox"
        Me.txtProcurar.Location = New System.Drawing.Point(94, 14)
        Me.txtProcurar.Name = "txtProcurar"
        Me.txtProcurar.Size = New System.Drawing.Size(176, 20)
        Me.txtProcurar.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtProcurar, "Procure por nome ou referência do produto")
        '
        'chkMostrarAplicados
        '
        Me.chkMostrarAplicados.AutoSize = True
        Me.chkMostrarAplicados.CustomTemplate = "TemporarioCheckBox"
        Me.chkMostrarAplicados.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMostrarAplicados.ForeColor = System.Drawing.Color.Blue
        Me.chkMostrarAplicados.Location = New System.Drawing.Point(297, 16)
        Me.chkMostrarAplicados.Name = "chkMostrarAplicados"
        Me.chkMostrarAplicados.Size = New System.Drawing.Size(187, 17)
        Me.chkMostrarAplicados.TabIndex = 9
        Me.chkMostrarAplicados.Text = "Mostrar apenas os aplicados"
        Me.ToolTip1.SetToolTip(Me.chkMostrarAplicados, "Mostra apenas os produtos que estão aplicados")
        '
        'chkMarcar
        '
        Me.chkMarcar.CustomTemplate = "TemporarioCheckBox"
        Me.chkMarcar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMarcar.ForeColor = System.Drawing.Color.Blue
        Me.chkMarcar.Location = New System.Drawing.Point(494, 81)
        Me.chkMarcar.Name = "chkMarcar"
        Me.chkMarcar.Size = New System.Drawing.Size(15, 14)
        Me.chkMarcar.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.chkMarcar, "Marcar / Desmarcar tudo")
        '
        'DGProdutos
        '
        Me.DGProdutos.AllowDrag = False
        Me.DGProdutos.AllowUserToAddRows = False
        Me.DGProdutos.AllowUserToDeleteRows = False
        Me.DGProdutos.AllowUserToResizeColumns = False
        Me.DGProdutos.AllowUserToResizeRows = False
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle7.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGProdutos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle7
        Me.DGProdutos.BackgroundColor = System.Drawing.Color.White
        Me.DGProdutos.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGProdutos.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Fixed3D
        Me.DGProdutos.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle8.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle8.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGProdutos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.DGProdutos.ColumnHeadersHeight = 26
        Me.DGProdutos.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtReferencia, Me.dgtNome, Me.dgtPreco, Me.dgChkSel, Me.DataGridViewTextBoxColumn1})
        Me.DGProdutos.CustomTemplate = "TemporarioNovoStyle"
        Me.DGProdutos.ItemsPerPage = 50
        Me.DGProdutos.Location = New System.Drawing.Point(9, 75)
        Me.DGProdutos.Name = "DGProdutos"
        Me.DGProdutos.RowHeadersVisible = False
        Me.DGProdutos.RowHeadersWidth = 50
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle9.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGProdutos.RowsDefaultCellStyle = DataGridViewCellStyle9
        Me.DGProdutos.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGProdutos.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGProdutos.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DGProdutos.Size = New System.Drawing.Size(567, 272)
        Me.DGProdutos.TabIndex = 7
        '
        'dgtReferencia
        '
        Me.dgtReferencia.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtReferencia.DefaultCellStyle = DataGridViewCellStyle10
        Me.dgtReferencia.HeaderText = "Referência"
        Me.dgtReferencia.MinimumWidth = 100
        Me.dgtReferencia.Name = "dgtReferencia"
        Me.dgtReferencia.ReadOnly = True
        '
        'dgtNome
        '
        Me.dgtNome.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtNome.DefaultCellStyle = DataGridViewCellStyle11
        Me.dgtNome.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtNome.HeaderText = "Nome"
        Me.dgtNome.MinimumWidth = 100
        Me.dgtNome.Name = "dgtNome"
        Me.dgtNome.ReadOnly = True
        Me.dgtNome.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtNome.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgtNome.Width = 300
        '
        'dgtPreco
        '
        Me.dgtPreco.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtPreco.DefaultCellStyle = DataGridViewCellStyle12
        Me.dgtPreco.HeaderText = "Preço"
        Me.dgtPreco.MinimumWidth = 80
        Me.dgtPreco.Name = "dgtPreco"
        Me.dgtPreco.ReadOnly = True
        Me.dgtPreco.Width = 80
        '
        'dgChkSel
        '
        Me.dgChkSel.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle13.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle13.NullValue = CType(False, Object)
        Me.dgChkSel.DefaultCellStyle = DataGridViewCellStyle13
        Me.dgChkSel.HeaderText = " "
        Me.dgChkSel.MinimumWidth = 25
        Me.dgChkSel.Name = "dgChkSel"
        Me.dgChkSel.Width = 25
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle14
        Me.DataGridViewTextBoxColumn1.HeaderText = " "
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "LegendasFonteECor"
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(9, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Procurar"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbPlanos
        '
        Me.cmbPlanos.AllowDrag = False
        Me.cmbPlanos.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.cmbPlanos.CustomTemplate = "TemporarioComboBox"
        Me.cmbPlanos.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbPlanos.FormattingEnabled = True
        Me.cmbPlanos.Location = New System.Drawing.Point(94, 43)
        Me.cmbPlanos.Name = "cmbPlanos"
        Me.cmbPlanos.Size = New System.Drawing.Size(390, 21)
        Me.cmbPlanos.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "LegendasFonteECor"
        Me.Label2.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(9, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Planos"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'JProdutosResponsavel
        '
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmbPlanos)
        Me.Controls.Add(Me.chkMarcar)
        Me.Controls.Add(Me.chkMostrarAplicados)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtProcurar)
        Me.Controls.Add(Me.DGProdutos)
        Me.Controls.Add(Me.BtAplicar)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(585, 394)
        Me.Text = "PRODUTOS"
        CType(Me.DGProdutos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Private WithEvents BtAplicar As Gizmox.WebGUI.Forms.Button
    Private WithEvents DGProdutos As Gizmox.WebGUI.Forms.DataGridView
    Private WithEvents dgtNome As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtProcurar As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents DataGridViewTextBoxColumn1 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgChkSel As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents dgtPreco As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents chkMostrarAplicados As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents chkMarcar As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents dgtReferencia As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmbPlanos As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
End Class
