<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConsultaNotasLancamento
    Inherits MilaLia.Core.Web.UserControlBase

    'Control overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Gizmox WebGUI Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Gizmox WebGUI Form Designer
    'It can be modified using the Gizmox WebGUI Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle76 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle77 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle78 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle79 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle80 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle81 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle82 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle83 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle84 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle85 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle86 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle87 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle88 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle89 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Me.dgtDoc = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
        Me.chkTodos = New Gizmox.WebGUI.Forms.CheckBox
        Me.DGDocumentos = New Gizmox.WebGUI.Forms.DataGridView
        Me.dgtDataDoc = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn8 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
        Me.dgtNIF = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
        Me.dgtAnulado = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
        Me.dgtEmailEnviado = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
        Me.dgtTotal = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
        Me.dgChkDoc = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
        Me.dgImgImprimir = New Gizmox.WebGUI.Forms.DataGridViewImageColumn
        Me.colObs = New Gizmox.WebGUI.Forms.DataGridViewImageColumn
        Me.btnAnular = New Gizmox.WebGUI.Forms.Button
        Me.txtTotal = New Gizmox.WebGUI.Forms.TextBox
        Me.BtImprimirTodos = New Gizmox.WebGUI.Forms.Button
        Me.btEnviarEmail = New Gizmox.WebGUI.Forms.Button
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip
        Me.btAnularSelecionados = New Gizmox.WebGUI.Forms.Button
        Me.Label9 = New Gizmox.WebGUI.Forms.Label
        Me.chkNaoEnviadosPorEmail = New Gizmox.WebGUI.Forms.CheckBox
        CType(Me.DGDocumentos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgtDoc
        '
        Me.dgtDoc.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle76.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle76.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtDoc.DefaultCellStyle = DataGridViewCellStyle76
        Me.dgtDoc.HeaderText = "Documento"
        Me.dgtDoc.MinimumWidth = 80
        Me.dgtDoc.Name = "dgtDoc"
        Me.dgtDoc.ReadOnly = True
        Me.dgtDoc.Width = 80
        '
        'chkTodos
        '
        Me.chkTodos.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.chkTodos.CustomTemplate = "TemporarioCheckBox"
        Me.chkTodos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTodos.ForeColor = System.Drawing.Color.Blue
        Me.chkTodos.Location = New System.Drawing.Point(649, 12)
        Me.chkTodos.Name = "chkTodos"
        Me.chkTodos.Size = New System.Drawing.Size(128, 17)
        Me.chkTodos.TabIndex = 9
        Me.chkTodos.Text = "Seleccionar Todos"
        '
        'DGDocumentos
        '
        Me.DGDocumentos.AllowDrag = False
        Me.DGDocumentos.AllowUserToAddRows = False
        Me.DGDocumentos.AllowUserToDeleteRows = False
        Me.DGDocumentos.AllowUserToResizeColumns = False
        Me.DGDocumentos.AllowUserToResizeRows = False
        DataGridViewCellStyle77.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle77.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGDocumentos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle77
        Me.DGDocumentos.Anchor = CType(((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom) _
                    Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
                    Or Gizmox.WebGUI.Forms.AnchorStyles.Right, Gizmox.WebGUI.Forms.AnchorStyles)
        Me.DGDocumentos.AutoSizeColumnsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGDocumentos.BackgroundColor = System.Drawing.Color.White
        Me.DGDocumentos.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGDocumentos.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Fixed3D
        Me.DGDocumentos.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle78.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle78.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle78.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle78.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle78.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle78.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle78.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle78.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGDocumentos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle78
        Me.DGDocumentos.ColumnHeadersHeight = 26
        Me.DGDocumentos.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtDoc, Me.dgtDataDoc, Me.DataGridViewTextBoxColumn8, Me.dgtNIF, Me.dgtAnulado, Me.dgtEmailEnviado, Me.dgtTotal, Me.dgChkDoc, Me.dgImgImprimir, Me.colObs})
        Me.DGDocumentos.CustomTemplate = "TemporarioNovoStyle"
        Me.DGDocumentos.ItemsPerPage = 30
        Me.DGDocumentos.Location = New System.Drawing.Point(5, 44)
        Me.DGDocumentos.Name = "DGDocumentos"
        DataGridViewCellStyle79.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle79.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle79.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle79.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle79.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(181, Byte), Integer))
        DataGridViewCellStyle79.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle79.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGDocumentos.RowHeadersDefaultCellStyle = DataGridViewCellStyle79
        Me.DGDocumentos.RowHeadersVisible = False
        Me.DGDocumentos.RowHeadersWidth = 50
        DataGridViewCellStyle80.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle80.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle80.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle80.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle80.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGDocumentos.RowsDefaultCellStyle = DataGridViewCellStyle80
        Me.DGDocumentos.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGDocumentos.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGDocumentos.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DGDocumentos.Size = New System.Drawing.Size(772, 223)
        Me.DGDocumentos.TabIndex = 0
        '
        'dgtDataDoc
        '
        Me.dgtDataDoc.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle81.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle81.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtDataDoc.DefaultCellStyle = DataGridViewCellStyle81
        Me.dgtDataDoc.HeaderText = "Data Doc."
        Me.dgtDataDoc.MinimumWidth = 75
        Me.dgtDataDoc.Name = "dgtDataDoc"
        Me.dgtDataDoc.ReadOnly = True
        Me.dgtDataDoc.Width = 75
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle82.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle82.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DataGridViewTextBoxColumn8.DefaultCellStyle = DataGridViewCellStyle82
        Me.DataGridViewTextBoxColumn8.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.DataGridViewTextBoxColumn8.HeaderText = "Nome"
        Me.DataGridViewTextBoxColumn8.MinimumWidth = 100
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn8.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgtNIF
        '
        Me.dgtNIF.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle83.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle83.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtNIF.DefaultCellStyle = DataGridViewCellStyle83
        Me.dgtNIF.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtNIF.HeaderText = "Contribuinte"
        Me.dgtNIF.MinimumWidth = 100
        Me.dgtNIF.Name = "dgtNIF"
        Me.dgtNIF.ReadOnly = True
        Me.dgtNIF.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtNIF.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgtAnulado
        '
        Me.dgtAnulado.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle84.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle84.NullValue = False
        Me.dgtAnulado.DefaultCellStyle = DataGridViewCellStyle84
        Me.dgtAnulado.HeaderText = "A"
        Me.dgtAnulado.MinimumWidth = 25
        Me.dgtAnulado.Name = "dgtAnulado"
        Me.dgtAnulado.ReadOnly = True
        Me.dgtAnulado.ToolTipText = "Documento anulado"
        Me.dgtAnulado.Width = 25
        '
        'dgtEmailEnviado
        '
        Me.dgtEmailEnviado.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle85.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle85.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtEmailEnviado.DefaultCellStyle = DataGridViewCellStyle85
        Me.dgtEmailEnviado.HeaderText = "Enviado"
        Me.dgtEmailEnviado.MinimumWidth = 60
        Me.dgtEmailEnviado.Name = "dgtEmailEnviado"
        Me.dgtEmailEnviado.ReadOnly = True
        Me.dgtEmailEnviado.ToolTipText = "Documento enviado por E-Mail"
        Me.dgtEmailEnviado.Width = 60
        '
        'dgtTotal
        '
        Me.dgtTotal.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle86.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle86.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle86.Padding = New Gizmox.WebGUI.Forms.Padding(5, 0, 5, 0)
        Me.dgtTotal.DefaultCellStyle = DataGridViewCellStyle86
        Me.dgtTotal.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtTotal.HeaderText = "Total"
        Me.dgtTotal.MinimumWidth = 80
        Me.dgtTotal.Name = "dgtTotal"
        Me.dgtTotal.ReadOnly = True
        Me.dgtTotal.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtTotal.Width = 80
        '
        'dgChkDoc
        '
        Me.dgChkDoc.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle87.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle87.NullValue = False
        Me.dgChkDoc.DefaultCellStyle = DataGridViewCellStyle87
        Me.dgChkDoc.HeaderText = " "
        Me.dgChkDoc.MinimumWidth = 25
        Me.dgChkDoc.Name = "dgChkDoc"
        Me.dgChkDoc.Width = 25
        '
        'dgImgImprimir
        '
        Me.dgImgImprimir.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle88.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle88.NullValue = Nothing
        Me.dgImgImprimir.DefaultCellStyle = DataGridViewCellStyle88
        Me.dgImgImprimir.HeaderText = " "
        Me.dgImgImprimir.MinimumWidth = 25
        Me.dgImgImprimir.Name = "dgImgImprimir"
        Me.dgImgImprimir.Width = 25
        '
        'colObs
        '
        Me.colObs.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle89.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle89.NullValue = Nothing
        Me.colObs.DefaultCellStyle = DataGridViewCellStyle89
        Me.colObs.HeaderText = " "
        Me.colObs.MinimumWidth = 25
        Me.colObs.Name = "colObs"
        Me.colObs.Width = 25
        '
        'btnAnular
        '
        Me.btnAnular.BackColor = System.Drawing.Color.White
        Me.btnAnular.CustomTemplate = "BtSoTexto"
        Me.btnAnular.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAnular.ForeColor = System.Drawing.Color.Blue
        Me.btnAnular.Location = New System.Drawing.Point(5, 273)
        Me.btnAnular.Name = "btnAnular"
        Me.btnAnular.Size = New System.Drawing.Size(26, 25)
        Me.btnAnular.TabIndex = 12
        Me.btnAnular.Text = "A"
        Me.ToolTip1.SetToolTip(Me.btnAnular, "Anular documento")
        '
        'txtTotal
        '
        Me.txtTotal.AllowDrag = False
        Me.txtTotal.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.txtTotal.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtTotal.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtTotal.Location = New System.Drawing.Point(670, 271)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.ReadOnly = True
        Me.txtTotal.Size = New System.Drawing.Size(107, 20)
        Me.txtTotal.TabIndex = 1
        Me.txtTotal.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Right
        '
        'BtImprimirTodos
        '
        Me.BtImprimirTodos.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtImprimirTodos.BackColor = System.Drawing.Color.White
        Me.BtImprimirTodos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtImprimirTodos.ForeColor = System.Drawing.Color.Blue
        Me.BtImprimirTodos.Location = New System.Drawing.Point(725, 306)
        Me.BtImprimirTodos.Name = "BtImprimirTodos"
        Me.BtImprimirTodos.Size = New System.Drawing.Size(26, 25)
        Me.BtImprimirTodos.TabIndex = 12
        Me.BtImprimirTodos.Text = "I"
        Me.ToolTip1.SetToolTip(Me.BtImprimirTodos, "Imprimir  Documentos selecionados")
        '
        'btEnviarEmail
        '
        Me.btEnviarEmail.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btEnviarEmail.BackColor = System.Drawing.Color.White
        Me.btEnviarEmail.CustomTemplate = "BtSoTexto"
        Me.btEnviarEmail.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btEnviarEmail.ForeColor = System.Drawing.Color.Blue
        Me.btEnviarEmail.Location = New System.Drawing.Point(751, 306)
        Me.btEnviarEmail.Name = "btEnviarEmail"
        Me.btEnviarEmail.Size = New System.Drawing.Size(26, 25)
        Me.btEnviarEmail.TabIndex = 12
        Me.btEnviarEmail.Text = "E"
        Me.ToolTip1.SetToolTip(Me.btEnviarEmail, "Enviar Documentos para Email")
        '
        'btAnularSelecionados
        '
        Me.btAnularSelecionados.BackColor = System.Drawing.Color.White
        Me.btAnularSelecionados.CustomTemplate = "BtSoTexto"
        Me.btAnularSelecionados.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btAnularSelecionados.ForeColor = System.Drawing.Color.Blue
        Me.btAnularSelecionados.Location = New System.Drawing.Point(59, 273)
        Me.btAnularSelecionados.Name = "btAnularSelecionados"
        Me.btAnularSelecionados.Size = New System.Drawing.Size(183, 25)
        Me.btAnularSelecionados.TabIndex = 12
        Me.btAnularSelecionados.Text = "Anular selecionados"
        Me.ToolTip1.SetToolTip(Me.btAnularSelecionados, "Anular documentos selecionados")
        Me.btAnularSelecionados.Visible = False
        '
        'Label9
        '
        Me.Label9.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.Label9.CustomTemplate = "LegendasFonteECor LegendasCorPreto"
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(625, 271)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(42, 20)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Total"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkNaoEnviadosPorEmail
        '
        Me.chkNaoEnviadosPorEmail.CustomTemplate = "TemporarioCheckBox"
        Me.chkNaoEnviadosPorEmail.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNaoEnviadosPorEmail.ForeColor = System.Drawing.Color.Blue
        Me.chkNaoEnviadosPorEmail.Location = New System.Drawing.Point(5, 12)
        Me.chkNaoEnviadosPorEmail.Name = "chkNaoEnviadosPorEmail"
        Me.chkNaoEnviadosPorEmail.Size = New System.Drawing.Size(232, 17)
        Me.chkNaoEnviadosPorEmail.TabIndex = 9
        Me.chkNaoEnviadosPorEmail.Text = "Apenas não enviados por e-mail"
        '
        'ConsultaNotasLancamento
        '
        Me.Controls.Add(Me.chkNaoEnviadosPorEmail)
        Me.Controls.Add(Me.btAnularSelecionados)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.btEnviarEmail)
        Me.Controls.Add(Me.BtImprimirTodos)
        Me.Controls.Add(Me.txtTotal)
        Me.Controls.Add(Me.btnAnular)
        Me.Controls.Add(Me.DGDocumentos)
        Me.Controls.Add(Me.chkTodos)
        Me.Size = New System.Drawing.Size(784, 394)
        CType(Me.DGDocumentos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkTodos As Gizmox.WebGUI.Forms.CheckBox
    Private WithEvents DGDocumentos As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgtDataDoc As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents DataGridViewTextBoxColumn8 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtNIF As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtAnulado As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Private WithEvents dgtTotal As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgChkDoc As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents dgImgImprimir As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents colObs As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Private WithEvents btnAnular As Gizmox.WebGUI.Forms.Button
    Friend WithEvents txtTotal As Gizmox.WebGUI.Forms.TextBox
    Private WithEvents BtImprimirTodos As Gizmox.WebGUI.Forms.Button
    Private WithEvents btEnviarEmail As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dgtDoc As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents Label9 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents dgtEmailEnviado As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents btAnularSelecionados As Gizmox.WebGUI.Forms.Button
    Friend WithEvents chkNaoEnviadosPorEmail As Gizmox.WebGUI.Forms.CheckBox
End Class
