<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DocumentosSeries
    Inherits MilaLia.Core.Web.UserControlBase

    'UserControl overrides dispose to clean up the component list.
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
        Dim DataGridViewCellStyle8 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.DGTipoDocs = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtDescricao = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtTipo = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtSerie = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgImgEditar = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.dgImgEditarTipo = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.dgImgConfig = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.dgImgRemover = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.DataGridViewTextBoxColumn1 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.btNovoTipoDoc = New Gizmox.WebGUI.Forms.Button()
        Me.btGravar = New Gizmox.WebGUI.Forms.Button()
        Me.Panel2 = New Gizmox.WebGUI.Forms.Panel()
        Me.chkOcultarTipoFAC_RGC = New Gizmox.WebGUI.Forms.CheckBox()
        Me.btVerificarAUL = New Gizmox.WebGUI.Forms.Button()
        CType(Me.DGTipoDocs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'DGTipoDocs
        '
        Me.DGTipoDocs.AllowDrag = False
        Me.DGTipoDocs.AllowUserToAddRows = False
        Me.DGTipoDocs.AllowUserToDeleteRows = False
        Me.DGTipoDocs.AllowUserToResizeColumns = False
        Me.DGTipoDocs.AllowUserToResizeRows = False
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle8.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGTipoDocs.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle8
        Me.DGTipoDocs.BackgroundColor = System.Drawing.Color.White
        Me.DGTipoDocs.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGTipoDocs.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.DGTipoDocs.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle9.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle9.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGTipoDocs.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.DGTipoDocs.ColumnHeadersHeight = 26
        Me.DGTipoDocs.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtDescricao, Me.dgtTipo, Me.dgtSerie, Me.dgImgEditar, Me.dgImgEditarTipo, Me.dgImgConfig, Me.dgImgRemover, Me.DataGridViewTextBoxColumn1})
        Me.DGTipoDocs.CustomTemplate = "TemporarioNovoStyle"
        Me.DGTipoDocs.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.DGTipoDocs.Location = New System.Drawing.Point(0, 0)
        Me.DGTipoDocs.Name = "DGTipoDocs"
        Me.DGTipoDocs.RowHeadersVisible = False
        Me.DGTipoDocs.RowHeadersWidth = 50
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle10.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGTipoDocs.RowsDefaultCellStyle = DataGridViewCellStyle10
        Me.DGTipoDocs.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGTipoDocs.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGTipoDocs.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DGTipoDocs.Size = New System.Drawing.Size(902, 490)
        Me.DGTipoDocs.TabIndex = 7
        Me.DGTipoDocs.UseInternalPaging = False
        '
        'dgtDescricao
        '
        Me.dgtDescricao.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle11.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtDescricao.DefaultCellStyle = DataGridViewCellStyle11
        Me.dgtDescricao.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtDescricao.HeaderText = "Descrição"
        Me.dgtDescricao.MinimumWidth = 200
        Me.dgtDescricao.Name = "dgtDescricao"
        Me.dgtDescricao.ReadOnly = True
        Me.dgtDescricao.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtDescricao.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgtDescricao.Width = 200
        '
        'dgtTipo
        '
        Me.dgtTipo.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtTipo.HeaderText = "Tipo externo"
        Me.dgtTipo.MinimumWidth = 100
        Me.dgtTipo.Name = "dgtTipo"
        Me.dgtTipo.ReadOnly = True
        '
        'dgtSerie
        '
        Me.dgtSerie.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtSerie.HeaderText = "Série por defeito"
        Me.dgtSerie.MinimumWidth = 120
        Me.dgtSerie.Name = "dgtSerie"
        Me.dgtSerie.ReadOnly = True
        Me.dgtSerie.ToolTipText = "Série a usar por defeito"
        Me.dgtSerie.Width = 120
        '
        'dgImgEditar
        '
        Me.dgImgEditar.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgImgEditar.HeaderText = " "
        Me.dgImgEditar.MinimumWidth = 25
        Me.dgImgEditar.Name = "dgImgEditar"
        Me.dgImgEditar.ToolTipText = "Editar dados série"
        Me.dgImgEditar.Width = 25
        '
        'dgImgEditarTipo
        '
        Me.dgImgEditarTipo.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgImgEditarTipo.HeaderText = "Tipo"
        Me.dgImgEditarTipo.MinimumWidth = 40
        Me.dgImgEditarTipo.Name = "dgImgEditarTipo"
        Me.dgImgEditarTipo.ToolTipText = "Editar dados do tipo do documento"
        Me.dgImgEditarTipo.Visible = False
        Me.dgImgEditarTipo.Width = 50
        '
        'dgImgConfig
        '
        Me.dgImgConfig.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgImgConfig.HeaderText = " "
        Me.dgImgConfig.Name = "dgImgConfig"
        Me.dgImgConfig.Visible = False
        Me.dgImgConfig.Width = 25
        '
        'dgImgRemover
        '
        Me.dgImgRemover.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgImgRemover.HeaderText = " "
        Me.dgImgRemover.MinimumWidth = 25
        Me.dgImgRemover.Name = "dgImgRemover"
        Me.dgImgRemover.Visible = False
        Me.dgImgRemover.Width = 25
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.HeaderText = " "
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btNovoTipoDoc)
        Me.Panel1.Controls.Add(Me.DGTipoDocs)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(902, 490)
        Me.Panel1.TabIndex = 8
        '
        'btNovoTipoDoc
        '
        Me.btNovoTipoDoc.BackColor = System.Drawing.Color.White
        Me.btNovoTipoDoc.CustomTemplate = "BtAdicionar_Style"
        Me.btNovoTipoDoc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btNovoTipoDoc.ForeColor = System.Drawing.Color.Blue
        Me.btNovoTipoDoc.Location = New System.Drawing.Point(570, 2)
        Me.btNovoTipoDoc.Name = "btNovoTipoDoc"
        Me.btNovoTipoDoc.Size = New System.Drawing.Size(26, 25)
        Me.btNovoTipoDoc.TabIndex = 12
        Me.btNovoTipoDoc.Text = "+"
        Me.btNovoTipoDoc.Visible = False
        '
        'btGravar
        '
        Me.btGravar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btGravar.BackColor = System.Drawing.Color.White
        Me.btGravar.CustomTemplate = "BtGravar_Style"
        Me.btGravar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btGravar.ForeColor = System.Drawing.Color.Blue
        Me.btGravar.Location = New System.Drawing.Point(876, 0)
        Me.btGravar.Name = "btGravar"
        Me.btGravar.Size = New System.Drawing.Size(26, 25)
        Me.btGravar.TabIndex = 6
        Me.btGravar.Text = "G"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.chkOcultarTipoFAC_RGC)
        Me.Panel2.Controls.Add(Me.btVerificarAUL)
        Me.Panel2.Controls.Add(Me.btGravar)
        Me.Panel2.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 463)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(902, 27)
        Me.Panel2.TabIndex = 9
        '
        'chkOcultarTipoFAC_RGC
        '
        Me.chkOcultarTipoFAC_RGC.CustomTemplate = "TemporarioCheckBox"
        Me.chkOcultarTipoFAC_RGC.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOcultarTipoFAC_RGC.ForeColor = System.Drawing.Color.Blue
        Me.chkOcultarTipoFAC_RGC.Location = New System.Drawing.Point(14, 5)
        Me.chkOcultarTipoFAC_RGC.Name = "chkOcultarTipoFAC_RGC"
        Me.chkOcultarTipoFAC_RGC.Size = New System.Drawing.Size(465, 17)
        Me.chkOcultarTipoFAC_RGC.TabIndex = 9
        Me.chkOcultarTipoFAC_RGC.Text = "Não incluir documentos FAC e RGC como opção para criar documentos"
        Me.chkOcultarTipoFAC_RGC.Visible = False
        '
        'btVerificarAUL
        '
        Me.btVerificarAUL.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btVerificarAUL.BackColor = System.Drawing.Color.White
        Me.btVerificarAUL.CustomTemplate = "BtSoTexto"
        Me.btVerificarAUL.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btVerificarAUL.ForeColor = System.Drawing.Color.Blue
        Me.btVerificarAUL.Location = New System.Drawing.Point(698, 1)
        Me.btVerificarAUL.Name = "btVerificarAUL"
        Me.btVerificarAUL.Size = New System.Drawing.Size(165, 25)
        Me.btVerificarAUL.TabIndex = 6
        Me.btVerificarAUL.Text = "Verificar tipo AUL"
        Me.btVerificarAUL.Visible = False
        '
        'DocumentosSeries
        '
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Size = New System.Drawing.Size(902, 490)
        CType(Me.DGTipoDocs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents DGTipoDocs As Gizmox.WebGUI.Forms.DataGridView
    Private WithEvents dgtDescricao As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtTipo As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtSerie As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgImgEditar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Private WithEvents btGravar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Panel2 As Gizmox.WebGUI.Forms.Panel
    Private WithEvents btVerificarAUL As Gizmox.WebGUI.Forms.Button
    Friend WithEvents chkOcultarTipoFAC_RGC As Gizmox.WebGUI.Forms.CheckBox
    Private WithEvents btNovoTipoDoc As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dgImgEditarTipo As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents dgImgRemover As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents dgImgConfig As Gizmox.WebGUI.Forms.DataGridViewImageColumn
End Class
