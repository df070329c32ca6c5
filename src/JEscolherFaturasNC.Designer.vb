<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JEscolherFaturasNC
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

    'NOTE: The following procedure is required by the WebGUI Form Designer
    'It can be modified using the WebGUI Form Designer.  
    'Do not modify it using the code editor.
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
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtCopiar = New Gizmox.WebGUI.Forms.Button()
        Me.TxtTotal = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.DGLinhas = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtDocumento = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtProduto = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgTDescricao = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtIva = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtTotal = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgChkProcessar = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.CmbClientes = New Gizmox.WebGUI.Forms.ComboBox()
        Me.TxtNIF = New Gizmox.WebGUI.Forms.TextBox()
        Me.lblCli = New Gizmox.WebGUI.Forms.Label()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.DpDataInicio = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.DpDataFim = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.BtAtualizarPesquisa = New Gizmox.WebGUI.Forms.Button()
        CType(Me.DGLinhas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtCopiar
        '
        Me.BtCopiar.BackColor = System.Drawing.Color.White
        Me.BtCopiar.CustomTemplate = "BtOk_Style"
        Me.BtCopiar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtCopiar.ForeColor = System.Drawing.Color.Blue
        Me.BtCopiar.Location = New System.Drawing.Point(657, 359)
        Me.BtCopiar.Name = "BtCopiar"
        Me.BtCopiar.Size = New System.Drawing.Size(28, 18)
        Me.BtCopiar.TabIndex = 12
        Me.BtCopiar.Text = "C"
        Me.ToolTip1.SetToolTip(Me.BtCopiar, "Copiar")
        '
        'TxtTotal
        '
        Me.TxtTotal.AllowDrag = False
        Me.TxtTotal.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.TxtTotal.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.TxtTotal.Location = New System.Drawing.Point(578, 328)
        Me.TxtTotal.Name = "TxtTotal"
        Me.TxtTotal.ReadOnly = True
        Me.TxtTotal.Size = New System.Drawing.Size(107, 20)
        Me.TxtTotal.TabIndex = 1
        Me.TxtTotal.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "TemporarioLegendas LegendasCorPreto"
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(537, 332)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Total"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DGLinhas
        '
        Me.DGLinhas.AllowDrag = False
        Me.DGLinhas.AllowUserToAddRows = False
        Me.DGLinhas.AllowUserToDeleteRows = False
        Me.DGLinhas.AllowUserToResizeColumns = False
        Me.DGLinhas.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle1.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGLinhas.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DGLinhas.AutoSizeColumnsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGLinhas.BackgroundColor = System.Drawing.Color.White
        Me.DGLinhas.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGLinhas.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Fixed3D
        Me.DGLinhas.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle2.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle2.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGLinhas.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DGLinhas.ColumnHeadersHeight = 26
        Me.DGLinhas.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtDocumento, Me.dgtProduto, Me.dgTDescricao, Me.dgtIva, Me.dgtTotal, Me.dgChkProcessar})
        Me.DGLinhas.CustomTemplate = "TemporarioNovoStyle"
        Me.DGLinhas.ItemsPerPage = 30
        Me.DGLinhas.Location = New System.Drawing.Point(5, 87)
        Me.DGLinhas.Name = "DGLinhas"
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle3.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(181, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGLinhas.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DGLinhas.RowHeadersVisible = False
        Me.DGLinhas.RowHeadersWidth = 50
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle4.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGLinhas.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.DGLinhas.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGLinhas.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGLinhas.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DGLinhas.Size = New System.Drawing.Size(680, 229)
        Me.DGLinhas.TabIndex = 0
        Me.DGLinhas.UseInternalPaging = False
        '
        'dgtDocumento
        '
        Me.dgtDocumento.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtDocumento.HeaderText = "Documento"
        Me.dgtDocumento.MinimumWidth = 100
        Me.dgtDocumento.Name = "dgtDocumento"
        '
        'dgtProduto
        '
        Me.dgtProduto.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle5.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle5.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.dgtProduto.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgtProduto.HeaderText = "Produto"
        Me.dgtProduto.MinimumWidth = 150
        Me.dgtProduto.Name = "dgtProduto"
        Me.dgtProduto.Width = 150
        '
        'dgTDescricao
        '
        Me.dgTDescricao.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle6.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle6.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.dgTDescricao.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgTDescricao.HeaderText = "Descrição"
        Me.dgTDescricao.MinimumWidth = 80
        Me.dgTDescricao.Name = "dgTDescricao"
        '
        'dgtIva
        '
        Me.dgtIva.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle7.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle7.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.dgtIva.DefaultCellStyle = DataGridViewCellStyle7
        Me.dgtIva.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtIva.HeaderText = "Iva"
        Me.dgtIva.MinimumWidth = 50
        Me.dgtIva.Name = "dgtIva"
        Me.dgtIva.ReadOnly = True
        Me.dgtIva.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtIva.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgtIva.Width = 50
        '
        'dgtTotal
        '
        Me.dgtTotal.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle8.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle8.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.dgtTotal.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgtTotal.HeaderText = "Total"
        Me.dgtTotal.MinimumWidth = 80
        Me.dgtTotal.Name = "dgtTotal"
        Me.dgtTotal.Width = 80
        '
        'dgChkProcessar
        '
        Me.dgChkProcessar.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgChkProcessar.HeaderText = " "
        Me.dgChkProcessar.MinimumWidth = 25
        Me.dgChkProcessar.Name = "dgChkProcessar"
        Me.dgChkProcessar.Width = 25
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(5, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 21)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Cliente"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmbClientes
        '
        Me.CmbClientes.AllowDrag = False
        Me.CmbClientes.CustomTemplate = "TemporarioComboBox"
        Me.CmbClientes.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbClientes.Enabled = False
        Me.CmbClientes.FormattingEnabled = True
        Me.CmbClientes.Location = New System.Drawing.Point(73, 14)
        Me.CmbClientes.Name = "CmbClientes"
        Me.CmbClientes.Size = New System.Drawing.Size(281, 21)
        Me.CmbClientes.TabIndex = 1
        '
        'TxtNIF
        '
        Me.TxtNIF.AllowDrag = False
        Me.TxtNIF.CustomTemplate = "TemporarioTextBox"
        Me.TxtNIF.Location = New System.Drawing.Point(437, 14)
        Me.TxtNIF.Name = "TxtNIF"
        Me.TxtNIF.ReadOnly = True
        Me.TxtNIF.Size = New System.Drawing.Size(107, 20)
        Me.TxtNIF.TabIndex = 9
        '
        'lblCli
        '
        Me.lblCli.CustomTemplate = "TemporarioLegendas"
        Me.lblCli.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCli.ForeColor = System.Drawing.Color.Blue
        Me.lblCli.Location = New System.Drawing.Point(407, 17)
        Me.lblCli.Name = "lblCli"
        Me.lblCli.Size = New System.Drawing.Size(27, 13)
        Me.lblCli.TabIndex = 3
        Me.lblCli.Text = "NIF"
        Me.lblCli.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.CustomTemplate = "TemporarioLegendas"
        Me.Label3.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(5, 46)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 21)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Data início"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.CustomTemplate = "TemporarioLegendas"
        Me.Label4.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(199, 49)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Data fim"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DpDataInicio
        '
        Me.DpDataInicio.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.[Default]
        Me.DpDataInicio.CustomFormat = "dd-MM-yyyy"
        Me.DpDataInicio.CustomTemplate = "TemporarioDateTimePicker"
        Me.DpDataInicio.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.DpDataInicio.Location = New System.Drawing.Point(73, 46)
        Me.DpDataInicio.Name = "DpDataInicio"
        Me.DpDataInicio.Size = New System.Drawing.Size(100, 21)
        Me.DpDataInicio.TabIndex = 11
        '
        'DpDataFim
        '
        Me.DpDataFim.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.[Default]
        Me.DpDataFim.CustomFormat = "dd-MM-yyyy"
        Me.DpDataFim.CustomTemplate = "TemporarioDateTimePicker"
        Me.DpDataFim.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.DpDataFim.Location = New System.Drawing.Point(254, 46)
        Me.DpDataFim.Name = "DpDataFim"
        Me.DpDataFim.Size = New System.Drawing.Size(100, 21)
        Me.DpDataFim.TabIndex = 12
        '
        'BtAtualizarPesquisa
        '
        Me.BtAtualizarPesquisa.BackColor = System.Drawing.Color.White
        Me.BtAtualizarPesquisa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtAtualizarPesquisa.ForeColor = System.Drawing.Color.Blue
        Me.BtAtualizarPesquisa.Location = New System.Drawing.Point(659, 49)
        Me.BtAtualizarPesquisa.Name = "BtAtualizarPesquisa"
        Me.BtAtualizarPesquisa.Size = New System.Drawing.Size(26, 25)
        Me.BtAtualizarPesquisa.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.BtAtualizarPesquisa, "Atualizar")
        '
        'JEscolherFaturasNC
        '
        Me.Controls.Add(Me.BtAtualizarPesquisa)
        Me.Controls.Add(Me.DpDataFim)
        Me.Controls.Add(Me.DpDataInicio)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.BtCopiar)
        Me.Controls.Add(Me.lblCli)
        Me.Controls.Add(Me.TxtNIF)
        Me.Controls.Add(Me.CmbClientes)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.DGLinhas)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtTotal)
        Me.CustomTemplate = "PopUpMove"
        Me.DockPadding.All = 5
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.Size = New System.Drawing.Size(690, 391)
        Me.Text = "CÓPIA DE LINHAS"
        CType(Me.DGLinhas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents TxtTotal As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Private WithEvents DGLinhas As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgtProduto As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgTDescricao As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtIva As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtTotal As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtDocumento As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgChkProcessar As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents CmbClientes As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents TxtNIF As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents lblCli As Gizmox.WebGUI.Forms.Label
    Private WithEvents BtCopiar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents DpDataInicio As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents DpDataFim As Gizmox.WebGUI.Forms.DateTimePicker
    Private WithEvents BtAtualizarPesquisa As Gizmox.WebGUI.Forms.Button
End Class
