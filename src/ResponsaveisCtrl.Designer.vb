<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ResponsaveisCtrl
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
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle31 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle42 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle43 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.DGResponsaveis = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtNome = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtNifEnt = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtEmail = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtAluno = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtNumProc = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtParentesco = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtPerc = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtCliente = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtAtivo = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtCodEnt = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtNifFaturacao = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtCriadoEm = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtCriadoPor = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtModificadoEm = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtModificadoPor = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgImgEditar = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.DataGridViewTextBoxColumn1 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.btnPesquisa = New Gizmox.WebGUI.Forms.Button()
        Me.BtExcel = New Gizmox.WebGUI.Forms.Button()
        Me.txtPesquisa = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel2 = New Gizmox.WebGUI.Forms.Panel()
        CType(Me.DGResponsaveis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DGResponsaveis
        '
        Me.DGResponsaveis.AllowDrag = False
        Me.DGResponsaveis.AllowUserToAddRows = False
        Me.DGResponsaveis.AllowUserToDeleteRows = False
        Me.DGResponsaveis.AllowUserToResizeColumns = False
        Me.DGResponsaveis.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Int32), CType(CType(240, Byte), Int32), CType(CType(240, Byte), Int32))
        DataGridViewCellStyle1.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGResponsaveis.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DGResponsaveis.BackgroundColor = System.Drawing.Color.White
        Me.DGResponsaveis.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGResponsaveis.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.DGResponsaveis.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle31.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle31.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle31.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle31.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle31.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle31.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle31.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGResponsaveis.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle31
        Me.DGResponsaveis.ColumnHeadersHeight = 26
        Me.DGResponsaveis.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtNome, Me.dgtNifEnt, Me.dgtEmail, Me.dgtAluno, Me.dgtNumProc, Me.dgtParentesco, Me.dgtPerc, Me.dgtCliente, Me.dgtAtivo, Me.dgtCodEnt, Me.dgtNifFaturacao, Me.dgtCriadoEm, Me.dgtCriadoPor, Me.dgtModificadoEm, Me.dgtModificadoPor, Me.dgImgEditar, Me.DataGridViewTextBoxColumn1})
        Me.DGResponsaveis.CustomTemplate = "TemporarioNovoStyle"
        Me.DGResponsaveis.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.DGResponsaveis.ItemsPerPage = 100
        Me.DGResponsaveis.Location = New System.Drawing.Point(5, 49)
        Me.DGResponsaveis.Name = "DGResponsaveis"
        Me.DGResponsaveis.RowHeadersVisible = False
        Me.DGResponsaveis.RowHeadersWidth = 50
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle2.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Int32), CType(CType(192, Byte), Int32), CType(CType(255, Byte), Int32))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGResponsaveis.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.DGResponsaveis.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGResponsaveis.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DGResponsaveis.Size = New System.Drawing.Size(678, 288)
        Me.DGResponsaveis.TabIndex = 7
        '
        'dgtNome
        '
        Me.dgtNome.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtNome.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgtNome.HeaderText = "Nome"
        Me.dgtNome.Name = "dgtNome"
        Me.dgtNome.ReadOnly = True
        '
        'dgtNifEnt
        '
        Me.dgtNifEnt.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle4.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtNifEnt.DefaultCellStyle = DataGridViewCellStyle4
        Me.dgtNifEnt.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtNifEnt.HeaderText = "Ent. Nif."
        Me.dgtNifEnt.MinimumWidth = 100
        Me.dgtNifEnt.Name = "dgtNifEnt"
        Me.dgtNifEnt.ReadOnly = True
        Me.dgtNifEnt.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtNifEnt.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgtEmail
        '
        Me.dgtEmail.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtEmail.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgtEmail.HeaderText = "Email"
        Me.dgtEmail.Name = "dgtEmail"
        '
        'dgtAluno
        '
        Me.dgtAluno.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle6.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle6.Padding = New Gizmox.WebGUI.Forms.Padding(3, 0, 3, 0)
        Me.dgtAluno.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgtAluno.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtAluno.HeaderText = "Aluno"
        Me.dgtAluno.MinimumWidth = 80
        Me.dgtAluno.Name = "dgtAluno"
        Me.dgtAluno.ReadOnly = True
        Me.dgtAluno.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtAluno.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgtAluno.Width = 80
        '
        'dgtNumProc
        '
        Me.dgtNumProc.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle7.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtNumProc.DefaultCellStyle = DataGridViewCellStyle7
        Me.dgtNumProc.HeaderText = "Num. Proc."
        Me.dgtNumProc.Name = "dgtNumProc"
        Me.dgtNumProc.ReadOnly = True
        Me.dgtNumProc.Width = 80
        '
        'dgtParentesco
        '
        Me.dgtParentesco.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtParentesco.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgtParentesco.HeaderText = "Grau"
        Me.dgtParentesco.MinimumWidth = 70
        Me.dgtParentesco.Name = "dgtParentesco"
        Me.dgtParentesco.ReadOnly = True
        Me.dgtParentesco.Width = 70
        '
        'dgtPerc
        '
        Me.dgtPerc.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtPerc.DefaultCellStyle = DataGridViewCellStyle9
        Me.dgtPerc.HeaderText = "Perc."
        Me.dgtPerc.MinimumWidth = 50
        Me.dgtPerc.Name = "dgtPerc"
        Me.dgtPerc.ReadOnly = True
        Me.dgtPerc.Width = 50
        '
        'dgtCliente
        '
        Me.dgtCliente.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle13.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle13.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtCliente.DefaultCellStyle = DataGridViewCellStyle13
        Me.dgtCliente.HeaderText = "Cliente"
        Me.dgtCliente.MinimumWidth = 50
        Me.dgtCliente.Name = "dgtCliente"
        Me.dgtCliente.ReadOnly = True
        Me.dgtCliente.Width = 50
        '
        'dgtAtivo
        '
        Me.dgtAtivo.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtAtivo.DefaultCellStyle = DataGridViewCellStyle14
        Me.dgtAtivo.HeaderText = "Ativo"
        Me.dgtAtivo.MinimumWidth = 50
        Me.dgtAtivo.Name = "dgtAtivo"
        Me.dgtAtivo.Width = 50
        '
        'dgtCodEnt
        '
        Me.dgtCodEnt.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtCodEnt.DefaultCellStyle = DataGridViewCellStyle15
        Me.dgtCodEnt.HeaderText = "Cod. Ent."
        Me.dgtCodEnt.Name = "dgtCodEnt"
        '
        'dgtNifFaturacao
        '
        Me.dgtNifFaturacao.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtNifFaturacao.DefaultCellStyle = DataGridViewCellStyle16
        Me.dgtNifFaturacao.HeaderText = "NIF Faturação"
        Me.dgtNifFaturacao.Name = "dgtNifFaturacao"
        '
        'dgtCriadoEm
        '
        Me.dgtCriadoEm.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtCriadoEm.DefaultCellStyle = DataGridViewCellStyle17
        Me.dgtCriadoEm.HeaderText = "Criado em"
        Me.dgtCriadoEm.MinimumWidth = 100
        Me.dgtCriadoEm.Name = "dgtCriadoEm"
        Me.dgtCriadoEm.ReadOnly = True
        Me.dgtCriadoEm.Visible = False
        '
        'dgtCriadoPor
        '
        Me.dgtCriadoPor.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtCriadoPor.DefaultCellStyle = DataGridViewCellStyle18
        Me.dgtCriadoPor.HeaderText = "Criado por"
        Me.dgtCriadoPor.MinimumWidth = 100
        Me.dgtCriadoPor.Name = "dgtCriadoPor"
        Me.dgtCriadoPor.ReadOnly = True
        Me.dgtCriadoPor.Visible = False
        '
        'dgtModificadoEm
        '
        Me.dgtModificadoEm.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtModificadoEm.DefaultCellStyle = DataGridViewCellStyle24
        Me.dgtModificadoEm.HeaderText = "Modificado em"
        Me.dgtModificadoEm.MinimumWidth = 100
        Me.dgtModificadoEm.Name = "dgtModificadoEm"
        Me.dgtModificadoEm.ReadOnly = True
        Me.dgtModificadoEm.Visible = False
        '
        'dgtModificadoPor
        '
        Me.dgtModificadoPor.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtModificadoPor.DefaultCellStyle = DataGridViewCellStyle25
        Me.dgtModificadoPor.HeaderText = "Modificado por"
        Me.dgtModificadoPor.MinimumWidth = 100
        Me.dgtModificadoPor.Name = "dgtModificadoPor"
        Me.dgtModificadoPor.ReadOnly = True
        Me.dgtModificadoPor.Visible = False
        '
        'dgImgEditar
        '
        Me.dgImgEditar.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle42.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle42.NullValue = Nothing
        Me.dgImgEditar.DefaultCellStyle = DataGridViewCellStyle42
        Me.dgImgEditar.HeaderText = " "
        Me.dgImgEditar.MinimumWidth = 25
        Me.dgImgEditar.Name = "dgImgEditar"
        Me.dgImgEditar.Width = 25
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle43
        Me.DataGridViewTextBoxColumn1.HeaderText = " "
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        '
        'btnPesquisa
        '
        Me.btnPesquisa.BackColor = System.Drawing.Color.White
        Me.btnPesquisa.CustomTemplate = "Pesquisar"
        Me.btnPesquisa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPesquisa.ForeColor = System.Drawing.Color.Blue
        Me.btnPesquisa.Location = New System.Drawing.Point(527, 7)
        Me.btnPesquisa.Name = "btnPesquisa"
        Me.btnPesquisa.Size = New System.Drawing.Size(25, 25)
        Me.btnPesquisa.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.btnPesquisa, "Pesquisar")
        '
        'BtExcel
        '
        Me.BtExcel.BackColor = System.Drawing.Color.White
        Me.BtExcel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtExcel.ForeColor = System.Drawing.Color.Blue
        Me.BtExcel.Location = New System.Drawing.Point(574, 7)
        Me.BtExcel.Name = "BtExcel"
        Me.BtExcel.Size = New System.Drawing.Size(25, 25)
        Me.BtExcel.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.BtExcel, "Exportar para ficheiro Excel")
        Me.BtExcel.Visible = False
        '
        'txtPesquisa
        '
        Me.txtPesquisa.AllowDrag = False
        Me.txtPesquisa.Location = New System.Drawing.Point(84, 10)
        Me.txtPesquisa.Name = "txtPesquisa"
        Me.txtPesquisa.Size = New System.Drawing.Size(436, 20)
        Me.txtPesquisa.TabIndex = 9
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "TemporarioLegendas LegendasLetrasMaiores"
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(11, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Procurar"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txtPesquisa)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.BtExcel)
        Me.Panel1.Controls.Add(Me.btnPesquisa)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(5, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(678, 46)
        Me.Panel1.TabIndex = 10
        '
        'Panel2
        '
        Me.Panel2.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(5, 337)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(678, 33)
        Me.Panel2.TabIndex = 11
        '
        'ResponsaveisCtrl
        '
        Me.Controls.Add(Me.DGResponsaveis)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.DockPadding.Bottom = 5
        Me.DockPadding.Left = 5
        Me.DockPadding.Right = 5
        Me.DockPadding.Top = 3
        Me.Padding = New Gizmox.WebGUI.Forms.Padding(5, 3, 5, 5)
        Me.Size = New System.Drawing.Size(688, 375)
        CType(Me.DGResponsaveis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents DGResponsaveis As Gizmox.WebGUI.Forms.DataGridView
    Private WithEvents dgtNifEnt As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtAluno As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents dgtNome As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtNumProc As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgImgEditar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents dgtParentesco As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtPerc As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtPesquisa As Gizmox.WebGUI.Forms.TextBox
    Private WithEvents btnPesquisa As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dgtCliente As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents BtExcel As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel2 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents dgtAtivo As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtCodEnt As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtNifFaturacao As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtCriadoEm As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtCriadoPor As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtModificadoEm As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtModificadoPor As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtEmail As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn

End Class
