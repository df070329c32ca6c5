<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class configuracoesGerais
    Inherits MilaLia.Core.Web.UserControlBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(configuracoesGerais))
        Dim DataGridViewCellStyle7 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.GroupBox1 = New Gizmox.WebGUI.Forms.GroupBox()
        Me.rbNao = New Gizmox.WebGUI.Forms.RadioButton()
        Me.rbSim = New Gizmox.WebGUI.Forms.RadioButton()
        Me.btGravarConfGerais = New Gizmox.WebGUI.Forms.Button()
        Me.Panel3 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.GroupBox4 = New Gizmox.WebGUI.Forms.GroupBox()
        Me.cmbTipoDocDef = New Gizmox.WebGUI.Forms.ComboBox()
        Me.chkImprimirAnoTurma = New Gizmox.WebGUI.Forms.CheckBox()
        Me.grpTipoDesconto = New Gizmox.WebGUI.Forms.GroupBox()
        Me.rdDescontoTabela = New Gizmox.WebGUI.Forms.RadioButton()
        Me.btConfigDescontos = New Gizmox.WebGUI.Forms.Button()
        Me.rdDescontoPlano = New Gizmox.WebGUI.Forms.RadioButton()
        Me.btListaIBAN = New Gizmox.WebGUI.Forms.Button()
        Me.chkNaoIncluirObsRespNoDoc = New Gizmox.WebGUI.Forms.CheckBox()
        Me.chkExigirContaBancaria = New Gizmox.WebGUI.Forms.CheckBox()
        Me.grpMBWay = New Gizmox.WebGUI.Forms.GroupBox()
        Me.chkMBwayServicoAtivo = New Gizmox.WebGUI.Forms.CheckBox()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.txtMBWayKey = New Gizmox.WebGUI.Forms.TextBox()
        Me.chkGerarCobranca = New Gizmox.WebGUI.Forms.CheckBox()
        Me.pnlUsarNumProcessoCodCliente = New Gizmox.WebGUI.Forms.Panel()
        Me.btObterArred = New Gizmox.WebGUI.Forms.Button()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.txtArredDec = New Gizmox.WebGUI.Forms.TextBox()
        Me.chkUsarNumProcessoCodCliente = New Gizmox.WebGUI.Forms.CheckBox()
        Me.pnlSIGE = New Gizmox.WebGUI.Forms.Panel()
        Me.chkMostrarNumProcDocumentos = New Gizmox.WebGUI.Forms.CheckBox()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.txtSigeUrl = New Gizmox.WebGUI.Forms.TextBox()
        Me.lblAgrupamentoSige = New Gizmox.WebGUI.Forms.Label()
        Me.cmbAgrupamentoSige = New Gizmox.WebGUI.Forms.ComboBox()
        Me.GroupBox3 = New Gizmox.WebGUI.Forms.GroupBox()
        Me.CmbModoPag = New Gizmox.WebGUI.Forms.ComboBox()
        Me.GroupBox2 = New Gizmox.WebGUI.Forms.GroupBox()
        Me.pnlIBANdedicado = New Gizmox.WebGUI.Forms.Panel()
        Me.btGravarIBANdedicado = New Gizmox.WebGUI.Forms.Button()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.TextBox2 = New Gizmox.WebGUI.Forms.TextBox()
        Me.TextBox1 = New Gizmox.WebGUI.Forms.TextBox()
        Me.chkUtilizarIBANdedicado = New Gizmox.WebGUI.Forms.CheckBox()
        Me.Label10 = New Gizmox.WebGUI.Forms.Label()
        Me.txtIBANDedicado = New Gizmox.WebGUI.Forms.TextBox()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.btBaixo = New Gizmox.WebGUI.Forms.Button()
        Me.btCima = New Gizmox.WebGUI.Forms.Button()
        Me.grpOrdemModosPamamento = New Gizmox.WebGUI.Forms.GroupBox()
        Me.DGOrdemModoPag = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtDescricao = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.chkUsarAdiantamentos = New Gizmox.WebGUI.Forms.CheckBox()
        Me.pnlConfigAdiantamentos = New Gizmox.WebGUI.Forms.Panel()
        Me.btGravarConfAdiantamento = New Gizmox.WebGUI.Forms.Button()
        Me.btConfContasBancos = New Gizmox.WebGUI.Forms.Button()
        Me.Panel2 = New Gizmox.WebGUI.Forms.Panel()
        Me.pnlConfRefenenciasMB = New Gizmox.WebGUI.Forms.GroupBox()
        Me.cmbModoPagPreInsc = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label7 = New Gizmox.WebGUI.Forms.Label()
        Me.Label6 = New Gizmox.WebGUI.Forms.Label()
        Me.CmbTipoDocPreInsc = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label13 = New Gizmox.WebGUI.Forms.Label()
        Me.cmbSeriePreInsc = New Gizmox.WebGUI.Forms.ComboBox()
        Me.chkUsaRefeMB_PreInsc = New Gizmox.WebGUI.Forms.CheckBox()
        Me.txtUrlAlunos = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label5 = New Gizmox.WebGUI.Forms.Label()
        Me.lblURLalunos = New Gizmox.WebGUI.Forms.Label()
        Me.btGravarConfPreInsc = New Gizmox.WebGUI.Forms.Button()
        Me.cmbProdPreInscricao = New Gizmox.WebGUI.Forms.ComboBox()
        Me.dgChkOcultar = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.grpTipoDesconto.SuspendLayout()
        Me.grpMBWay.SuspendLayout()
        Me.pnlUsarNumProcessoCodCliente.SuspendLayout()
        Me.pnlSIGE.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.pnlIBANdedicado.SuspendLayout()
        Me.grpOrdemModosPamamento.SuspendLayout()
        CType(Me.DGOrdemModoPag, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlConfigAdiantamentos.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlConfRefenenciasMB.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbNao)
        Me.GroupBox1.Controls.Add(Me.rbSim)
        Me.GroupBox1.CustomTemplate = "TemporarioTitulo"
        Me.GroupBox1.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Standard
        Me.GroupBox1.Location = New System.Drawing.Point(4, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(295, 44)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Permitir anular faturas só durante o mês da fatura"
        '
        'rbNao
        '
        Me.rbNao.AutoSize = True
        Me.rbNao.Checked = True
        Me.rbNao.Location = New System.Drawing.Point(161, 17)
        Me.rbNao.Name = "rbNao"
        Me.rbNao.Size = New System.Drawing.Size(44, 17)
        Me.rbNao.TabIndex = 1
        Me.rbNao.Text = "Não"
        '
        'rbSim
        '
        Me.rbSim.AutoSize = True
        Me.rbSim.Location = New System.Drawing.Point(31, 17)
        Me.rbSim.Name = "rbSim"
        Me.rbSim.Size = New System.Drawing.Size(41, 17)
        Me.rbSim.TabIndex = 0
        Me.rbSim.Text = "Sim"
        '
        'btGravarConfGerais
        '
        Me.btGravarConfGerais.BackColor = System.Drawing.Color.White
        Me.btGravarConfGerais.CustomTemplate = "BtGravar_Style"
        Me.btGravarConfGerais.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btGravarConfGerais.ForeColor = System.Drawing.Color.Blue
        Me.btGravarConfGerais.Location = New System.Drawing.Point(766, 143)
        Me.btGravarConfGerais.Name = "btGravarConfGerais"
        Me.btGravarConfGerais.Size = New System.Drawing.Size(26, 25)
        Me.btGravarConfGerais.TabIndex = 6
        Me.btGravarConfGerais.Text = "G"
        '
        'Panel3
        '
        Me.Panel3.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 678)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(801, 35)
        Me.Panel3.TabIndex = 9
        '
        'Panel1
        '
        Me.Panel1.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gray)
        Me.Panel1.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.Panel1.Controls.Add(Me.GroupBox4)
        Me.Panel1.Controls.Add(Me.chkImprimirAnoTurma)
        Me.Panel1.Controls.Add(Me.grpTipoDesconto)
        Me.Panel1.Controls.Add(Me.btListaIBAN)
        Me.Panel1.Controls.Add(Me.chkExigirContaBancaria)
        Me.Panel1.Controls.Add(Me.chkNaoIncluirObsRespNoDoc)
        Me.Panel1.Controls.Add(Me.grpMBWay)
        Me.Panel1.Controls.Add(Me.chkGerarCobranca)
        Me.Panel1.Controls.Add(Me.pnlUsarNumProcessoCodCliente)
        Me.Panel1.Controls.Add(Me.pnlSIGE)
        Me.Panel1.Controls.Add(Me.GroupBox3)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.btGravarConfGerais)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(801, 189)
        Me.Panel1.TabIndex = 10
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.cmbTipoDocDef)
        Me.GroupBox4.CustomTemplate = "TemporarioTitulo"
        Me.GroupBox4.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Standard
        Me.GroupBox4.Location = New System.Drawing.Point(306, 4)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(187, 44)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Tipo documento por defeito"
        '
        'cmbTipoDocDef
        '
        Me.cmbTipoDocDef.AllowDrag = False
        Me.cmbTipoDocDef.CustomTemplate = "TemporarioComboBox"
        Me.cmbTipoDocDef.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoDocDef.DropDownWidth = 254
        Me.cmbTipoDocDef.FormattingEnabled = True
        Me.cmbTipoDocDef.Location = New System.Drawing.Point(25, 17)
        Me.cmbTipoDocDef.Name = "cmbTipoDocDef"
        Me.cmbTipoDocDef.Size = New System.Drawing.Size(154, 25)
        Me.cmbTipoDocDef.TabIndex = 13
        '
        'chkImprimirAnoTurma
        '
        Me.chkImprimirAnoTurma.CustomTemplate = "TemporarioCheckBox"
        Me.chkImprimirAnoTurma.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkImprimirAnoTurma.ForeColor = System.Drawing.Color.Blue
        Me.chkImprimirAnoTurma.Location = New System.Drawing.Point(7, 165)
        Me.chkImprimirAnoTurma.Name = "chkImprimirAnoTurma"
        Me.chkImprimirAnoTurma.Size = New System.Drawing.Size(392, 17)
        Me.chkImprimirAnoTurma.TabIndex = 9
        Me.chkImprimirAnoTurma.Text = "Imprimir Ano/turma nas faturas"
        Me.chkImprimirAnoTurma.Visible = False
        '
        'grpTipoDesconto
        '
        Me.grpTipoDesconto.Controls.Add(Me.rdDescontoTabela)
        Me.grpTipoDesconto.Controls.Add(Me.btConfigDescontos)
        Me.grpTipoDesconto.Controls.Add(Me.rdDescontoPlano)
        Me.grpTipoDesconto.CustomTemplate = "TemporarioTitulo"
        Me.grpTipoDesconto.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Standard
        Me.grpTipoDesconto.Location = New System.Drawing.Point(587, 131)
        Me.grpTipoDesconto.Name = "grpTipoDesconto"
        Me.grpTipoDesconto.Size = New System.Drawing.Size(174, 42)
        Me.grpTipoDesconto.TabIndex = 0
        Me.grpTipoDesconto.TabStop = False
        Me.grpTipoDesconto.Text = "Tipo de desconto"
        Me.grpTipoDesconto.Visible = False
        '
        'rdDescontoTabela
        '
        Me.rdDescontoTabela.Checked = True
        Me.rdDescontoTabela.Location = New System.Drawing.Point(76, 17)
        Me.rdDescontoTabela.Name = "rdDescontoTabela"
        Me.rdDescontoTabela.Size = New System.Drawing.Size(64, 17)
        Me.rdDescontoTabela.TabIndex = 1
        Me.rdDescontoTabela.Text = "Tabela"
        '
        'btConfigDescontos
        '
        Me.btConfigDescontos.BackColor = System.Drawing.Color.White
        Me.btConfigDescontos.CustomTemplate = "BtSoTexto"
        Me.btConfigDescontos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btConfigDescontos.ForeColor = System.Drawing.Color.Blue
        Me.btConfigDescontos.Location = New System.Drawing.Point(147, 12)
        Me.btConfigDescontos.Name = "btConfigDescontos"
        Me.btConfigDescontos.Size = New System.Drawing.Size(21, 25)
        Me.btConfigDescontos.TabIndex = 12
        Me.btConfigDescontos.Text = "C"
        Me.ToolTip1.SetToolTip(Me.btConfigDescontos, "Configurar descontos")
        '
        'rdDescontoPlano
        '
        Me.rdDescontoPlano.Location = New System.Drawing.Point(16, 17)
        Me.rdDescontoPlano.Name = "rdDescontoPlano"
        Me.rdDescontoPlano.Size = New System.Drawing.Size(60, 17)
        Me.rdDescontoPlano.TabIndex = 0
        Me.rdDescontoPlano.Text = "Plano"
        '
        'chkExigirContaBancaria
        '
        Me.chkExigirContaBancaria.CustomTemplate = "TemporarioCheckBox"
        Me.chkExigirContaBancaria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkExigirContaBancaria.ForeColor = System.Drawing.Color.Blue
        Me.chkExigirContaBancaria.Location = New System.Drawing.Point(405, 165)
        Me.chkExigirContaBancaria.Name = "chkExigirContaBancaria"
        Me.chkExigirContaBancaria.Size = New System.Drawing.Size(175, 17)
        Me.chkExigirContaBancaria.TabIndex = 9
        Me.chkExigirContaBancaria.Text = "Exigir conta bancária"
        Me.chkExigirContaBancaria.Visible = False
        '
        'btListaIBAN
        '
        Me.btListaIBAN.BackColor = System.Drawing.Color.White
        Me.btListaIBAN.CustomTemplate = "BtSoTexto"
        Me.btListaIBAN.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btListaIBAN.ForeColor = System.Drawing.Color.Blue
        Me.btListaIBAN.Location = New System.Drawing.Point(508, 143)
        Me.btListaIBAN.Name = "btListaIBAN"
        Me.btListaIBAN.Size = New System.Drawing.Size(75, 25)
        Me.btListaIBAN.TabIndex = 12
        Me.btListaIBAN.Text = "Lista IBAN"
        Me.btListaIBAN.Visible = False
        '
        'chkNaoIncluirObsRespNoDoc
        '
        Me.chkNaoIncluirObsRespNoDoc.CustomTemplate = "TemporarioCheckBox"
        Me.chkNaoIncluirObsRespNoDoc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNaoIncluirObsRespNoDoc.ForeColor = System.Drawing.Color.Blue
        Me.chkNaoIncluirObsRespNoDoc.Location = New System.Drawing.Point(7, 143)
        Me.chkNaoIncluirObsRespNoDoc.Name = "chkNaoIncluirObsRespNoDoc"
        Me.chkNaoIncluirObsRespNoDoc.Size = New System.Drawing.Size(392, 17)
        Me.chkNaoIncluirObsRespNoDoc.TabIndex = 9
        Me.chkNaoIncluirObsRespNoDoc.Text = "Não incluir observações do responsável financeiro nas faturas"
        '
        'grpMBWay
        '
        Me.grpMBWay.Controls.Add(Me.chkMBwayServicoAtivo)
        Me.grpMBWay.Controls.Add(Me.Label4)
        Me.grpMBWay.Controls.Add(Me.txtMBWayKey)
        Me.grpMBWay.CustomTemplate = "TemporarioTitulo"
        Me.grpMBWay.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Standard
        Me.grpMBWay.Location = New System.Drawing.Point(508, 55)
        Me.grpMBWay.Name = "grpMBWay"
        Me.grpMBWay.Size = New System.Drawing.Size(284, 44)
        Me.grpMBWay.TabIndex = 0
        Me.grpMBWay.TabStop = False
        Me.grpMBWay.Text = "MB Way"
        Me.grpMBWay.Visible = False
        '
        'chkMBwayServicoAtivo
        '
        Me.chkMBwayServicoAtivo.CustomTemplate = "TemporarioCheckBox"
        Me.chkMBwayServicoAtivo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMBwayServicoAtivo.ForeColor = System.Drawing.Color.Blue
        Me.chkMBwayServicoAtivo.Location = New System.Drawing.Point(164, 20)
        Me.chkMBwayServicoAtivo.Name = "chkMBwayServicoAtivo"
        Me.chkMBwayServicoAtivo.Size = New System.Drawing.Size(110, 17)
        Me.chkMBwayServicoAtivo.TabIndex = 9
        Me.chkMBwayServicoAtivo.Text = "Serviço ativo"
        '
        'Label4
        '
        Me.Label4.CustomTemplate = "TemporarioLegendas"
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(9, 17)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(37, 20)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Key"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMBWayKey
        '
        Me.txtMBWayKey.AllowDrag = False
        Me.txtMBWayKey.Location = New System.Drawing.Point(49, 18)
        Me.txtMBWayKey.Name = "txtMBWayKey"
        Me.txtMBWayKey.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtMBWayKey.Size = New System.Drawing.Size(98, 20)
        Me.txtMBWayKey.TabIndex = 1
        '
        'chkGerarCobranca
        '
        Me.chkGerarCobranca.CustomTemplate = "TemporarioCheckBox"
        Me.chkGerarCobranca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGerarCobranca.ForeColor = System.Drawing.Color.Blue
        Me.chkGerarCobranca.Location = New System.Drawing.Point(508, 109)
        Me.chkGerarCobranca.Name = "chkGerarCobranca"
        Me.chkGerarCobranca.Size = New System.Drawing.Size(242, 17)
        Me.chkGerarCobranca.TabIndex = 9
        Me.chkGerarCobranca.Text = "Gerar cobrança automática para DD"
        Me.ToolTip1.SetToolTip(Me.chkGerarCobranca, "Gera cobrança débito direto para clientes com mandato ativo quando é emitida uma f" &
        "atura")
        '
        'pnlUsarNumProcessoCodCliente
        '
        Me.pnlUsarNumProcessoCodCliente.Controls.Add(Me.btObterArred)
        Me.pnlUsarNumProcessoCodCliente.Controls.Add(Me.Label3)
        Me.pnlUsarNumProcessoCodCliente.Controls.Add(Me.txtArredDec)
        Me.pnlUsarNumProcessoCodCliente.Controls.Add(Me.chkUsarNumProcessoCodCliente)
        Me.pnlUsarNumProcessoCodCliente.Location = New System.Drawing.Point(4, 104)
        Me.pnlUsarNumProcessoCodCliente.Name = "pnlUsarNumProcessoCodCliente"
        Me.pnlUsarNumProcessoCodCliente.Size = New System.Drawing.Size(489, 31)
        Me.pnlUsarNumProcessoCodCliente.TabIndex = 13
        Me.pnlUsarNumProcessoCodCliente.Visible = False
        '
        'btObterArred
        '
        Me.btObterArred.BackColor = System.Drawing.Color.White
        Me.btObterArred.CustomTemplate = "BtSoTexto"
        Me.btObterArred.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btObterArred.ForeColor = System.Drawing.Color.Blue
        Me.btObterArred.Location = New System.Drawing.Point(434, 3)
        Me.btObterArred.Name = "btObterArred"
        Me.btObterArred.Size = New System.Drawing.Size(49, 25)
        Me.btObterArred.TabIndex = 12
        Me.btObterArred.Text = "Obter"
        Me.ToolTip1.SetToolTip(Me.btObterArred, "Obter o número de casas decimais para o arredondamento")
        '
        'Label3
        '
        Me.Label3.CustomTemplate = "TemporarioLegendas"
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(318, 5)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 22)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Arred. Dec."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtArredDec
        '
        Me.txtArredDec.AllowDrag = False
        Me.txtArredDec.CustomTemplate = "TemporarioTextBox"
        Me.txtArredDec.Location = New System.Drawing.Point(401, 5)
        Me.txtArredDec.MaxLength = 10
        Me.txtArredDec.Name = "txtArredDec"
        Me.txtArredDec.Size = New System.Drawing.Size(30, 20)
        Me.txtArredDec.TabIndex = 0
        '
        'chkUsarNumProcessoCodCliente
        '
        Me.chkUsarNumProcessoCodCliente.CustomTemplate = "TemporarioCheckBox"
        Me.chkUsarNumProcessoCodCliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUsarNumProcessoCodCliente.ForeColor = System.Drawing.Color.Blue
        Me.chkUsarNumProcessoCodCliente.Location = New System.Drawing.Point(3, 5)
        Me.chkUsarNumProcessoCodCliente.Name = "chkUsarNumProcessoCodCliente"
        Me.chkUsarNumProcessoCodCliente.Size = New System.Drawing.Size(304, 22)
        Me.chkUsarNumProcessoCodCliente.TabIndex = 9
        Me.chkUsarNumProcessoCodCliente.Text = "Usar nº de proc. do aluno como código de cliente"
        Me.ToolTip1.SetToolTip(Me.chkUsarNumProcessoCodCliente, resources.GetString("chkUsarNumProcessoCodCliente.ToolTip"))
        '
        'pnlSIGE
        '
        Me.pnlSIGE.Controls.Add(Me.chkMostrarNumProcDocumentos)
        Me.pnlSIGE.Controls.Add(Me.Label2)
        Me.pnlSIGE.Controls.Add(Me.txtSigeUrl)
        Me.pnlSIGE.Controls.Add(Me.lblAgrupamentoSige)
        Me.pnlSIGE.Controls.Add(Me.cmbAgrupamentoSige)
        Me.pnlSIGE.Location = New System.Drawing.Point(4, 55)
        Me.pnlSIGE.Name = "pnlSIGE"
        Me.pnlSIGE.Size = New System.Drawing.Size(489, 49)
        Me.pnlSIGE.TabIndex = 13
        Me.pnlSIGE.Visible = False
        '
        'chkMostrarNumProcDocumentos
        '
        Me.chkMostrarNumProcDocumentos.CustomTemplate = "TemporarioCheckBox"
        Me.chkMostrarNumProcDocumentos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMostrarNumProcDocumentos.ForeColor = System.Drawing.Color.Blue
        Me.chkMostrarNumProcDocumentos.Location = New System.Drawing.Point(304, 5)
        Me.chkMostrarNumProcDocumentos.Name = "chkMostrarNumProcDocumentos"
        Me.chkMostrarNumProcDocumentos.Size = New System.Drawing.Size(177, 17)
        Me.chkMostrarNumProcDocumentos.TabIndex = 9
        Me.chkMostrarNumProcDocumentos.Text = "Mostrar nº proc. nos docs."
        Me.ToolTip1.SetToolTip(Me.chkMostrarNumProcDocumentos, "Mostrar nº processo nos documentos")
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(9, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 20)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "SIGE3"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSigeUrl
        '
        Me.txtSigeUrl.AllowDrag = False
        Me.txtSigeUrl.CustomTemplate = "TemporarioTextBox"
        Me.txtSigeUrl.Location = New System.Drawing.Point(59, 2)
        Me.txtSigeUrl.MaxLength = 300
        Me.txtSigeUrl.Name = "txtSigeUrl"
        Me.txtSigeUrl.Size = New System.Drawing.Size(236, 20)
        Me.txtSigeUrl.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtSigeUrl, "Endereço para comunicar com SIGE")
        '
        'lblAgrupamentoSige
        '
        Me.lblAgrupamentoSige.CustomTemplate = "TemporarioLegendas"
        Me.lblAgrupamentoSige.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAgrupamentoSige.ForeColor = System.Drawing.Color.Blue
        Me.lblAgrupamentoSige.Location = New System.Drawing.Point(3, 25)
        Me.lblAgrupamentoSige.Name = "lblAgrupamentoSige"
        Me.lblAgrupamentoSige.Size = New System.Drawing.Size(132, 20)
        Me.lblAgrupamentoSige.TabIndex = 10
        Me.lblAgrupamentoSige.Text = "Refeições SIGE por"
        Me.lblAgrupamentoSige.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbAgrupamentoSige
        '
        Me.cmbAgrupamentoSige.AllowDrag = False
        Me.cmbAgrupamentoSige.CustomTemplate = "TemporarioComboBox"
        Me.cmbAgrupamentoSige.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbAgrupamentoSige.FormattingEnabled = True
        Me.cmbAgrupamentoSige.Location = New System.Drawing.Point(138, 25)
        Me.cmbAgrupamentoSige.Name = "cmbAgrupamentoSige"
        Me.cmbAgrupamentoSige.Size = New System.Drawing.Size(157, 22)
        Me.cmbAgrupamentoSige.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.cmbAgrupamentoSige, "Associar as refeições do SIGE aos produtos por tipo de refeição ou por escalão")
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.CmbModoPag)
        Me.GroupBox3.CustomTemplate = "TemporarioTitulo"
        Me.GroupBox3.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Standard
        Me.GroupBox3.Location = New System.Drawing.Point(508, 4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(284, 44)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Modo de Pagamento por defeito"
        '
        'CmbModoPag
        '
        Me.CmbModoPag.AllowDrag = False
        Me.CmbModoPag.CustomTemplate = "TemporarioComboBox"
        Me.CmbModoPag.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbModoPag.DropDownWidth = 254
        Me.CmbModoPag.FormattingEnabled = True
        Me.CmbModoPag.Location = New System.Drawing.Point(116, 17)
        Me.CmbModoPag.Name = "CmbModoPag"
        Me.CmbModoPag.Size = New System.Drawing.Size(154, 25)
        Me.CmbModoPag.TabIndex = 13
        '
        'GroupBox2
        '
        Me.GroupBox2.CustomTemplate = "TemporarioTitulo"
        Me.GroupBox2.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Standard
        Me.GroupBox2.Location = New System.Drawing.Point(8, 9)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(560, 228)
        Me.GroupBox2.TabIndex = 11
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Configurar multas"
        '
        'pnlIBANdedicado
        '
        Me.pnlIBANdedicado.Controls.Add(Me.btGravarIBANdedicado)
        Me.pnlIBANdedicado.Controls.Add(Me.Label1)
        Me.pnlIBANdedicado.Controls.Add(Me.TextBox2)
        Me.pnlIBANdedicado.Controls.Add(Me.TextBox1)
        Me.pnlIBANdedicado.Controls.Add(Me.chkUtilizarIBANdedicado)
        Me.pnlIBANdedicado.Controls.Add(Me.Label10)
        Me.pnlIBANdedicado.Controls.Add(Me.txtIBANDedicado)
        Me.pnlIBANdedicado.Location = New System.Drawing.Point(0, 247)
        Me.pnlIBANdedicado.Name = "pnlIBANdedicado"
        Me.pnlIBANdedicado.Size = New System.Drawing.Size(801, 45)
        Me.pnlIBANdedicado.TabIndex = 12
        Me.pnlIBANdedicado.Visible = False
        '
        'btGravarIBANdedicado
        '
        Me.btGravarIBANdedicado.BackColor = System.Drawing.Color.White
        Me.btGravarIBANdedicado.CustomTemplate = "BtGravar_Style"
        Me.btGravarIBANdedicado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btGravarIBANdedicado.ForeColor = System.Drawing.Color.Blue
        Me.btGravarIBANdedicado.Location = New System.Drawing.Point(766, 9)
        Me.btGravarIBANdedicado.Name = "btGravarIBANdedicado"
        Me.btGravarIBANdedicado.Size = New System.Drawing.Size(26, 25)
        Me.btGravarIBANdedicado.TabIndex = 6
        Me.btGravarIBANdedicado.Text = "G"
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.DimGray
        Me.Label1.Location = New System.Drawing.Point(4, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(386, 32)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "O IBAN dedicado vai ser cálculado pelo nº de processo do aluno." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "É necessário ativar o IBAN d" &
    "edicado e preencher a campo de texto após PT50"
        '
        'TextBox2
        '
        Me.TextBox2.AllowDrag = False
        Me.TextBox2.CustomTemplate = "TemporarioTextBox"
        Me.TextBox2.Enabled = False
        Me.TextBox2.Location = New System.Drawing.Point(737, 11)
        Me.TextBox2.MaxLength = 35
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Size = New System.Drawing.Size(21, 20)
        Me.TextBox2.TabIndex = 0
        Me.TextBox2.Text = "XX"
        Me.TextBox2.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Middle
        Me.ToolTip1.SetToolTip(Me.TextBox2, "Preenchimento automático")
        '
        'TextBox1
        '
        Me.TextBox1.AllowDrag = False
        Me.TextBox1.CustomTemplate = "TemporarioTextBox"
        Me.TextBox1.Enabled = False
        Me.TextBox1.Location = New System.Drawing.Point(672, 11)
        Me.TextBox1.MaxLength = 35
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(61, 20)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.Text = "XXXXXXXXX"
        Me.TextBox1.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Middle
        Me.ToolTip1.SetToolTip(Me.TextBox1, "Preenchimento automático")
        '
        'chkUtilizarIBANdedicado
        '
        Me.chkUtilizarIBANdedicado.CustomTemplate = "TemporarioCheckBox"
        Me.chkUtilizarIBANdedicado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUtilizarIBANdedicado.ForeColor = System.Drawing.Color.Blue
        Me.chkUtilizarIBANdedicado.Location = New System.Drawing.Point(395, 13)
        Me.chkUtilizarIBANdedicado.Name = "chkUtilizarIBANdedicado"
        Me.chkUtilizarIBANdedicado.Size = New System.Drawing.Size(141, 17)
        Me.chkUtilizarIBANdedicado.TabIndex = 9
        Me.chkUtilizarIBANdedicado.Text = "Usar IBAN dedicado"
        '
        'Label10
        '
        Me.Label10.CustomTemplate = "TemporarioLegendas"
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(543, 11)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(39, 20)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "PT50"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtIBANDedicado
        '
        Me.txtIBANDedicado.AllowDrag = False
        Me.txtIBANDedicado.CustomTemplate = "TemporarioTextBox"
        Me.txtIBANDedicado.Location = New System.Drawing.Point(585, 11)
        Me.txtIBANDedicado.MaxLength = 10
        Me.txtIBANDedicado.Name = "txtIBANDedicado"
        Me.txtIBANDedicado.Size = New System.Drawing.Size(81, 20)
        Me.txtIBANDedicado.TabIndex = 0
        Me.txtIBANDedicado.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Middle
        Me.ToolTip1.SetToolTip(Me.txtIBANDedicado, "Utilize números sem pontos")
        '
        'btBaixo
        '
        Me.btBaixo.BackColor = System.Drawing.Color.White
        Me.btBaixo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btBaixo.ForeColor = System.Drawing.Color.Blue
        Me.btBaixo.Location = New System.Drawing.Point(194, 29)
        Me.btBaixo.Name = "btBaixo"
        Me.btBaixo.Size = New System.Drawing.Size(26, 25)
        Me.btBaixo.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.btBaixo, "Mover para baixo")
        '
        'btCima
        '
        Me.btCima.BackColor = System.Drawing.Color.White
        Me.btCima.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btCima.ForeColor = System.Drawing.Color.Blue
        Me.btCima.Location = New System.Drawing.Point(168, 29)
        Me.btCima.Name = "btCima"
        Me.btCima.Size = New System.Drawing.Size(26, 25)
        Me.btCima.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.btCima, "Mover para cima")
        '
        'grpOrdemModosPamamento
        '
        Me.grpOrdemModosPamamento.Controls.Add(Me.btCima)
        Me.grpOrdemModosPamamento.Controls.Add(Me.btBaixo)
        Me.grpOrdemModosPamamento.Controls.Add(Me.DGOrdemModoPag)
        Me.grpOrdemModosPamamento.CustomTemplate = "TemporarioTitulo"
        Me.grpOrdemModosPamamento.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Standard
        Me.grpOrdemModosPamamento.Location = New System.Drawing.Point(573, 9)
        Me.grpOrdemModosPamamento.Name = "grpOrdemModosPamamento"
        Me.grpOrdemModosPamamento.Size = New System.Drawing.Size(223, 228)
        Me.grpOrdemModosPamamento.TabIndex = 11
        Me.grpOrdemModosPamamento.TabStop = False
        Me.grpOrdemModosPamamento.Text = "Ordenar modos de pagamento"
        '
        'DGOrdemModoPag
        '
        Me.DGOrdemModoPag.AllowDrag = False
        Me.DGOrdemModoPag.AllowUserToAddRows = False
        Me.DGOrdemModoPag.AllowUserToDeleteRows = False
        Me.DGOrdemModoPag.AllowUserToResizeColumns = False
        Me.DGOrdemModoPag.AllowUserToResizeRows = False
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle7.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGOrdemModoPag.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle7
        Me.DGOrdemModoPag.AutoSizeColumnsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DGOrdemModoPag.BackgroundColor = System.Drawing.Color.White
        Me.DGOrdemModoPag.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGOrdemModoPag.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.DGOrdemModoPag.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.Horizontal
        DataGridViewCellStyle8.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle8.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGOrdemModoPag.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.DGOrdemModoPag.ColumnHeadersHeight = 26
        Me.DGOrdemModoPag.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtDescricao, Me.dgChkOcultar, Me.DataGridViewTextBoxColumn1})
        Me.DGOrdemModoPag.CustomTemplate = "TemporarioNovoStyle"
        Me.DGOrdemModoPag.ItemsPerPage = 30
        Me.DGOrdemModoPag.Location = New System.Drawing.Point(3, 29)
        Me.DGOrdemModoPag.MultiSelect = False
        Me.DGOrdemModoPag.Name = "DGOrdemModoPag"
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle9.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle9.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(181, Byte), Integer))
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGOrdemModoPag.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.DGOrdemModoPag.RowHeadersVisible = False
        Me.DGOrdemModoPag.RowHeadersWidth = 50
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle10.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGOrdemModoPag.RowsDefaultCellStyle = DataGridViewCellStyle10
        Me.DGOrdemModoPag.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGOrdemModoPag.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGOrdemModoPag.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGOrdemModoPag.Size = New System.Drawing.Size(217, 196)
        Me.DGOrdemModoPag.TabIndex = 0
        Me.DGOrdemModoPag.UseInternalPaging = False
        '
        'dgtDescricao
        '
        Me.dgtDescricao.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.dgtDescricao.DefaultCellStyle = DataGridViewCellStyle12
        Me.dgtDescricao.HeaderText = "Descrição"
        Me.dgtDescricao.MinimumWidth = 120
        Me.dgtDescricao.Name = "dgtDescricao"
        Me.dgtDescricao.ReadOnly = True
        Me.dgtDescricao.Width = 120
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle11
        Me.DataGridViewTextBoxColumn1.HeaderText = " "
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'chkUsarAdiantamentos
        '
        Me.chkUsarAdiantamentos.CustomTemplate = "TemporarioCheckBox"
        Me.chkUsarAdiantamentos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUsarAdiantamentos.ForeColor = System.Drawing.Color.Blue
        Me.chkUsarAdiantamentos.Location = New System.Drawing.Point(7, 10)
        Me.chkUsarAdiantamentos.Name = "chkUsarAdiantamentos"
        Me.chkUsarAdiantamentos.Size = New System.Drawing.Size(329, 17)
        Me.chkUsarAdiantamentos.TabIndex = 9
        Me.chkUsarAdiantamentos.Text = "Permitir usar documentos de adiantamento"
        '
        'pnlConfigAdiantamentos
        '
        Me.pnlConfigAdiantamentos.Controls.Add(Me.btGravarConfAdiantamento)
        Me.pnlConfigAdiantamentos.Controls.Add(Me.chkUsarAdiantamentos)
        Me.pnlConfigAdiantamentos.Location = New System.Drawing.Point(0, 292)
        Me.pnlConfigAdiantamentos.Name = "pnlConfigAdiantamentos"
        Me.pnlConfigAdiantamentos.Size = New System.Drawing.Size(536, 36)
        Me.pnlConfigAdiantamentos.TabIndex = 13
        Me.pnlConfigAdiantamentos.Visible = False
        '
        'btGravarConfAdiantamento
        '
        Me.btGravarConfAdiantamento.BackColor = System.Drawing.Color.White
        Me.btGravarConfAdiantamento.CustomTemplate = "BtGravar_Style"
        Me.btGravarConfAdiantamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btGravarConfAdiantamento.ForeColor = System.Drawing.Color.Blue
        Me.btGravarConfAdiantamento.Location = New System.Drawing.Point(497, 5)
        Me.btGravarConfAdiantamento.Name = "btGravarConfAdiantamento"
        Me.btGravarConfAdiantamento.Size = New System.Drawing.Size(26, 25)
        Me.btGravarConfAdiantamento.TabIndex = 6
        Me.btGravarConfAdiantamento.Text = "G"
        '
        'btConfContasBancos
        '
        Me.btConfContasBancos.BackColor = System.Drawing.Color.White
        Me.btConfContasBancos.CustomTemplate = "BtSoTexto"
        Me.btConfContasBancos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btConfContasBancos.ForeColor = System.Drawing.Color.Blue
        Me.btConfContasBancos.Location = New System.Drawing.Point(651, 297)
        Me.btConfContasBancos.Name = "btConfContasBancos"
        Me.btConfContasBancos.Size = New System.Drawing.Size(141, 25)
        Me.btConfContasBancos.TabIndex = 12
        Me.btConfContasBancos.Text = "Modos pag /Bancos"
        Me.btConfContasBancos.Visible = False
        '
        'Panel2
        '
        Me.Panel2.AutoScroll = True
        Me.Panel2.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gray)
        Me.Panel2.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.Panel2.Controls.Add(Me.pnlConfRefenenciasMB)
        Me.Panel2.Controls.Add(Me.GroupBox2)
        Me.Panel2.Controls.Add(Me.btConfContasBancos)
        Me.Panel2.Controls.Add(Me.grpOrdemModosPamamento)
        Me.Panel2.Controls.Add(Me.pnlConfigAdiantamentos)
        Me.Panel2.Controls.Add(Me.pnlIBANdedicado)
        Me.Panel2.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 189)
        Me.Panel2.Margin = New Gizmox.WebGUI.Forms.Padding(0, 3, 0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(801, 489)
        Me.Panel2.TabIndex = 14
        '
        'pnlConfRefenenciasMB
        '
        Me.pnlConfRefenenciasMB.Controls.Add(Me.cmbModoPagPreInsc)
        Me.pnlConfRefenenciasMB.Controls.Add(Me.Label7)
        Me.pnlConfRefenenciasMB.Controls.Add(Me.Label6)
        Me.pnlConfRefenenciasMB.Controls.Add(Me.CmbTipoDocPreInsc)
        Me.pnlConfRefenenciasMB.Controls.Add(Me.Label13)
        Me.pnlConfRefenenciasMB.Controls.Add(Me.cmbSeriePreInsc)
        Me.pnlConfRefenenciasMB.Controls.Add(Me.chkUsaRefeMB_PreInsc)
        Me.pnlConfRefenenciasMB.Controls.Add(Me.txtUrlAlunos)
        Me.pnlConfRefenenciasMB.Controls.Add(Me.Label5)
        Me.pnlConfRefenenciasMB.Controls.Add(Me.lblURLalunos)
        Me.pnlConfRefenenciasMB.Controls.Add(Me.btGravarConfPreInsc)
        Me.pnlConfRefenenciasMB.Controls.Add(Me.cmbProdPreInscricao)
        Me.pnlConfRefenenciasMB.CustomTemplate = "TemporarioTitulo"
        Me.pnlConfRefenenciasMB.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Standard
        Me.pnlConfRefenenciasMB.Location = New System.Drawing.Point(4, 333)
        Me.pnlConfRefenenciasMB.Name = "pnlConfRefenenciasMB"
        Me.pnlConfRefenenciasMB.Size = New System.Drawing.Size(785, 133)
        Me.pnlConfRefenenciasMB.TabIndex = 0
        Me.pnlConfRefenenciasMB.TabStop = False
        Me.pnlConfRefenenciasMB.Text = "Pré - Inscrição"
        '
        'cmbModoPagPreInsc
        '
        Me.cmbModoPagPreInsc.AllowDrag = False
        Me.cmbModoPagPreInsc.CustomTemplate = "TemporarioComboBox"
        Me.cmbModoPagPreInsc.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbModoPagPreInsc.FormattingEnabled = True
        Me.cmbModoPagPreInsc.Location = New System.Drawing.Point(657, 52)
        Me.cmbModoPagPreInsc.Name = "cmbModoPagPreInsc"
        Me.cmbModoPagPreInsc.Size = New System.Drawing.Size(116, 25)
        Me.cmbModoPagPreInsc.TabIndex = 16
        '
        'Label7
        '
        Me.Label7.CustomTemplate = "TemporarioLegendas"
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(542, 53)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(105, 21)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Modo Pag."
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.CustomTemplate = "TemporarioLegendas"
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(321, 20)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(142, 20)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Tipo de documento"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CmbTipoDocPreInsc
        '
        Me.CmbTipoDocPreInsc.AllowDrag = False
        Me.CmbTipoDocPreInsc.CustomTemplate = "TemporarioComboBox"
        Me.CmbTipoDocPreInsc.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbTipoDocPreInsc.DropDownWidth = 165
        Me.CmbTipoDocPreInsc.FormattingEnabled = True
        Me.CmbTipoDocPreInsc.Location = New System.Drawing.Point(480, 19)
        Me.CmbTipoDocPreInsc.Name = "CmbTipoDocPreInsc"
        Me.CmbTipoDocPreInsc.Size = New System.Drawing.Size(105, 25)
        Me.CmbTipoDocPreInsc.TabIndex = 16
        '
        'Label13
        '
        Me.Label13.CustomTemplate = "TemporarioLegendas"
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(596, 19)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(51, 21)
        Me.Label13.TabIndex = 13
        Me.Label13.Text = "Serie"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbSeriePreInsc
        '
        Me.cmbSeriePreInsc.AllowDrag = False
        Me.cmbSeriePreInsc.CustomTemplate = "TemporarioComboBox"
        Me.cmbSeriePreInsc.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbSeriePreInsc.FormattingEnabled = True
        Me.cmbSeriePreInsc.Location = New System.Drawing.Point(657, 18)
        Me.cmbSeriePreInsc.Name = "cmbSeriePreInsc"
        Me.cmbSeriePreInsc.Size = New System.Drawing.Size(116, 25)
        Me.cmbSeriePreInsc.TabIndex = 16
        '
        'chkUsaRefeMB_PreInsc
        '
        Me.chkUsaRefeMB_PreInsc.CustomTemplate = "TemporarioCheckBox"
        Me.chkUsaRefeMB_PreInsc.ForeColor = System.Drawing.Color.Blue
        Me.chkUsaRefeMB_PreInsc.Location = New System.Drawing.Point(9, 20)
        Me.chkUsaRefeMB_PreInsc.Name = "chkUsaRefeMB_PreInsc"
        Me.chkUsaRefeMB_PreInsc.Size = New System.Drawing.Size(219, 21)
        Me.chkUsaRefeMB_PreInsc.TabIndex = 8
        Me.chkUsaRefeMB_PreInsc.Text = "Usa referencia MB Pré Inscrição"
        '
        'txtUrlAlunos
        '
        Me.txtUrlAlunos.AllowDrag = False
        Me.txtUrlAlunos.CustomTemplate = "TemporarioTextBox"
        Me.txtUrlAlunos.Location = New System.Drawing.Point(178, 92)
        Me.txtUrlAlunos.Name = "txtUrlAlunos"
        Me.txtUrlAlunos.Size = New System.Drawing.Size(407, 20)
        Me.txtUrlAlunos.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.CustomTemplate = "TemporarioLegendas"
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(9, 57)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(94, 20)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Produto"
        '
        'lblURLalunos
        '
        Me.lblURLalunos.CustomTemplate = "TemporarioLegendas"
        Me.lblURLalunos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblURLalunos.ForeColor = System.Drawing.Color.Blue
        Me.lblURLalunos.Location = New System.Drawing.Point(9, 92)
        Me.lblURLalunos.Name = "lblURLalunos"
        Me.lblURLalunos.Size = New System.Drawing.Size(155, 13)
        Me.lblURLalunos.TabIndex = 1
        Me.lblURLalunos.Text = "URL InovarAlunos"
        '
        'btGravarConfPreInsc
        '
        Me.btGravarConfPreInsc.BackColor = System.Drawing.Color.White
        Me.btGravarConfPreInsc.CustomTemplate = "BtGravar_Style"
        Me.btGravarConfPreInsc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btGravarConfPreInsc.ForeColor = System.Drawing.Color.Blue
        Me.btGravarConfPreInsc.Location = New System.Drawing.Point(747, 92)
        Me.btGravarConfPreInsc.Name = "btGravarConfPreInsc"
        Me.btGravarConfPreInsc.Size = New System.Drawing.Size(26, 25)
        Me.btGravarConfPreInsc.TabIndex = 6
        Me.btGravarConfPreInsc.Text = "G"
        '
        'cmbProdPreInscricao
        '
        Me.cmbProdPreInscricao.AllowDrag = False
        Me.cmbProdPreInscricao.CustomTemplate = "TemporarioComboBox"
        Me.cmbProdPreInscricao.DropDownWidth = 539
        Me.cmbProdPreInscricao.FormattingEnabled = True
        Me.cmbProdPreInscricao.Location = New System.Drawing.Point(110, 53)
        Me.cmbProdPreInscricao.Name = "cmbProdPreInscricao"
        Me.cmbProdPreInscricao.Size = New System.Drawing.Size(353, 25)
        Me.cmbProdPreInscricao.TabIndex = 4
        '
        'dgChkOcultar
        '
        Me.dgChkOcultar.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle13.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle13.NullValue = False
        Me.dgChkOcultar.DefaultCellStyle = DataGridViewCellStyle13
        Me.dgChkOcultar.HeaderText = "Ocultar"
        Me.dgChkOcultar.Name = "dgChkOcultar"
        Me.dgChkOcultar.ToolTipText = "Selecione se não pretender que este modo de pagamento apareça como opção para usa" &
    "r em documentos"
        Me.dgChkOcultar.Visible = False
        Me.dgChkOcultar.Width = 50
        '
        'configuracoesGerais
        '
        Me.AutoScroll = True
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel3)
        Me.Size = New System.Drawing.Size(801, 713)
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.grpTipoDesconto.ResumeLayout(False)
        Me.grpMBWay.ResumeLayout(False)
        Me.pnlUsarNumProcessoCodCliente.ResumeLayout(False)
        Me.pnlSIGE.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.pnlIBANdedicado.ResumeLayout(False)
        Me.grpOrdemModosPamamento.ResumeLayout(False)
        CType(Me.DGOrdemModoPag, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlConfigAdiantamentos.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.pnlConfRefenenciasMB.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents rbNao As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents rbSim As Gizmox.WebGUI.Forms.RadioButton
    Private WithEvents btGravarConfGerais As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Panel3 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents GroupBox2 As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents pnlIBANdedicado As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label10 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtIBANDedicado As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents chkUtilizarIBANdedicado As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents TextBox2 As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents TextBox1 As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Private WithEvents btGravarIBANdedicado As Gizmox.WebGUI.Forms.Button
    Friend WithEvents GroupBox3 As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents CmbModoPag As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents pnlSIGE As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtSigeUrl As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents lblAgrupamentoSige As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cmbAgrupamentoSige As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents chkMostrarNumProcDocumentos As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents pnlUsarNumProcessoCodCliente As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents chkUsarNumProcessoCodCliente As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents grpOrdemModosPamamento As Gizmox.WebGUI.Forms.GroupBox
    Private WithEvents DGOrdemModoPag As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgtDescricao As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents btCima As Gizmox.WebGUI.Forms.Button
    Private WithEvents btBaixo As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtArredDec As Gizmox.WebGUI.Forms.TextBox
    Private WithEvents btObterArred As Gizmox.WebGUI.Forms.Button
    Friend WithEvents chkUsarAdiantamentos As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents pnlConfigAdiantamentos As Gizmox.WebGUI.Forms.Panel
    Private WithEvents btGravarConfAdiantamento As Gizmox.WebGUI.Forms.Button
    Friend WithEvents chkGerarCobranca As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents grpMBWay As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtMBWayKey As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents chkMBwayServicoAtivo As Gizmox.WebGUI.Forms.CheckBox
    Private WithEvents btConfContasBancos As Gizmox.WebGUI.Forms.Button
    Friend WithEvents chkNaoIncluirObsRespNoDoc As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents Panel2 As Gizmox.WebGUI.Forms.Panel
    Private WithEvents btListaIBAN As Gizmox.WebGUI.Forms.Button
    Private WithEvents btConfigDescontos As Gizmox.WebGUI.Forms.Button
    Friend WithEvents grpTipoDesconto As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents rdDescontoTabela As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents rdDescontoPlano As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents chkImprimirAnoTurma As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents chkExigirContaBancaria As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents GroupBox4 As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents cmbTipoDocDef As Gizmox.WebGUI.Forms.ComboBox
    Private WithEvents btGravarConfPreInsc As Gizmox.WebGUI.Forms.Button
    Friend WithEvents chkUsaRefeMB_PreInsc As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents txtUrlAlunos As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents lblURLalunos As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label5 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cmbProdPreInscricao As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents pnlConfRefenenciasMB As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents Label6 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents CmbTipoDocPreInsc As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label13 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cmbSeriePreInsc As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents cmbModoPagPreInsc As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label7 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents dgChkOcultar As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn

End Class
