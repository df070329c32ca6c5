' The project's own screen, missing from src (Faturacao.Web.LAgenda): layout of the student's payment agenda
' (button bar, grouped list of the lines and totals).
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LAgenda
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
        Me.PanelTopo = New Gizmox.WebGUI.Forms.Panel()
        Me.lblAluno = New Gizmox.WebGUI.Forms.Label()
        Me.BtAdicionar = New Gizmox.WebGUI.Forms.Button()
        Me.BtMultiproduto = New Gizmox.WebGUI.Forms.Button()
        Me.BtSelecionar = New Gizmox.WebGUI.Forms.Button()
        Me.BtEditarLinhaFaturar = New Gizmox.WebGUI.Forms.Button()
        Me.BtEditarAvancado = New Gizmox.WebGUI.Forms.Button()
        Me.BtFaturar = New Gizmox.WebGUI.Forms.Button()
        Me.BtAdiantamento = New Gizmox.WebGUI.Forms.Button()
        Me.BtNotaCredito = New Gizmox.WebGUI.Forms.Button()
        Me.BtNotasCreditoValor = New Gizmox.WebGUI.Forms.Button()
        Me.BtListaNotasCredito = New Gizmox.WebGUI.Forms.Button()
        Me.BtRecibos = New Gizmox.WebGUI.Forms.Button()
        Me.BtDocumentos = New Gizmox.WebGUI.Forms.Button()
        Me.BtDadosDocumento = New Gizmox.WebGUI.Forms.Button()
        Me.BtDesconto = New Gizmox.WebGUI.Forms.Button()
        Me.BtErrosTotais = New Gizmox.WebGUI.Forms.Button()
        Me.BtAtualizar = New Gizmox.WebGUI.Forms.Button()
        Me.LVAgenda = New Gizmox.WebGUI.Forms.ListView()
        Me.cDescricao = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cData = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cLinhas = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cTotal = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cEstado = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.lblTotais = New Gizmox.WebGUI.Forms.Label()
        Me.PanelTopo.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelTopo
        '
        Me.PanelTopo.Controls.Add(Me.BtAdicionar)
        Me.PanelTopo.Controls.Add(Me.BtMultiproduto)
        Me.PanelTopo.Controls.Add(Me.BtSelecionar)
        Me.PanelTopo.Controls.Add(Me.BtEditarLinhaFaturar)
        Me.PanelTopo.Controls.Add(Me.BtEditarAvancado)
        Me.PanelTopo.Controls.Add(Me.BtFaturar)
        Me.PanelTopo.Controls.Add(Me.BtAdiantamento)
        Me.PanelTopo.Controls.Add(Me.BtNotaCredito)
        Me.PanelTopo.Controls.Add(Me.BtNotasCreditoValor)
        Me.PanelTopo.Controls.Add(Me.BtListaNotasCredito)
        Me.PanelTopo.Controls.Add(Me.BtRecibos)
        Me.PanelTopo.Controls.Add(Me.BtDocumentos)
        Me.PanelTopo.Controls.Add(Me.BtDadosDocumento)
        Me.PanelTopo.Controls.Add(Me.BtDesconto)
        Me.PanelTopo.Controls.Add(Me.BtErrosTotais)
        Me.PanelTopo.Controls.Add(Me.BtAtualizar)
        Me.PanelTopo.Controls.Add(Me.lblAluno)
        Me.PanelTopo.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.PanelTopo.Location = New System.Drawing.Point(0, 0)
        Me.PanelTopo.Name = "PanelTopo"
        Me.PanelTopo.Size = New System.Drawing.Size(832, 54)
        Me.PanelTopo.TabIndex = 0
        '
        'lblAluno
        '
        Me.lblAluno.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAluno.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(122, Byte), Integer))
        Me.lblAluno.Location = New System.Drawing.Point(5, 4)
        Me.lblAluno.Name = "lblAluno"
        Me.lblAluno.Size = New System.Drawing.Size(800, 16)
        Me.lblAluno.TabIndex = 0
        Me.lblAluno.Text = "Agenda de pagamentos"
        '
        'BtAdicionar
        '
        Me.BtAdicionar.Location = New System.Drawing.Point(5, 24)
        Me.BtAdicionar.Name = "BtAdicionar"
        Me.BtAdicionar.Size = New System.Drawing.Size(26, 25)
        Me.BtAdicionar.TabIndex = 1
        Me.BtAdicionar.Text = "+"
        Me.ToolTip1.SetToolTip(Me.BtAdicionar, "Adicionar linha à agenda")
        '
        'BtMultiproduto
        '
        Me.BtMultiproduto.Location = New System.Drawing.Point(35, 24)
        Me.BtMultiproduto.Name = "BtMultiproduto"
        Me.BtMultiproduto.Size = New System.Drawing.Size(26, 25)
        Me.BtMultiproduto.TabIndex = 2
        Me.BtMultiproduto.Text = "M"
        Me.ToolTip1.SetToolTip(Me.BtMultiproduto, "Adicionar vários produtos")
        '
        'BtSelecionar
        '
        Me.BtSelecionar.Location = New System.Drawing.Point(65, 24)
        Me.BtSelecionar.Name = "BtSelecionar"
        Me.BtSelecionar.Size = New System.Drawing.Size(26, 25)
        Me.BtSelecionar.TabIndex = 3
        Me.BtSelecionar.Text = "S"
        Me.ToolTip1.SetToolTip(Me.BtSelecionar, "Marcar / desmarcar as linhas para faturar")
        '
        'BtEditarLinhaFaturar
        '
        Me.BtEditarLinhaFaturar.Location = New System.Drawing.Point(95, 24)
        Me.BtEditarLinhaFaturar.Name = "BtEditarLinhaFaturar"
        Me.BtEditarLinhaFaturar.Size = New System.Drawing.Size(26, 25)
        Me.BtEditarLinhaFaturar.TabIndex = 4
        Me.BtEditarLinhaFaturar.Text = "L"
        Me.ToolTip1.SetToolTip(Me.BtEditarLinhaFaturar, "Editar a linha marcada antes de faturar")
        '
        'BtEditarAvancado
        '
        Me.BtEditarAvancado.Location = New System.Drawing.Point(125, 24)
        Me.BtEditarAvancado.Name = "BtEditarAvancado"
        Me.BtEditarAvancado.Size = New System.Drawing.Size(26, 25)
        Me.BtEditarAvancado.TabIndex = 5
        Me.BtEditarAvancado.Text = "E"
        Me.ToolTip1.SetToolTip(Me.BtEditarAvancado, "Edição avançada da linha marcada")
        '
        'BtFaturar
        '
        Me.BtFaturar.Location = New System.Drawing.Point(155, 24)
        Me.BtFaturar.Name = "BtFaturar"
        Me.BtFaturar.Size = New System.Drawing.Size(26, 25)
        Me.BtFaturar.TabIndex = 6
        Me.BtFaturar.Text = "F"
        Me.ToolTip1.SetToolTip(Me.BtFaturar, "Faturar as linhas marcadas")
        '
        'BtAdiantamento
        '
        Me.BtAdiantamento.Location = New System.Drawing.Point(185, 24)
        Me.BtAdiantamento.Name = "BtAdiantamento"
        Me.BtAdiantamento.Size = New System.Drawing.Size(30, 25)
        Me.BtAdiantamento.TabIndex = 7
        Me.BtAdiantamento.Text = "AD"
        Me.ToolTip1.SetToolTip(Me.BtAdiantamento, "Fatura de adiantamento")
        '
        'BtNotaCredito
        '
        Me.BtNotaCredito.Location = New System.Drawing.Point(219, 24)
        Me.BtNotaCredito.Name = "BtNotaCredito"
        Me.BtNotaCredito.Size = New System.Drawing.Size(30, 25)
        Me.BtNotaCredito.TabIndex = 8
        Me.BtNotaCredito.Text = "NC"
        Me.ToolTip1.SetToolTip(Me.BtNotaCredito, "Emitir nota de crédito / débito")
        '
        'BtNotasCreditoValor
        '
        Me.BtNotasCreditoValor.Location = New System.Drawing.Point(253, 24)
        Me.BtNotasCreditoValor.Name = "BtNotasCreditoValor"
        Me.BtNotasCreditoValor.Size = New System.Drawing.Size(30, 25)
        Me.BtNotasCreditoValor.TabIndex = 9
        Me.BtNotasCreditoValor.Text = "NV"
        Me.ToolTip1.SetToolTip(Me.BtNotasCreditoValor, "Notas de crédito de valor fixo")
        '
        'BtListaNotasCredito
        '
        Me.BtListaNotasCredito.Location = New System.Drawing.Point(287, 24)
        Me.BtListaNotasCredito.Name = "BtListaNotasCredito"
        Me.BtListaNotasCredito.Size = New System.Drawing.Size(30, 25)
        Me.BtListaNotasCredito.TabIndex = 10
        Me.BtListaNotasCredito.Text = "LN"
        Me.ToolTip1.SetToolTip(Me.BtListaNotasCredito, "Notas de crédito da agenda")
        '
        'BtRecibos
        '
        Me.BtRecibos.Location = New System.Drawing.Point(321, 24)
        Me.BtRecibos.Name = "BtRecibos"
        Me.BtRecibos.Size = New System.Drawing.Size(26, 25)
        Me.BtRecibos.TabIndex = 11
        Me.BtRecibos.Text = "R"
        Me.ToolTip1.SetToolTip(Me.BtRecibos, "Recibos da agenda")
        '
        'BtDocumentos
        '
        Me.BtDocumentos.Location = New System.Drawing.Point(351, 24)
        Me.BtDocumentos.Name = "BtDocumentos"
        Me.BtDocumentos.Size = New System.Drawing.Size(26, 25)
        Me.BtDocumentos.TabIndex = 12
        Me.BtDocumentos.Text = "D"
        Me.ToolTip1.SetToolTip(Me.BtDocumentos, "Gestão de documentos do aluno")
        '
        'BtDadosDocumento
        '
        Me.BtDadosDocumento.Location = New System.Drawing.Point(381, 24)
        Me.BtDadosDocumento.Name = "BtDadosDocumento"
        Me.BtDadosDocumento.Size = New System.Drawing.Size(30, 25)
        Me.BtDadosDocumento.TabIndex = 13
        Me.BtDadosDocumento.Text = "DD"
        Me.ToolTip1.SetToolTip(Me.BtDadosDocumento, "Dados do documento selecionado")
        '
        'BtDesconto
        '
        Me.BtDesconto.Location = New System.Drawing.Point(415, 24)
        Me.BtDesconto.Name = "BtDesconto"
        Me.BtDesconto.Size = New System.Drawing.Size(26, 25)
        Me.BtDesconto.TabIndex = 14
        Me.BtDesconto.Text = "%"
        Me.ToolTip1.SetToolTip(Me.BtDesconto, "Tipo de desconto do aluno")
        '
        'BtErrosTotais
        '
        Me.BtErrosTotais.Location = New System.Drawing.Point(445, 24)
        Me.BtErrosTotais.Name = "BtErrosTotais"
        Me.BtErrosTotais.Size = New System.Drawing.Size(26, 25)
        Me.BtErrosTotais.TabIndex = 15
        Me.BtErrosTotais.Text = "T"
        Me.ToolTip1.SetToolTip(Me.BtErrosTotais, "Linhas com valores diferentes do total do documento")
        '
        'BtAtualizar
        '
        Me.BtAtualizar.Location = New System.Drawing.Point(475, 24)
        Me.BtAtualizar.Name = "BtAtualizar"
        Me.BtAtualizar.Size = New System.Drawing.Size(26, 25)
        Me.BtAtualizar.TabIndex = 16
        Me.BtAtualizar.Text = "@"
        Me.ToolTip1.SetToolTip(Me.BtAtualizar, "Atualizar")
        '
        'LVAgenda
        '
        Me.LVAgenda.Columns.AddRange(New Gizmox.WebGUI.Forms.ColumnHeader() {Me.cDescricao, Me.cData, Me.cLinhas, Me.cTotal, Me.cEstado})
        Me.LVAgenda.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.LVAgenda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LVAgenda.FullRowSelect = True
        Me.LVAgenda.Location = New System.Drawing.Point(0, 54)
        Me.LVAgenda.Name = "LVAgenda"
        Me.LVAgenda.ShowItemToolTips = True
        Me.LVAgenda.Size = New System.Drawing.Size(832, 321)
        Me.LVAgenda.TabIndex = 20
        '
        'cDescricao
        '
        Me.cDescricao.Text = "Produto / Documento"
        Me.cDescricao.Width = 400
        '
        'cData
        '
        Me.cData.Text = "Data"
        Me.cData.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        Me.cData.Width = 90
        '
        'cLinhas
        '
        Me.cLinhas.Text = "Linhas"
        Me.cLinhas.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        Me.cLinhas.Width = 60
        '
        'cTotal
        '
        Me.cTotal.Text = "Total"
        Me.cTotal.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Right
        Me.cTotal.Width = 100
        '
        'cEstado
        '
        Me.cEstado.Text = "Estado"
        Me.cEstado.Width = 120
        '
        'lblTotais
        '
        Me.lblTotais.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.lblTotais.Location = New System.Drawing.Point(0, 375)
        Me.lblTotais.Name = "lblTotais"
        Me.lblTotais.Size = New System.Drawing.Size(832, 20)
        Me.lblTotais.TabIndex = 21
        Me.lblTotais.Text = ""
        '
        'LAgenda
        '
        Me.Controls.Add(Me.LVAgenda)
        Me.Controls.Add(Me.lblTotais)
        Me.Controls.Add(Me.PanelTopo)
        Me.Size = New System.Drawing.Size(832, 395)
        Me.PanelTopo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents PanelTopo As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblAluno As Gizmox.WebGUI.Forms.Label
    Friend WithEvents BtAdicionar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents BtMultiproduto As Gizmox.WebGUI.Forms.Button
    Friend WithEvents BtSelecionar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents BtEditarLinhaFaturar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents BtEditarAvancado As Gizmox.WebGUI.Forms.Button
    Friend WithEvents BtFaturar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents BtAdiantamento As Gizmox.WebGUI.Forms.Button
    Friend WithEvents BtNotaCredito As Gizmox.WebGUI.Forms.Button
    Friend WithEvents BtNotasCreditoValor As Gizmox.WebGUI.Forms.Button
    Friend WithEvents BtListaNotasCredito As Gizmox.WebGUI.Forms.Button
    Friend WithEvents BtRecibos As Gizmox.WebGUI.Forms.Button
    Friend WithEvents BtDocumentos As Gizmox.WebGUI.Forms.Button
    Friend WithEvents BtDadosDocumento As Gizmox.WebGUI.Forms.Button
    Friend WithEvents BtDesconto As Gizmox.WebGUI.Forms.Button
    Friend WithEvents BtErrosTotais As Gizmox.WebGUI.Forms.Button
    Friend WithEvents BtAtualizar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents LVAgenda As Gizmox.WebGUI.Forms.ListView
    Friend WithEvents cDescricao As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cData As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cLinhas As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cTotal As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cEstado As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents lblTotais As Gizmox.WebGUI.Forms.Label
End Class
