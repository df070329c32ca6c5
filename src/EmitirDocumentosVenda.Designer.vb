' The project's own screen, missing from src (Faturacao.Web.EmitirDocumentosVenda): layout of issuing a
' one-off sales document (client, type, series, date, payment method, lines and total).
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EmitirDocumentosVenda
    Inherits MilaLia.Core.Web.UserControlBase

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.PanelDados = New Gizmox.WebGUI.Forms.Panel()
        Me.lblEntidade = New Gizmox.WebGUI.Forms.Label()
        Me.txtCliente = New Gizmox.WebGUI.Forms.TextBox()
        Me.btProcurarCliente = New Gizmox.WebGUI.Forms.Button()
        Me.lblTipoDoc = New Gizmox.WebGUI.Forms.Label()
        Me.CmbTipoDoc = New Gizmox.WebGUI.Forms.ComboBox()
        Me.lblSerie = New Gizmox.WebGUI.Forms.Label()
        Me.cmbSerie = New Gizmox.WebGUI.Forms.ComboBox()
        Me.lblData = New Gizmox.WebGUI.Forms.Label()
        Me.DpDataDoc = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.lblModoPag = New Gizmox.WebGUI.Forms.Label()
        Me.cmbModoPag = New Gizmox.WebGUI.Forms.ComboBox()
        Me.lblObs = New Gizmox.WebGUI.Forms.Label()
        Me.txtObs = New Gizmox.WebGUI.Forms.TextBox()
        Me.btAdicionarLinha = New Gizmox.WebGUI.Forms.Button()
        Me.btEditarLinha = New Gizmox.WebGUI.Forms.Button()
        Me.btRemoverLinha = New Gizmox.WebGUI.Forms.Button()
        Me.LVLinhas = New Gizmox.WebGUI.Forms.ListView()
        Me.cReferencia = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cDescricao = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cQuantidade = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cPreco = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cDesconto = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cIva = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cTotal = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.PanelRodape = New Gizmox.WebGUI.Forms.Panel()
        Me.lblTotal = New Gizmox.WebGUI.Forms.Label()
        Me.TxtTotal = New Gizmox.WebGUI.Forms.TextBox()
        Me.BtEmitir = New Gizmox.WebGUI.Forms.Button()
        Me.PanelDados.SuspendLayout()
        Me.PanelRodape.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelDados
        '
        Me.PanelDados.Controls.Add(Me.lblEntidade)
        Me.PanelDados.Controls.Add(Me.txtCliente)
        Me.PanelDados.Controls.Add(Me.btProcurarCliente)
        Me.PanelDados.Controls.Add(Me.lblTipoDoc)
        Me.PanelDados.Controls.Add(Me.CmbTipoDoc)
        Me.PanelDados.Controls.Add(Me.lblSerie)
        Me.PanelDados.Controls.Add(Me.cmbSerie)
        Me.PanelDados.Controls.Add(Me.lblData)
        Me.PanelDados.Controls.Add(Me.DpDataDoc)
        Me.PanelDados.Controls.Add(Me.lblModoPag)
        Me.PanelDados.Controls.Add(Me.cmbModoPag)
        Me.PanelDados.Controls.Add(Me.lblObs)
        Me.PanelDados.Controls.Add(Me.txtObs)
        Me.PanelDados.Controls.Add(Me.btAdicionarLinha)
        Me.PanelDados.Controls.Add(Me.btEditarLinha)
        Me.PanelDados.Controls.Add(Me.btRemoverLinha)
        Me.PanelDados.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.PanelDados.Location = New System.Drawing.Point(0, 0)
        Me.PanelDados.Name = "PanelDados"
        Me.PanelDados.Size = New System.Drawing.Size(800, 150)
        Me.PanelDados.TabIndex = 0
        '
        'lblEntidade
        '
        Me.lblEntidade.Location = New System.Drawing.Point(10, 12)
        Me.lblEntidade.Name = "lblEntidade"
        Me.lblEntidade.Size = New System.Drawing.Size(90, 16)
        Me.lblEntidade.TabIndex = 0
        Me.lblEntidade.Text = "Cliente"
        '
        'txtCliente
        '
        Me.txtCliente.Location = New System.Drawing.Point(105, 10)
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.ReadOnly = True
        Me.txtCliente.Size = New System.Drawing.Size(400, 20)
        Me.txtCliente.TabIndex = 1
        '
        'btProcurarCliente
        '
        Me.btProcurarCliente.Location = New System.Drawing.Point(510, 8)
        Me.btProcurarCliente.Name = "btProcurarCliente"
        Me.btProcurarCliente.Size = New System.Drawing.Size(26, 24)
        Me.btProcurarCliente.TabIndex = 2
        Me.btProcurarCliente.Text = "..."
        Me.ToolTip1.SetToolTip(Me.btProcurarCliente, "Escolher o cliente")
        '
        'lblTipoDoc
        '
        Me.lblTipoDoc.Location = New System.Drawing.Point(10, 40)
        Me.lblTipoDoc.Name = "lblTipoDoc"
        Me.lblTipoDoc.Size = New System.Drawing.Size(90, 16)
        Me.lblTipoDoc.TabIndex = 3
        Me.lblTipoDoc.Text = "Tipo documento"
        '
        'CmbTipoDoc
        '
        Me.CmbTipoDoc.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbTipoDoc.Location = New System.Drawing.Point(105, 38)
        Me.CmbTipoDoc.Name = "CmbTipoDoc"
        Me.CmbTipoDoc.Size = New System.Drawing.Size(250, 21)
        Me.CmbTipoDoc.TabIndex = 4
        '
        'lblSerie
        '
        Me.lblSerie.Location = New System.Drawing.Point(370, 40)
        Me.lblSerie.Name = "lblSerie"
        Me.lblSerie.Size = New System.Drawing.Size(40, 16)
        Me.lblSerie.TabIndex = 5
        Me.lblSerie.Text = "Série"
        '
        'cmbSerie
        '
        Me.cmbSerie.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbSerie.Location = New System.Drawing.Point(415, 38)
        Me.cmbSerie.Name = "cmbSerie"
        Me.cmbSerie.Size = New System.Drawing.Size(200, 21)
        Me.cmbSerie.TabIndex = 6
        '
        'lblData
        '
        Me.lblData.Location = New System.Drawing.Point(10, 68)
        Me.lblData.Name = "lblData"
        Me.lblData.Size = New System.Drawing.Size(90, 16)
        Me.lblData.TabIndex = 7
        Me.lblData.Text = "Data"
        '
        'DpDataDoc
        '
        Me.DpDataDoc.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Short
        Me.DpDataDoc.Location = New System.Drawing.Point(105, 66)
        Me.DpDataDoc.Name = "DpDataDoc"
        Me.DpDataDoc.Size = New System.Drawing.Size(110, 21)
        Me.DpDataDoc.TabIndex = 8
        '
        'lblModoPag
        '
        Me.lblModoPag.Location = New System.Drawing.Point(230, 68)
        Me.lblModoPag.Name = "lblModoPag"
        Me.lblModoPag.Size = New System.Drawing.Size(120, 16)
        Me.lblModoPag.TabIndex = 9
        Me.lblModoPag.Text = "Modo de pagamento"
        '
        'cmbModoPag
        '
        Me.cmbModoPag.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbModoPag.Location = New System.Drawing.Point(355, 66)
        Me.cmbModoPag.Name = "cmbModoPag"
        Me.cmbModoPag.Size = New System.Drawing.Size(260, 21)
        Me.cmbModoPag.TabIndex = 10
        '
        'lblObs
        '
        Me.lblObs.Location = New System.Drawing.Point(10, 96)
        Me.lblObs.Name = "lblObs"
        Me.lblObs.Size = New System.Drawing.Size(90, 16)
        Me.lblObs.TabIndex = 11
        Me.lblObs.Text = "Observações"
        '
        'txtObs
        '
        Me.txtObs.Location = New System.Drawing.Point(105, 94)
        Me.txtObs.MaxLength = 300
        Me.txtObs.Name = "txtObs"
        Me.txtObs.Size = New System.Drawing.Size(510, 20)
        Me.txtObs.TabIndex = 12
        '
        'btAdicionarLinha
        '
        Me.btAdicionarLinha.Location = New System.Drawing.Point(10, 120)
        Me.btAdicionarLinha.Name = "btAdicionarLinha"
        Me.btAdicionarLinha.Size = New System.Drawing.Size(26, 25)
        Me.btAdicionarLinha.TabIndex = 13
        Me.btAdicionarLinha.Text = "+"
        Me.ToolTip1.SetToolTip(Me.btAdicionarLinha, "Adicionar linha")
        '
        'btEditarLinha
        '
        Me.btEditarLinha.Location = New System.Drawing.Point(40, 120)
        Me.btEditarLinha.Name = "btEditarLinha"
        Me.btEditarLinha.Size = New System.Drawing.Size(26, 25)
        Me.btEditarLinha.TabIndex = 14
        Me.btEditarLinha.Text = "E"
        Me.ToolTip1.SetToolTip(Me.btEditarLinha, "Editar a linha selecionada")
        '
        'btRemoverLinha
        '
        Me.btRemoverLinha.Location = New System.Drawing.Point(70, 120)
        Me.btRemoverLinha.Name = "btRemoverLinha"
        Me.btRemoverLinha.Size = New System.Drawing.Size(26, 25)
        Me.btRemoverLinha.TabIndex = 15
        Me.btRemoverLinha.Text = "-"
        Me.ToolTip1.SetToolTip(Me.btRemoverLinha, "Remover a linha selecionada")
        '
        'LVLinhas
        '
        Me.LVLinhas.Columns.AddRange(New Gizmox.WebGUI.Forms.ColumnHeader() {Me.cReferencia, Me.cDescricao, Me.cQuantidade, Me.cPreco, Me.cDesconto, Me.cIva, Me.cTotal})
        Me.LVLinhas.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.LVLinhas.FullRowSelect = True
        Me.LVLinhas.Location = New System.Drawing.Point(0, 150)
        Me.LVLinhas.Name = "LVLinhas"
        Me.LVLinhas.Size = New System.Drawing.Size(800, 250)
        Me.LVLinhas.TabIndex = 1
        '
        'cReferencia
        '
        Me.cReferencia.Text = "Referência"
        Me.cReferencia.Width = 100
        '
        'cDescricao
        '
        Me.cDescricao.Text = "Descrição"
        Me.cDescricao.Width = 300
        '
        'cQuantidade
        '
        Me.cQuantidade.Text = "Qtd."
        Me.cQuantidade.Width = 60
        '
        'cPreco
        '
        Me.cPreco.Text = "Preço"
        Me.cPreco.Width = 80
        '
        'cDesconto
        '
        Me.cDesconto.Text = "Desc. %"
        Me.cDesconto.Width = 60
        '
        'cIva
        '
        Me.cIva.Text = "IVA %"
        Me.cIva.Width = 60
        '
        'cTotal
        '
        Me.cTotal.Text = "Total"
        Me.cTotal.Width = 90
        '
        'PanelRodape
        '
        Me.PanelRodape.Controls.Add(Me.lblTotal)
        Me.PanelRodape.Controls.Add(Me.TxtTotal)
        Me.PanelRodape.Controls.Add(Me.BtEmitir)
        Me.PanelRodape.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.PanelRodape.Location = New System.Drawing.Point(0, 400)
        Me.PanelRodape.Name = "PanelRodape"
        Me.PanelRodape.Size = New System.Drawing.Size(800, 35)
        Me.PanelRodape.TabIndex = 2
        '
        'lblTotal
        '
        Me.lblTotal.Location = New System.Drawing.Point(560, 10)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(40, 16)
        Me.lblTotal.TabIndex = 0
        Me.lblTotal.Text = "Total"
        '
        'TxtTotal
        '
        Me.TxtTotal.Location = New System.Drawing.Point(605, 7)
        Me.TxtTotal.Name = "TxtTotal"
        Me.TxtTotal.ReadOnly = True
        Me.TxtTotal.Size = New System.Drawing.Size(100, 20)
        Me.TxtTotal.TabIndex = 1
        '
        'BtEmitir
        '
        Me.BtEmitir.CustomTemplate = "BtGravar_Style"
        Me.BtEmitir.Location = New System.Drawing.Point(715, 5)
        Me.BtEmitir.Name = "BtEmitir"
        Me.BtEmitir.Size = New System.Drawing.Size(26, 25)
        Me.BtEmitir.TabIndex = 2
        Me.BtEmitir.Text = "G"
        Me.ToolTip1.SetToolTip(Me.BtEmitir, "Emitir documento")
        '
        'EmitirDocumentosVenda
        '
        Me.Controls.Add(Me.LVLinhas)
        Me.Controls.Add(Me.PanelRodape)
        Me.Controls.Add(Me.PanelDados)
        Me.Size = New System.Drawing.Size(800, 435)
        Me.PanelDados.ResumeLayout(False)
        Me.PanelRodape.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents PanelDados As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblEntidade As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtCliente As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents btProcurarCliente As Gizmox.WebGUI.Forms.Button
    Friend WithEvents lblTipoDoc As Gizmox.WebGUI.Forms.Label
    Friend WithEvents CmbTipoDoc As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents lblSerie As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cmbSerie As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents lblData As Gizmox.WebGUI.Forms.Label
    Friend WithEvents DpDataDoc As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents lblModoPag As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cmbModoPag As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents lblObs As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtObs As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents btAdicionarLinha As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btEditarLinha As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btRemoverLinha As Gizmox.WebGUI.Forms.Button
    Friend WithEvents LVLinhas As Gizmox.WebGUI.Forms.ListView
    Friend WithEvents cReferencia As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cDescricao As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cQuantidade As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cPreco As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cDesconto As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cIva As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cTotal As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents PanelRodape As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblTotal As Gizmox.WebGUI.Forms.Label
    Friend WithEvents TxtTotal As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents BtEmitir As Gizmox.WebGUI.Forms.Button
End Class
