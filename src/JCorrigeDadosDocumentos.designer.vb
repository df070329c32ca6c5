<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JCorrigeDadosDocumentos
    Inherits MilaLia.Core.Web.FormBase

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
        Dim DataGridViewCellStyle5 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.dgtDocumento = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.btRefrescar = New Gizmox.WebGUI.Forms.Button()
        Me.chkSelTodos = New Gizmox.WebGUI.Forms.CheckBox()
        Me.btCorrigir = New Gizmox.WebGUI.Forms.Button()
        Me.txtProcurar = New Gizmox.WebGUI.Forms.TextBox()
        Me.DGDocumentos = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtEntidade = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtDataDoc = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtNome = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtTotal = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtDataDocExt = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgChkSel = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.dgImgImprimir = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.DataGridViewTextBoxColumn1 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.Label8 = New Gizmox.WebGUI.Forms.Label()
        Me.dpDataFim = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.dpDataInicio = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.pnlDatasFiltro = New Gizmox.WebGUI.Forms.Panel()
        Me.chkDadosDiferentes = New Gizmox.WebGUI.Forms.CheckBox()
        CType(Me.DGDocumentos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDatasFiltro.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgtDocumento
        '
        Me.dgtDocumento.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle5.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtDocumento.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgtDocumento.HeaderText = "Documento"
        Me.dgtDocumento.MinimumWidth = 80
        Me.dgtDocumento.Name = "dgtDocumento"
        Me.dgtDocumento.ReadOnly = True
        Me.dgtDocumento.Width = 80
        '
        'btRefrescar
        '
        Me.btRefrescar.BackColor = System.Drawing.Color.White
        Me.btRefrescar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btRefrescar.ForeColor = System.Drawing.Color.Blue
        Me.btRefrescar.Location = New System.Drawing.Point(366, 6)
        Me.btRefrescar.Name = "btRefrescar"
        Me.btRefrescar.Size = New System.Drawing.Size(26, 25)
        Me.btRefrescar.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.btRefrescar, "Atualizar")
        '
        'chkSelTodos
        '
        Me.chkSelTodos.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.chkSelTodos.CustomTemplate = "TemporarioCheckBox"
        Me.chkSelTodos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSelTodos.ForeColor = System.Drawing.Color.Blue
        Me.chkSelTodos.Location = New System.Drawing.Point(689, 48)
        Me.chkSelTodos.Name = "chkSelTodos"
        Me.chkSelTodos.Size = New System.Drawing.Size(20, 17)
        Me.chkSelTodos.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.chkSelTodos, "Marcar/Desmarcar tudo")
        '
        'btCorrigir
        '
        Me.btCorrigir.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btCorrigir.BackColor = System.Drawing.Color.White
        Me.btCorrigir.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btCorrigir.ForeColor = System.Drawing.Color.Blue
        Me.btCorrigir.Location = New System.Drawing.Point(616, 401)
        Me.btCorrigir.Name = "btCorrigir"
        Me.btCorrigir.Size = New System.Drawing.Size(147, 25)
        Me.btCorrigir.TabIndex = 12
        Me.btCorrigir.Text = "Corrigir"
        '
        'txtProcurar
        '
        Me.txtProcurar.AllowDrag = False
        Me.txtProcurar.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtProcurar.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtProcurar.Location = New System.Drawing.Point(485, 8)
        Me.txtProcurar.Name = "txtProcurar"
        Me.txtProcurar.Size = New System.Drawing.Size(90, 20)
        Me.txtProcurar.TabIndex = 1
        '
        'DGDocumentos
        '
        Me.DGDocumentos.AllowDrag = False
        Me.DGDocumentos.AllowUserToAddRows = False
        Me.DGDocumentos.AllowUserToDeleteRows = False
        Me.DGDocumentos.AllowUserToResizeColumns = False
        Me.DGDocumentos.AllowUserToResizeRows = False
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle6.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGDocumentos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle6
        Me.DGDocumentos.Anchor = CType(((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.DGDocumentos.AutoSizeColumnsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGDocumentos.BackgroundColor = System.Drawing.Color.White
        Me.DGDocumentos.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGDocumentos.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Fixed3D
        Me.DGDocumentos.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle7.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle7.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGDocumentos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.DGDocumentos.ColumnHeadersHeight = 26
        Me.DGDocumentos.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtEntidade, Me.dgtDocumento, Me.dgtDataDoc, Me.dgtNome, Me.dgtTotal, Me.dgtDataDocExt, Me.dgChkSel, Me.dgImgImprimir, Me.DataGridViewTextBoxColumn1})
        Me.DGDocumentos.CustomTemplate = "TemporarioNovoStyle"
        Me.DGDocumentos.ItemsPerPage = 30
        Me.DGDocumentos.Location = New System.Drawing.Point(13, 41)
        Me.DGDocumentos.Name = "DGDocumentos"
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle8.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle8.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(181, Byte), Integer))
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGDocumentos.RowHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.DGDocumentos.RowHeadersVisible = False
        Me.DGDocumentos.RowHeadersWidth = 50
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle4.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGDocumentos.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.DGDocumentos.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGDocumentos.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGDocumentos.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DGDocumentos.Size = New System.Drawing.Size(750, 316)
        Me.DGDocumentos.TabIndex = 0
        '
        'dgtEntidade
        '
        Me.dgtEntidade.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle3.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtEntidade.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgtEntidade.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtEntidade.HeaderText = "Entidade"
        Me.dgtEntidade.MinimumWidth = 70
        Me.dgtEntidade.Name = "dgtEntidade"
        Me.dgtEntidade.ReadOnly = True
        Me.dgtEntidade.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtEntidade.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgtEntidade.Width = 70
        '
        'dgtDataDoc
        '
        Me.dgtDataDoc.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle9.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtDataDoc.DefaultCellStyle = DataGridViewCellStyle9
        Me.dgtDataDoc.HeaderText = "Data Doc."
        Me.dgtDataDoc.MinimumWidth = 75
        Me.dgtDataDoc.Name = "dgtDataDoc"
        Me.dgtDataDoc.ReadOnly = True
        Me.dgtDataDoc.Width = 75
        '
        'dgtNome
        '
        Me.dgtNome.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle1.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtNome.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgtNome.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtNome.HeaderText = "Nome"
        Me.dgtNome.MinimumWidth = 100
        Me.dgtNome.Name = "dgtNome"
        Me.dgtNome.ReadOnly = True
        Me.dgtNome.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtNome.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgtNome.Width = 255
        '
        'dgtTotal
        '
        Me.dgtTotal.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle2.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle2.Padding = New Gizmox.WebGUI.Forms.Padding(5, 0, 5, 0)
        Me.dgtTotal.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgtTotal.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtTotal.HeaderText = "Total"
        Me.dgtTotal.MinimumWidth = 70
        Me.dgtTotal.Name = "dgtTotal"
        Me.dgtTotal.ReadOnly = True
        Me.dgtTotal.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtTotal.Width = 70
        '
        'dgtDataDocExt
        '
        Me.dgtDataDocExt.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtDataDocExt.HeaderText = "Data correta"
        Me.dgtDataDocExt.MinimumWidth = 100
        Me.dgtDataDocExt.Name = "dgtDataDocExt"
        Me.dgtDataDocExt.Width = 120
        '
        'dgChkSel
        '
        Me.dgChkSel.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgChkSel.HeaderText = " "
        Me.dgChkSel.MinimumWidth = 25
        Me.dgChkSel.Name = "dgChkSel"
        Me.dgChkSel.ToolTipText = "Selecionar"
        Me.dgChkSel.Width = 25
        '
        'dgImgImprimir
        '
        Me.dgImgImprimir.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgImgImprimir.HeaderText = " "
        Me.dgImgImprimir.MinimumWidth = 25
        Me.dgImgImprimir.Name = "dgImgImprimir"
        Me.dgImgImprimir.Width = 25
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.HeaderText = " "
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        '
        'Label8
        '
        Me.Label8.CustomTemplate = "LegendasFonteECor LegendasCorPreto"
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(405, 10)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(77, 18)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Procurar"
        '
        'dpDataFim
        '
        Me.dpDataFim.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.[Default]
        Me.dpDataFim.CustomFormat = "dd-MM-yyyy"
        Me.dpDataFim.CustomTemplate = "TemporarioDateTimePicker"
        Me.dpDataFim.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.dpDataFim.Location = New System.Drawing.Point(235, 8)
        Me.dpDataFim.Name = "dpDataFim"
        Me.dpDataFim.Size = New System.Drawing.Size(100, 21)
        Me.dpDataFim.TabIndex = 12
        '
        'dpDataInicio
        '
        Me.dpDataInicio.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.[Default]
        Me.dpDataInicio.CustomFormat = "dd-MM-yyyy"
        Me.dpDataInicio.CustomTemplate = "TemporarioDateTimePicker"
        Me.dpDataInicio.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.dpDataInicio.Location = New System.Drawing.Point(74, 8)
        Me.dpDataInicio.Name = "dpDataInicio"
        Me.dpDataInicio.Size = New System.Drawing.Size(100, 21)
        Me.dpDataInicio.TabIndex = 11
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.CustomTemplate = "TemporarioLegendas"
        Me.Label3.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(180, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 16)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Data fim"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(8, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 16)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Data início"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlDatasFiltro
        '
        Me.pnlDatasFiltro.Controls.Add(Me.Label2)
        Me.pnlDatasFiltro.Controls.Add(Me.dpDataFim)
        Me.pnlDatasFiltro.Controls.Add(Me.dpDataInicio)
        Me.pnlDatasFiltro.Controls.Add(Me.Label3)
        Me.pnlDatasFiltro.Location = New System.Drawing.Point(2, 0)
        Me.pnlDatasFiltro.Name = "pnlDatasFiltro"
        Me.pnlDatasFiltro.Size = New System.Drawing.Size(355, 41)
        Me.pnlDatasFiltro.TabIndex = 13
        '
        'chkDadosDiferentes
        '
        Me.chkDadosDiferentes.CustomTemplate = "TemporarioCheckBox"
        Me.chkDadosDiferentes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDadosDiferentes.ForeColor = System.Drawing.Color.Blue
        Me.chkDadosDiferentes.Location = New System.Drawing.Point(616, 11)
        Me.chkDadosDiferentes.Name = "chkDadosDiferentes"
        Me.chkDadosDiferentes.Size = New System.Drawing.Size(147, 17)
        Me.chkDadosDiferentes.TabIndex = 9
        Me.chkDadosDiferentes.Text = "Dados diferentes"
        '
        'JCorrigeDadosDocumentos
        '
        Me.Controls.Add(Me.chkDadosDiferentes)
        Me.Controls.Add(Me.pnlDatasFiltro)
        Me.Controls.Add(Me.btCorrigir)
        Me.Controls.Add(Me.chkSelTodos)
        Me.Controls.Add(Me.txtProcurar)
        Me.Controls.Add(Me.DGDocumentos)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.btRefrescar)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(781, 435)
        Me.Text = "CORRIGIR DATA DOCUMENTO"
        CType(Me.DGDocumentos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDatasFiltro.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Private WithEvents DGDocumentos As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgtDataDoc As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtTotal As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtNome As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtEntidade As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgImgImprimir As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Private WithEvents btRefrescar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label8 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtProcurar As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents dgtDocumento As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dpDataFim As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents dpDataInicio As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents dgChkSel As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents chkSelTodos As Gizmox.WebGUI.Forms.CheckBox
    Private WithEvents btCorrigir As Gizmox.WebGUI.Forms.Button
    Friend WithEvents pnlDatasFiltro As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents dgtDataDocExt As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents chkDadosDiferentes As Gizmox.WebGUI.Forms.CheckBox
End Class
