<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class JResultadosFaturacao
    Inherits MilaLia.Core.Web.FormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(disposing As Boolean)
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle10 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtImprimirTodos = New Gizmox.WebGUI.Forms.Button()
        Me.chkA5 = New Gizmox.WebGUI.Forms.CheckBox()
        Me.chkComLogotipo = New Gizmox.WebGUI.Forms.CheckBox()
        Me.BtEnviarEmail = New Gizmox.WebGUI.Forms.Button()
        Me.ChkSelTodos = New Gizmox.WebGUI.Forms.CheckBox()
        Me.DGResultados = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtEntidade = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtNif = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtMensagem = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgTDocumento = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtEmail = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgImgStatus = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.dgImgImprimir = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.dgChkSelDoc = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.txtDe = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtMensagem = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtAssunto = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.GroupBox1 = New Gizmox.WebGUI.Forms.GroupBox()
        Me.btGerarRefe = New Gizmox.WebGUI.Forms.Button()
        CType(Me.DGResultados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtImprimirTodos
        '
        Me.BtImprimirTodos.BackColor = System.Drawing.Color.White
        Me.BtImprimirTodos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtImprimirTodos.ForeColor = System.Drawing.Color.Blue
        Me.BtImprimirTodos.Location = New System.Drawing.Point(762, 348)
        Me.BtImprimirTodos.Name = "BtImprimirTodos"
        Me.BtImprimirTodos.Size = New System.Drawing.Size(26, 25)
        Me.BtImprimirTodos.TabIndex = 12
        Me.BtImprimirTodos.Text = "I"
        Me.ToolTip1.SetToolTip(Me.BtImprimirTodos, "Imprimir Todos")
        '
        'chkA5
        '
        Me.chkA5.CustomTemplate = "TemporarioCheckBox"
        Me.chkA5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkA5.ForeColor = System.Drawing.Color.Blue
        Me.chkA5.Location = New System.Drawing.Point(580, 348)
        Me.chkA5.Name = "chkA5"
        Me.chkA5.Size = New System.Drawing.Size(138, 17)
        Me.chkA5.TabIndex = 7
        Me.chkA5.Text = "Formato A5"
        Me.ToolTip1.SetToolTip(Me.chkA5, "Para documentos do tipo (Fatura, Nota de crédito)")
        Me.chkA5.Visible = False
        '
        'chkComLogotipo
        '
        Me.chkComLogotipo.Checked = True
        Me.chkComLogotipo.CheckState = Gizmox.WebGUI.Forms.CheckState.Checked
        Me.chkComLogotipo.CustomTemplate = "TemporarioCheckBox"
        Me.chkComLogotipo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkComLogotipo.ForeColor = System.Drawing.Color.Blue
        Me.chkComLogotipo.Location = New System.Drawing.Point(437, 348)
        Me.chkComLogotipo.Name = "chkComLogotipo"
        Me.chkComLogotipo.Size = New System.Drawing.Size(105, 17)
        Me.chkComLogotipo.TabIndex = 7
        Me.chkComLogotipo.Text = "Com Logotipo"
        Me.ToolTip1.SetToolTip(Me.chkComLogotipo, "Imprimir com Logotipo")
        '
        'BtEnviarEmail
        '
        Me.BtEnviarEmail.BackColor = System.Drawing.Color.White
        Me.BtEnviarEmail.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtEnviarEmail.ForeColor = System.Drawing.Color.Blue
        Me.BtEnviarEmail.Location = New System.Drawing.Point(736, 348)
        Me.BtEnviarEmail.Name = "BtEnviarEmail"
        Me.BtEnviarEmail.Size = New System.Drawing.Size(26, 25)
        Me.BtEnviarEmail.TabIndex = 12
        Me.BtEnviarEmail.Text = "E"
        Me.ToolTip1.SetToolTip(Me.BtEnviarEmail, "Enviar Documentos de venda para Email")
        '
        'ChkSelTodos
        '
        Me.ChkSelTodos.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.ChkSelTodos.Checked = True
        Me.ChkSelTodos.CheckState = Gizmox.WebGUI.Forms.CheckState.Checked
        Me.ChkSelTodos.CustomTemplate = "TemporarioCheckBox"
        Me.ChkSelTodos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkSelTodos.ForeColor = System.Drawing.Color.Blue
        Me.ChkSelTodos.Location = New System.Drawing.Point(762, 19)
        Me.ChkSelTodos.Name = "ChkSelTodos"
        Me.ChkSelTodos.Size = New System.Drawing.Size(26, 21)
        Me.ChkSelTodos.TabIndex = 7
        Me.ChkSelTodos.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.ChkSelTodos, "Selecionar documentos")
        '
        'DGResultados
        '
        Me.DGResultados.AllowDrag = False
        Me.DGResultados.AllowUserToAddRows = False
        Me.DGResultados.AllowUserToDeleteRows = False
        Me.DGResultados.AllowUserToResizeColumns = False
        Me.DGResultados.AllowUserToResizeRows = False
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle10.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGResultados.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle10
        Me.DGResultados.AutoSizeColumnsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGResultados.AutoSizeRowsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DGResultados.BackgroundColor = System.Drawing.Color.White
        Me.DGResultados.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(CType(System.Drawing.Color.Gainsboro, System.Drawing.Color))
        Me.DGResultados.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.DGResultados.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle11.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle11.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGResultados.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.DGResultados.ColumnHeadersHeight = 26
        Me.DGResultados.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtEntidade, Me.dgtNif, Me.dgtMensagem, Me.dgTDocumento, Me.dgtEmail, Me.dgImgStatus, Me.dgImgImprimir, Me.dgChkSelDoc, Me.DataGridViewTextBoxColumn1})
        Me.DGResultados.CustomTemplate = "TemporarioNovoStyle"
        Me.DGResultados.ItemsPerPage = 100
        Me.DGResultados.Location = New System.Drawing.Point(5, 19)
        Me.DGResultados.Name = "DGResultados"
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle12.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle12.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(181, Byte), Integer))
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGResultados.RowHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.DGResultados.RowHeadersVisible = False
        Me.DGResultados.RowHeadersWidth = 50
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle13.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGResultados.RowsDefaultCellStyle = DataGridViewCellStyle13
        Me.DGResultados.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGResultados.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DGResultados.Size = New System.Drawing.Size(783, 163)
        Me.DGResultados.TabIndex = 0
        '
        'dgtEntidade
        '
        Me.dgtEntidade.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtEntidade.HeaderText = "Nome"
        Me.dgtEntidade.MinimumWidth = 150
        Me.dgtEntidade.Name = "dgtEntidade"
        Me.dgtEntidade.ReadOnly = True
        Me.dgtEntidade.Width = 150
        '
        'dgtNif
        '
        Me.dgtNif.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtNif.HeaderText = "NIF"
        Me.dgtNif.MinimumWidth = 80
        Me.dgtNif.Name = "dgtNif"
        Me.dgtNif.ReadOnly = True
        Me.dgtNif.Width = 80
        '
        'dgtMensagem
        '
        Me.dgtMensagem.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle14.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle14.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtMensagem.DefaultCellStyle = DataGridViewCellStyle14
        Me.dgtMensagem.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtMensagem.HeaderText = "Mensagem"
        Me.dgtMensagem.MinimumWidth = 230
        Me.dgtMensagem.Name = "dgtMensagem"
        Me.dgtMensagem.ReadOnly = True
        Me.dgtMensagem.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtMensagem.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgtMensagem.Width = 230
        '
        'dgTDocumento
        '
        Me.dgTDocumento.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgTDocumento.HeaderText = "Documento"
        Me.dgTDocumento.MinimumWidth = 80
        Me.dgTDocumento.Name = "dgTDocumento"
        Me.dgTDocumento.ReadOnly = True
        Me.dgTDocumento.Width = 80
        '
        'dgtEmail
        '
        Me.dgtEmail.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtEmail.HeaderText = "E-mail"
        Me.dgtEmail.MinimumWidth = 140
        Me.dgtEmail.Name = "dgtEmail"
        Me.dgtEmail.Width = 140
        '
        'dgImgStatus
        '
        Me.dgImgStatus.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgImgStatus.HeaderText = " "
        Me.dgImgStatus.MinimumWidth = 25
        Me.dgImgStatus.Name = "dgImgStatus"
        Me.dgImgStatus.Width = 25
        '
        'dgImgImprimir
        '
        Me.dgImgImprimir.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgImgImprimir.HeaderText = " "
        Me.dgImgImprimir.MinimumWidth = 25
        Me.dgImgImprimir.Name = "dgImgImprimir"
        Me.dgImgImprimir.Width = 25
        '
        'dgChkSelDoc
        '
        Me.dgChkSelDoc.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgChkSelDoc.HeaderText = " "
        Me.dgChkSelDoc.MinimumWidth = 25
        Me.dgChkSelDoc.Name = "dgChkSelDoc"
        Me.dgChkSelDoc.ToolTipText = "Selecionar"
        Me.dgChkSelDoc.Width = 25
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn1.HeaderText = " "
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Width = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.CustomTemplate = "LegendasFonteECor LegendasCorPreto"
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(13, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(22, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "De"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.CustomTemplate = "LegendasFonteECor LegendasCorPreto"
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(13, 79)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(69, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Mensagem"
        '
        'txtDe
        '
        Me.txtDe.AllowDrag = False
        Me.txtDe.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(CType(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color))
        Me.txtDe.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtDe.Location = New System.Drawing.Point(95, 24)
        Me.txtDe.Name = "txtDe"
        Me.txtDe.Size = New System.Drawing.Size(274, 20)
        Me.txtDe.TabIndex = 1
        '
        'txtMensagem
        '
        Me.txtMensagem.AllowDrag = False
        Me.txtMensagem.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(CType(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color))
        Me.txtMensagem.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtMensagem.Location = New System.Drawing.Point(95, 76)
        Me.txtMensagem.Multiline = True
        Me.txtMensagem.Name = "txtMensagem"
        Me.txtMensagem.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.txtMensagem.Size = New System.Drawing.Size(670, 60)
        Me.txtMensagem.TabIndex = 1
        '
        'txtAssunto
        '
        Me.txtAssunto.AllowDrag = False
        Me.txtAssunto.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(CType(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color))
        Me.txtAssunto.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtAssunto.Location = New System.Drawing.Point(95, 50)
        Me.txtAssunto.Name = "txtAssunto"
        Me.txtAssunto.Size = New System.Drawing.Size(274, 20)
        Me.txtAssunto.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.CustomTemplate = "LegendasFonteECor LegendasCorPreto"
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(13, 53)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Assunto"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtDe)
        Me.GroupBox1.Controls.Add(Me.txtMensagem)
        Me.GroupBox1.Controls.Add(Me.txtAssunto)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.GroupBox1.Location = New System.Drawing.Point(7, 189)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(781, 147)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Email"
        '
        'btGerarRefe
        '
        Me.btGerarRefe.BackColor = System.Drawing.Color.White
        Me.btGerarRefe.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btGerarRefe.ForeColor = System.Drawing.Color.Blue
        Me.btGerarRefe.Location = New System.Drawing.Point(7, 348)
        Me.btGerarRefe.Name = "btGerarRefe"
        Me.btGerarRefe.Size = New System.Drawing.Size(193, 25)
        Me.btGerarRefe.TabIndex = 12
        Me.btGerarRefe.Text = "Gerar referências"
        Me.btGerarRefe.Visible = False
        '
        'JResultadosFaturacao
        '
        Me.Controls.Add(Me.btGerarRefe)
        Me.Controls.Add(Me.ChkSelTodos)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BtEnviarEmail)
        Me.Controls.Add(Me.chkComLogotipo)
        Me.Controls.Add(Me.chkA5)
        Me.Controls.Add(Me.BtImprimirTodos)
        Me.Controls.Add(Me.DGResultados)
        Me.CustomTemplate = "PopUpMove"
        Me.DockPadding.All = 5
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.Size = New System.Drawing.Size(801, 386)
        Me.Text = "RESULTADOS"
        CType(Me.DGResultados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Private WithEvents DGResultados As Gizmox.WebGUI.Forms.DataGridView
    Private WithEvents dgtMensagem As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgImgStatus As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents dgtEntidade As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtNif As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgTDocumento As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgImgImprimir As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Private WithEvents BtImprimirTodos As Gizmox.WebGUI.Forms.Button
    Friend WithEvents chkA5 As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents chkComLogotipo As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents DataGridViewTextBoxColumn1 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents BtEnviarEmail As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dgChkSelDoc As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtDe As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtMensagem As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtAssunto As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents GroupBox1 As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents dgtEmail As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ChkSelTodos As Gizmox.WebGUI.Forms.CheckBox
    Private WithEvents btGerarRefe As Gizmox.WebGUI.Forms.Button
End Class
