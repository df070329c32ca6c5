<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JOpcoesDataProduto
    Inherits MilaLia.Core.Web.FormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim gbDisciplinasTurma As Gizmox.WebGUI.Forms.GroupBox
        Dim DataGridViewCellStyle7 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.btImprimir = New Gizmox.WebGUI.Forms.Button()
        Me.chkMarcar = New Gizmox.WebGUI.Forms.CheckBox()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.dpInicial = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.dpFinal = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.DGProdutos = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtDescricao = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgChk = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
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
        'btImprimir
        '
        Me.btImprimir.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btImprimir.BackColor = System.Drawing.Color.White
        Me.btImprimir.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btImprimir.ForeColor = System.Drawing.Color.Blue
        Me.btImprimir.Location = New System.Drawing.Point(403, 343)
        Me.btImprimir.Name = "btImprimir"
        Me.btImprimir.Size = New System.Drawing.Size(26, 25)
        Me.btImprimir.TabIndex = 12
        Me.btImprimir.Text = "I"
        Me.ToolTip1.SetToolTip(Me.btImprimir, "Imprimir")
        '
        'chkMarcar
        '
        Me.chkMarcar.Checked = True
        Me.chkMarcar.CheckState = Gizmox.WebGUI.Forms.CheckState.Checked
        Me.chkMarcar.CustomTemplate = "TemporarioCheckBox"
        Me.chkMarcar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMarcar.ForeColor = System.Drawing.Color.Blue
        Me.chkMarcar.Location = New System.Drawing.Point(12, 96)
        Me.chkMarcar.Name = "chkMarcar"
        Me.chkMarcar.Size = New System.Drawing.Size(25, 17)
        Me.chkMarcar.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.chkMarcar, "Marcar/ Desmarcar todos")
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(3, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Data Inicial"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(6, 63)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Data Final"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dpInicial
        '
        Me.dpInicial.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.Default
        Me.dpInicial.CustomFormat = "dd-MM-yyyy"
        Me.dpInicial.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.dpInicial.Location = New System.Drawing.Point(73, 31)
        Me.dpInicial.Name = "dpInicial"
        Me.dpInicial.Size = New System.Drawing.Size(209, 21)
        Me.dpInicial.TabIndex = 13
        '
        'dpFinal
        '
        Me.dpFinal.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.Default
        Me.dpFinal.CustomFormat = "dd-MM-yyyy"
        Me.dpFinal.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.dpFinal.Location = New System.Drawing.Point(73, 63)
        Me.dpFinal.Name = "dpFinal"
        Me.dpFinal.Size = New System.Drawing.Size(209, 21)
        Me.dpFinal.TabIndex = 13
        '
        'Label4
        '
        Me.Label4.CustomTemplate = "TemporarioLegendas"
        Me.Label4.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(37, 96)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(143, 17)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Produtos"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.DGProdutos.Anchor = CType((((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.DGProdutos.AutoSizeColumnsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGProdutos.BackgroundColor = System.Drawing.Color.White
        Me.DGProdutos.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGProdutos.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Fixed3D
        Me.DGProdutos.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle3.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle3.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGProdutos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DGProdutos.ColumnHeadersHeight = 26
        Me.DGProdutos.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgChk, Me.dgtDescricao})
        Me.DGProdutos.CustomTemplate = "TemporarioNovoStyle"
        Me.DGProdutos.ItemsPerPage = 30
        Me.DGProdutos.Location = New System.Drawing.Point(9, 125)
        Me.DGProdutos.Name = "DGProdutos"
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle4.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(181, Byte), Integer))
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGProdutos.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.DGProdutos.RowHeadersVisible = False
        Me.DGProdutos.RowHeadersWidth = 50
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle5.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGProdutos.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.DGProdutos.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGProdutos.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGProdutos.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DGProdutos.Size = New System.Drawing.Size(420, 204)
        Me.DGProdutos.TabIndex = 0
        '
        'dgtDescricao
        '
        Me.dgtDescricao.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle6.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtDescricao.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgtDescricao.HeaderText = "Nome"
        Me.dgtDescricao.MinimumWidth = 80
        Me.dgtDescricao.Name = "dgtDescricao"
        Me.dgtDescricao.ReadOnly = True
        '
        'dgChk
        '
        Me.dgChk.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgChk.HeaderText = " "
        Me.dgChk.MinimumWidth = 25
        Me.dgChk.Name = "dgChk"
        Me.dgChk.ReadOnly = True
        Me.dgChk.Width = 25
        '
        'JOpcoesDataProduto
        '
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.DGProdutos)
        Me.Controls.Add(Me.chkMarcar)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.dpFinal)
        Me.Controls.Add(Me.dpInicial)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btImprimir)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(438, 377)
        Me.Text = "ESCOLHA O PERÍODO"
        CType(Me.DGProdutos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Private WithEvents btImprimir As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents dpInicial As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents dpFinal As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents chkMarcar As Gizmox.WebGUI.Forms.CheckBox
    Private WithEvents DGProdutos As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgChk As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents dgtDescricao As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
End Class
