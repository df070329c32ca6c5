Imports System.Drawing
Imports MilaLia.Core.Web
Imports Gizmox.WebGUI.Forms
Imports Faturacao.API.V1

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlListagemProdutosDeAlunos
    Inherits MilaLia.Core.Web.UserControlBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Visual Basic Form Designer
    Private components As System.ComponentModel.IContainer

    'Note: the Visual Basic form designer requires the following procedure
    'It can be modified using the Visual Basic form designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        btnExcel = New Button
        btnTabela = New Button
        dgLista = New DataGridView()
        dgtAluno = New DataGridViewTextBoxColumn()
        dgtNumProcesso = New DataGridViewTextBoxColumn()
        dgtNIFAluno = New DataGridViewTextBoxColumn()
        dgtResponsavel = New DataGridViewTextBoxColumn()
        dgtNIFResponsavel = New DataGridViewTextBoxColumn()
        dgtParentesco = New DataGridViewTextBoxColumn()
        dgtProduto = New DataGridViewTextBoxColumn()
        dgtValor = New DataGridViewTextBoxColumn()
        ToolTip1 = New ToolTip()
        pnlFiltro = New Panel()
        CmbAnoLetivo = New ComboBox()
        Dim pnlFooter As New FlowLayoutPanel

        Dim lbl As New Label

        pnlFooter.SuspendLayout()
        CType(dgLista, System.ComponentModel.ISupportInitialize).BeginInit()
        pnlFiltro.SuspendLayout()

        SuspendLayout()
        ' 
        ' pnlFooter
        ' 
        pnlFooter.Controls.Add(btnExcel)
        pnlFooter.Controls.Add(btnTabela)
        pnlFooter.Dock = DockStyle.Bottom
        pnlFooter.DockPadding.Left = 10
        pnlFooter.DockPadding.Top = 10
        pnlFooter.Location = New Point(0, 252)
        pnlFooter.Name = "pnlFooter"
        pnlFooter.Padding = New Gizmox.WebGUI.Forms.Padding(10, 10, 0, 0)
        pnlFooter.Size = New Size(476, 45)
        pnlFooter.TabIndex = 0
        ' 
        ' btnExcel
        ' 
        btnExcel.CustomTemplate = "PrintOnGrid"
        btnExcel.Location = New Point(10, 10)
        btnExcel.Margin = New Gizmox.WebGUI.Forms.Padding(0, 0, 5, 0)
        btnExcel.Name = "btnExcel"
        btnExcel.Size = New Size(25, 25)
        btnExcel.TabIndex = 0
        btnExcel.Text = "E"
        ToolTip1.SetToolTip(btnExcel, "Exportar para Excel")
        ' 
        ' btnTabela
        ' 
        btnTabela.CustomTemplate = "BtSoTexto"
        btnTabela.Location = New Point(40, 10)
        btnTabela.Margin = New Gizmox.WebGUI.Forms.Padding(0, 0, 5, 0)
        btnTabela.Name = "btnTabela"
        btnTabela.Size = New Size(25, 25)
        btnTabela.TabIndex = 0
        btnTabela.Text = "T"
        ToolTip1.SetToolTip(btnTabela, "Exportar para tabela na BD")
        ' 
        ' lbl
        ' 
        lbl.CustomTemplate = "TemporarioLegendas LegendasLetrasMaiores"
        lbl.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        lbl.ForeColor = System.Drawing.Color.Blue
        lbl.Location = New System.Drawing.Point(10, 14)
        lbl.Name = "lblAno"
        lbl.Size = New System.Drawing.Size(70, 13)
        lbl.TabIndex = 0
        lbl.Text = "Ano letivo"
        ' 
        ' dgLista
        ' 
        dgLista.AllowDrag = False
        dgLista.AllowUserToAddRows = False
        dgLista.AllowUserToDeleteRows = False
        dgLista.AutoSizeColumnsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnsMode.Fill
        dgLista.ColumnHeadersHeightSizeMode = Gizmox.WebGUI.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        dgLista.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {
            dgtAluno,
            dgtNumProcesso,
            dgtNIFAluno,
            dgtResponsavel,
            dgtNIFResponsavel,
            dgtParentesco,
            dgtProduto,
            dgtValor
        })
        dgLista.CustomTemplate = "TemporarioNovoStyle"
        dgLista.Dock = DockStyle.Fill
        dgLista.Location = New Point(0, 45)
        dgLista.MultiSelect = False
        dgLista.Name = "dgLista"
        dgLista.ReadOnly = True
        dgLista.RowHeadersVisible = False
        dgLista.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        dgLista.ShowCellErrors = False
        dgLista.ShowEditingIcon = False
        dgLista.ShowRowErrors = False
        dgLista.Size = New Size(476, 207)
        dgLista.TabIndex = 1
        ' 
        ' dgtAluno
        ' 
        dgtAluno.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        dgtAluno.DataPropertyName = "Aluno"
        dgtAluno.FillWeight = 168.9941F
        dgtAluno.HeaderText = "Aluno"
        dgtAluno.Name = "dgtAluno"
        dgtAluno.ReadOnly = True
        ' 
        ' dgtNumProcesso
        ' 
        dgtNumProcesso.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        dgtNumProcesso.DataPropertyName = "NumeroProcesso"
        dgtNumProcesso.HeaderText = "Num. Processo"
        dgtNumProcesso.MinimumWidth = 60
        dgtNumProcesso.Name = "dgtNumProcesso"
        dgtNumProcesso.ReadOnly = True
        dgtNumProcesso.Width = 60
        ' 
        ' dgtNIFAluno
        ' 
        dgtNIFAluno.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        dgtNIFAluno.DataPropertyName = "NIF_Aluno"
        dgtNIFAluno.HeaderText = "NIF Aluno"
        dgtNIFAluno.MinimumWidth = 60
        dgtNIFAluno.Name = "dgtNIFAluno"
        dgtNIFAluno.ReadOnly = True
        dgtNIFAluno.Width = 60
        ' 
        ' dgtResponsavel
        ' 
        dgtResponsavel.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        dgtResponsavel.DataPropertyName = "Responsavel"
        dgtResponsavel.FillWeight = 168.9941F
        dgtResponsavel.HeaderText = "Responsável"
        dgtResponsavel.Name = "dgtResponsavel"
        dgtResponsavel.ReadOnly = True
        ' 
        ' dgtNIFResponsavel
        ' 
        dgtNIFResponsavel.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        dgtNIFResponsavel.DataPropertyName = "NIF_Responsavel"
        dgtNIFResponsavel.HeaderText = "NIF Responsável"
        dgtNIFResponsavel.MinimumWidth = 60
        dgtNIFResponsavel.Name = "dgtNIFResponsavel"
        dgtNIFResponsavel.ReadOnly = True
        dgtNIFResponsavel.Width = 60
        ' 
        ' dgtParentesco
        ' 
        dgtParentesco.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        dgtParentesco.DataPropertyName = "Parentesco"
        dgtParentesco.HeaderText = "Parentesco"
        dgtParentesco.MinimumWidth = 75
        dgtParentesco.Name = "dgtParentesco"
        dgtParentesco.ReadOnly = True
        dgtParentesco.Width = 75
        ' 
        ' dgtProduto
        ' 
        dgtProduto.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        dgtProduto.DataPropertyName = "Produto"
        dgtProduto.FillWeight = 84.49704F
        dgtProduto.HeaderText = "Produto"
        dgtProduto.Name = "dgtProduto"
        dgtProduto.ReadOnly = True
        ' 
        ' dgtValor
        ' 
        dgtValor.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        dgtValor.DataPropertyName = "Valor"
        dgtValor.HeaderText = "Valor"
        dgtValor.MinimumWidth = 60
        dgtValor.Name = "dgtValor"
        dgtValor.ReadOnly = True
        dgtValor.Width = 60
        ' 
        ' pnlFiltro
        ' 
        pnlFiltro.Controls.Add(lbl)
        pnlFiltro.Controls.Add(CmbAnoLetivo)
        pnlFiltro.Dock = DockStyle.Top
        pnlFiltro.Location = New Point(0, 0)
        pnlFiltro.Name = "pnlFiltro"
        pnlFiltro.Size = New Size(476, 45)
        pnlFiltro.TabIndex = 2
        ' 
        ' CmbAnoLetivo
        ' 
        CmbAnoLetivo.AllowDrag = False
        CmbAnoLetivo.BorderColor = New BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        CmbAnoLetivo.CustomTemplate = "TemporarioComboBox"
        CmbAnoLetivo.FormattingEnabled = True
        CmbAnoLetivo.Location = New Point(93, 10)
        CmbAnoLetivo.Name = "CmbAnoLetivo"
        CmbAnoLetivo.Size = New Size(121, 21)
        CmbAnoLetivo.TabIndex = 2
        ' 
        ' CtrlListagemProdutosDeAlunos
        ' 
        Controls.Add(dgLista)
        Controls.Add(pnlFiltro)
        Controls.Add(pnlFooter)
        Size = New Size(476, 297)
        pnlFooter.ResumeLayout(False)
        CType(dgLista, System.ComponentModel.ISupportInitialize).EndInit()
        pnlFiltro.ResumeLayout(False)
        ResumeLayout(False)
    End Sub

    Private WithEvents btnExcel As Button
    Private WithEvents dgLista As DataGridView
    Private WithEvents dgtAluno As DataGridViewTextBoxColumn
    Private WithEvents dgtNIFAluno As DataGridViewTextBoxColumn
    Private WithEvents dgtResponsavel As DataGridViewTextBoxColumn
    Private WithEvents dgtNIFResponsavel As DataGridViewTextBoxColumn
    Private WithEvents dgtParentesco As DataGridViewTextBoxColumn
    Private WithEvents dgtProduto As DataGridViewTextBoxColumn
    Private WithEvents ToolTip1 As ToolTip
    Private WithEvents pnlFiltro As Panel
    Private WithEvents CmbAnoLetivo As ComboBox
    Private WithEvents btnTabela As Button
    Friend WithEvents dgtNumProcesso As DataGridViewTextBoxColumn
    Friend WithEvents dgtValor As DataGridViewTextBoxColumn
End Class
