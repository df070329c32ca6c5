<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JRelacaoDocumentosMultas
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
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle36 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle37 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle38 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.dgtDocumentoMulta = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtRefrescar = New Gizmox.WebGUI.Forms.Button()
        Me.txtCliente = New Gizmox.WebGUI.Forms.TextBox()
        Me.BtImprimirTodas = New Gizmox.WebGUI.Forms.Button()
        Me.chkMarcarDocs = New Gizmox.WebGUI.Forms.CheckBox()
        Me.DGDocumentos = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgChkSelDoc = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.dgtNumProcesso = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtDataDoc = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtNome = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtContribuinte = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtValor = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgDocOrigem = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgImgImprimir = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.DataGridViewTextBoxColumn1 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.TxtTotal = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.Label8 = New Gizmox.WebGUI.Forms.Label()
        Me.DpDataFim = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.DpDataInicio = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.dgtEntOrig = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.btCorrigirSelecionados = New Gizmox.WebGUI.Forms.Button()
        CType(Me.DGDocumentos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgtDocumentoMulta
        '
        Me.dgtDocumentoMulta.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle2.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtDocumentoMulta.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgtDocumentoMulta.HeaderText = "Doc. multa"
        Me.dgtDocumentoMulta.MinimumWidth = 80
        Me.dgtDocumentoMulta.Name = "dgtDocumentoMulta"
        Me.dgtDocumentoMulta.ReadOnly = True
        '
        'BtRefrescar
        '
        Me.BtRefrescar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtRefrescar.BackColor = System.Drawing.Color.White
        Me.BtRefrescar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtRefrescar.ForeColor = System.Drawing.Color.Blue
        Me.BtRefrescar.Location = New System.Drawing.Point(875, 401)
        Me.BtRefrescar.Name = "BtRefrescar"
        Me.BtRefrescar.Size = New System.Drawing.Size(26, 25)
        Me.BtRefrescar.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.BtRefrescar, "Atualizar")
        '
        'txtCliente
        '
        Me.txtCliente.AllowDrag = False
        Me.txtCliente.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtCliente.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtCliente.Location = New System.Drawing.Point(432, 7)
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Size = New System.Drawing.Size(124, 20)
        Me.txtCliente.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtCliente, "Procure por NIF, Nome ou Nº de processo")
        '
        'BtImprimirTodas
        '
        Me.BtImprimirTodas.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtImprimirTodas.BackColor = System.Drawing.Color.White
        Me.BtImprimirTodas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtImprimirTodas.ForeColor = System.Drawing.Color.Blue
        Me.BtImprimirTodas.Location = New System.Drawing.Point(837, 401)
        Me.BtImprimirTodas.Name = "BtImprimirTodas"
        Me.BtImprimirTodas.Size = New System.Drawing.Size(26, 25)
        Me.BtImprimirTodas.TabIndex = 12
        Me.BtImprimirTodas.Text = "I"
        Me.ToolTip1.SetToolTip(Me.BtImprimirTodas, "Imprimir  Documentos selecionados")
        '
        'chkMarcarDocs
        '
        Me.chkMarcarDocs.AutoSize = True
        Me.chkMarcarDocs.CustomTemplate = "TemporarioCheckBox"
        Me.chkMarcarDocs.ForeColor = System.Drawing.Color.Blue
        Me.chkMarcarDocs.Location = New System.Drawing.Point(19, 73)
        Me.chkMarcarDocs.Name = "chkMarcarDocs"
        Me.chkMarcarDocs.Size = New System.Drawing.Size(15, 14)
        Me.chkMarcarDocs.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.chkMarcarDocs, "Marcar/Desmarcar todos")
        '
        'DGDocumentos
        '
        Me.DGDocumentos.AllowDrag = False
        Me.DGDocumentos.AllowUserToAddRows = False
        Me.DGDocumentos.AllowUserToDeleteRows = False
        Me.DGDocumentos.AllowUserToResizeColumns = False
        Me.DGDocumentos.AllowUserToResizeRows = False
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle3.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGDocumentos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle3
        Me.DGDocumentos.AutoSizeColumnsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGDocumentos.BackgroundColor = System.Drawing.Color.White
        Me.DGDocumentos.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGDocumentos.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Fixed3D
        Me.DGDocumentos.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle4.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle4.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGDocumentos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.DGDocumentos.ColumnHeadersHeight = 26
        Me.DGDocumentos.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgChkSelDoc, Me.dgtNumProcesso, Me.dgtDocumentoMulta, Me.dgtDataDoc, Me.dgtNome, Me.dgtContribuinte, Me.dgtValor, Me.dgDocOrigem, Me.dgtEntOrig, Me.dgImgImprimir, Me.DataGridViewTextBoxColumn1})
        Me.DGDocumentos.CustomTemplate = "TemporarioNovoStyle"
        Me.DGDocumentos.ItemsPerPage = 30
        Me.DGDocumentos.Location = New System.Drawing.Point(13, 65)
        Me.DGDocumentos.Name = "DGDocumentos"
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle5.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(181, Byte), Integer))
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGDocumentos.RowHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.DGDocumentos.RowHeadersVisible = False
        Me.DGDocumentos.RowHeadersWidth = 50
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle6.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGDocumentos.RowsDefaultCellStyle = DataGridViewCellStyle6
        Me.DGDocumentos.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGDocumentos.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGDocumentos.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DGDocumentos.Size = New System.Drawing.Size(888, 292)
        Me.DGDocumentos.TabIndex = 0
        '
        'dgChkSelDoc
        '
        Me.dgChkSelDoc.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgChkSelDoc.HeaderText = " "
        Me.dgChkSelDoc.MinimumWidth = 25
        Me.dgChkSelDoc.Name = "dgChkSelDoc"
        Me.dgChkSelDoc.Width = 25
        '
        'dgtNumProcesso
        '
        Me.dgtNumProcesso.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtNumProcesso.HeaderText = "Nº Proc."
        Me.dgtNumProcesso.MinimumWidth = 65
        Me.dgtNumProcesso.Name = "dgtNumProcesso"
        Me.dgtNumProcesso.Width = 65
        '
        'dgtDataDoc
        '
        Me.dgtDataDoc.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle36.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle36.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtDataDoc.DefaultCellStyle = DataGridViewCellStyle36
        Me.dgtDataDoc.HeaderText = "Data Doc."
        Me.dgtDataDoc.MinimumWidth = 75
        Me.dgtDataDoc.Name = "dgtDataDoc"
        Me.dgtDataDoc.Width = 75
        '
        'dgtNome
        '
        Me.dgtNome.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle37.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle37.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtNome.DefaultCellStyle = DataGridViewCellStyle37
        Me.dgtNome.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtNome.HeaderText = "Nome"
        Me.dgtNome.MinimumWidth = 100
        Me.dgtNome.Name = "dgtNome"
        Me.dgtNome.ReadOnly = True
        Me.dgtNome.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtNome.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgtNome.Width = 150
        '
        'dgtContribuinte
        '
        Me.dgtContribuinte.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle38.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle38.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtContribuinte.DefaultCellStyle = DataGridViewCellStyle38
        Me.dgtContribuinte.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtContribuinte.HeaderText = "NIF"
        Me.dgtContribuinte.MinimumWidth = 70
        Me.dgtContribuinte.Name = "dgtContribuinte"
        Me.dgtContribuinte.ReadOnly = True
        Me.dgtContribuinte.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtContribuinte.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgtContribuinte.Width = 70
        '
        'dgtValor
        '
        Me.dgtValor.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle1.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle1.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtValor.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgtValor.HeaderText = "Valor"
        Me.dgtValor.MinimumWidth = 50
        Me.dgtValor.Name = "dgtValor"
        Me.dgtValor.Width = 80
        '
        'dgDocOrigem
        '
        Me.dgDocOrigem.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgDocOrigem.HeaderText = "Doc. origem"
        Me.dgDocOrigem.MinimumWidth = 90
        Me.dgDocOrigem.Name = "dgDocOrigem"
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
        'TxtTotal
        '
        Me.TxtTotal.AllowDrag = False
        Me.TxtTotal.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.TxtTotal.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.TxtTotal.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.TxtTotal.Location = New System.Drawing.Point(794, 360)
        Me.TxtTotal.Name = "TxtTotal"
        Me.TxtTotal.ReadOnly = True
        Me.TxtTotal.Size = New System.Drawing.Size(107, 20)
        Me.TxtTotal.TabIndex = 1
        Me.TxtTotal.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.CustomTemplate = "LegendasFonteECor LegendasCorPreto"
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(746, 363)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Total"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.CustomTemplate = "LegendasFonteECor LegendasCorPreto"
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(355, 10)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(22, 13)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Procurar"
        '
        'DpDataFim
        '
        Me.DpDataFim.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.[Default]
        Me.DpDataFim.CustomFormat = "dd-MM-yyyy"
        Me.DpDataFim.CustomTemplate = "TemporarioDateTimePicker"
        Me.DpDataFim.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.DpDataFim.Location = New System.Drawing.Point(244, 6)
        Me.DpDataFim.Name = "DpDataFim"
        Me.DpDataFim.Size = New System.Drawing.Size(100, 21)
        Me.DpDataFim.TabIndex = 12
        '
        'DpDataInicio
        '
        Me.DpDataInicio.CalendarFirstDayOfWeek = Gizmox.WebGUI.Forms.Day.[Default]
        Me.DpDataInicio.CustomFormat = "dd-MM-yyyy"
        Me.DpDataInicio.CustomTemplate = "TemporarioDateTimePicker"
        Me.DpDataInicio.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Custom
        Me.DpDataInicio.Location = New System.Drawing.Point(83, 6)
        Me.DpDataInicio.Name = "DpDataInicio"
        Me.DpDataInicio.Size = New System.Drawing.Size(100, 21)
        Me.DpDataInicio.TabIndex = 11
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.CustomTemplate = "TemporarioLegendas"
        Me.Label3.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(189, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 13)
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
        Me.Label2.Location = New System.Drawing.Point(17, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Data início"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dgtEntOrig
        '
        Me.dgtEntOrig.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtEntOrig.HeaderText = "Ent. origem"
        Me.dgtEntOrig.MinimumWidth = 100
        Me.dgtEntOrig.Name = "dgtEntOrig"
        Me.dgtEntOrig.Width = 150
        '
        'btCorrigirSelecionados
        '
        Me.btCorrigirSelecionados.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btCorrigirSelecionados.BackColor = System.Drawing.Color.White
        Me.btCorrigirSelecionados.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btCorrigirSelecionados.ForeColor = System.Drawing.Color.Blue
        Me.btCorrigirSelecionados.Location = New System.Drawing.Point(715, 401)
        Me.btCorrigirSelecionados.Name = "btCorrigirSelecionados"
        Me.btCorrigirSelecionados.Size = New System.Drawing.Size(110, 25)
        Me.btCorrigirSelecionados.TabIndex = 12
        Me.btCorrigirSelecionados.Text = "Corrigir"
        '
        'JRelacaoDocumentosMultas
        '
        Me.Controls.Add(Me.btCorrigirSelecionados)
        Me.Controls.Add(Me.txtCliente)
        Me.Controls.Add(Me.chkMarcarDocs)
        Me.Controls.Add(Me.BtImprimirTodas)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.DpDataInicio)
        Me.Controls.Add(Me.DpDataFim)
        Me.Controls.Add(Me.DGDocumentos)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtTotal)
        Me.Controls.Add(Me.BtRefrescar)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(919, 435)
        Me.Text = "ASSOCIAR DOCUMENTO ORIGEM MULTA"
        CType(Me.DGDocumentos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Private WithEvents DGDocumentos As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgtDataDoc As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtNome As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtContribuinte As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TxtTotal As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents dgImgImprimir As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Private WithEvents BtRefrescar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label8 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtCliente As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents dgtNumProcesso As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtDocumentoMulta As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DpDataFim As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents DpDataInicio As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents dgDocOrigem As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents BtImprimirTodas As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dgChkSelDoc As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents chkMarcarDocs As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents dgtValor As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtEntOrig As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents btCorrigirSelecionados As Gizmox.WebGUI.Forms.Button
End Class
