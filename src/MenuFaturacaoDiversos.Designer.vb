Imports Gizmox.WebGUI.Common
Imports Gizmox.WebGUI.Forms
Imports TaskBarEx
Imports PdfSharp.Pdf
Imports System.Data.SqlClient
Imports PdfSharp.Drawing
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Drawing.Imaging
Imports System.Drawing
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MenuFaturacaoDiversos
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
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip
        Me.TxtServidor = New Gizmox.WebGUI.Forms.TextBox
        Me.TxtSecret = New Gizmox.WebGUI.Forms.TextBox
        Me.BtGravar = New Gizmox.WebGUI.Forms.Button
        Me.BtTestar = New Gizmox.WebGUI.Forms.Button
        Me.btGravarDadosFin = New Gizmox.WebGUI.Forms.Button
        Me.TabControl1 = New Gizmox.WebGUI.Forms.TabControl
        Me.TabProdutos = New Gizmox.WebGUI.Forms.TabPage
        Me.ListaProdutosCtrl1 = New Faturacao.Web.ListaProdutosCtrl
        Me.TabPlanos = New Gizmox.WebGUI.Forms.TabPage
        Me.ListaPlanos1 = New Faturacao.Web.ListaPlanos
        Me.TabComunicacaoAT = New Gizmox.WebGUI.Forms.TabPage
        Me.comunicacaoAT = New Faturacao.Web.ExportacaoAT
        Me.TabProcDoc = New Gizmox.WebGUI.Forms.TabPage
        Me.TabControl2 = New Gizmox.WebGUI.Forms.TabControl
        Me.TabDocsAgendas = New Gizmox.WebGUI.Forms.TabPage
        Me.ProcessarDocumentos1 = New Faturacao.Web.ProcessarDocumentos
        Me.TabOutrosDocs = New Gizmox.WebGUI.Forms.TabPage
        Me.EmitirDocumentosVenda1 = New Faturacao.Web.EmitirDocumentosVenda
        Me.TabOpContaCC = New Gizmox.WebGUI.Forms.TabPage
        Me.OperacoesContaCorrente1 = New Faturacao.Web.OperacoesContaCorrente
        Me.TabImpPendentes = New Gizmox.WebGUI.Forms.TabPage
        Me.ImportarPendentes1 = New Faturacao.Web.ImportarPendentes
        Me.tabImportarPedentesAngola = New Gizmox.WebGUI.Forms.TabPage
        Me.ipendentesAngola = New Faturacao.Web.ImportarPendentesAngola
        Me.TabFinanceiro = New Gizmox.WebGUI.Forms.TabPage
        Me.Label11 = New Gizmox.WebGUI.Forms.Label
        Me.Label10 = New Gizmox.WebGUI.Forms.Label
        Me.txtBIC = New Gizmox.WebGUI.Forms.TextBox
        Me.txtIBAN = New Gizmox.WebGUI.Forms.TextBox
        Me.Label9 = New Gizmox.WebGUI.Forms.Label
        Me.txtNomeCredor = New Gizmox.WebGUI.Forms.TextBox
        Me.Label8 = New Gizmox.WebGUI.Forms.Label
        Me.txtNumCredorSEPA = New Gizmox.WebGUI.Forms.TextBox
        Me.TabDebitoDireto = New Gizmox.WebGUI.Forms.TabPage
        Me.CobrancasBancarias1 = New Faturacao.Web.CobrancasBancarias
        Me.TabMapas = New Gizmox.WebGUI.Forms.TabPage
        Me.ListaMapasCtrl1 = New Faturacao.Web.ListaMapasCtrl
        Me.TabAnalise = New Gizmox.WebGUI.Forms.TabPage
        Me.AnaliseVendasLiquidacao1 = New Faturacao.Web.AnaliseVendasLiquidacao
        Me.TabFerramentas = New Gizmox.WebGUI.Forms.TabPage
        Me.Ferramentas1 = New Faturacao.Web.Ferramentas
        Me.TabServicos = New Gizmox.WebGUI.Forms.TabPage
        Me.ckbContabilidadePublica = New Gizmox.WebGUI.Forms.CheckBox
        Me.ckbUsaProdutosExternos = New Gizmox.WebGUI.Forms.CheckBox
        Me.txtNIF = New Gizmox.WebGUI.Forms.TextBox
        Me.Label7 = New Gizmox.WebGUI.Forms.Label
        Me.Label2 = New Gizmox.WebGUI.Forms.Label
        Me.Label1 = New Gizmox.WebGUI.Forms.Label
        Me.TabConfig = New Gizmox.WebGUI.Forms.TabPage
        Me.CtrConfiguracao1 = New Faturacao.Web.CtrConfiguracao
        Me.TabMultas = New Gizmox.WebGUI.Forms.TabPage
        Me.Multas1 = New Faturacao.Web.UCMarcarMultas
        Me.TabLogEmails = New Gizmox.WebGUI.Forms.TabPage
        Me.ConsultaDeLogsEmail1 = New Faturacao.Web.ConsultaDeLogsEmail
        Me.OpenFileDialog1 = New Gizmox.WebGUI.Forms.OpenFileDialog
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabProdutos.SuspendLayout()
        Me.TabPlanos.SuspendLayout()
        Me.TabComunicacaoAT.SuspendLayout()
        Me.TabProcDoc.SuspendLayout()
        CType(Me.TabControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl2.SuspendLayout()
        Me.TabDocsAgendas.SuspendLayout()
        Me.TabOutrosDocs.SuspendLayout()
        Me.TabOpContaCC.SuspendLayout()
        Me.TabImpPendentes.SuspendLayout()
        Me.tabImportarPedentesAngola.SuspendLayout()
        Me.TabFinanceiro.SuspendLayout()
        Me.TabDebitoDireto.SuspendLayout()
        Me.TabMapas.SuspendLayout()
        Me.TabAnalise.SuspendLayout()
        Me.TabFerramentas.SuspendLayout()
        Me.TabServicos.SuspendLayout()
        Me.TabConfig.SuspendLayout()
        Me.TabMultas.SuspendLayout()
        Me.TabLogEmails.SuspendLayout()
        Me.SuspendLayout()
        '
        'TxtServidor
        '
        Me.TxtServidor.AllowDrag = False
        Me.TxtServidor.CustomTemplate = "TemporarioTextBox"
        Me.TxtServidor.Location = New System.Drawing.Point(74, 19)
        Me.TxtServidor.Name = "TxtServidor"
        Me.TxtServidor.Size = New System.Drawing.Size(347, 20)
        Me.TxtServidor.TabIndex = 0
        Me.TxtServidor.Text = "https://servicos.example/portugal"
        Me.ToolTip1.SetToolTip(Me.TxtServidor, "Url do Servidor")
        '
        'TxtSecret
        '
        Me.TxtSecret.AllowDrag = False
        Me.TxtSecret.CustomTemplate = "TemporarioTextBox"
        Me.TxtSecret.Location = New System.Drawing.Point(74, 45)
        Me.TxtSecret.Name = "TxtSecret"
        Me.TxtSecret.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtSecret.Size = New System.Drawing.Size(347, 20)
        Me.TxtSecret.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.TxtSecret, "Chave de Comunicação ao Respectivo Serviço")
        '
        'BtGravar
        '
        Me.BtGravar.BackColor = System.Drawing.Color.White
        Me.BtGravar.CustomTemplate = "BtGravar_Style"
        Me.BtGravar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtGravar.ForeColor = System.Drawing.Color.Blue
        Me.BtGravar.Location = New System.Drawing.Point(219, 149)
        Me.BtGravar.Name = "BtGravar"
        Me.BtGravar.Size = New System.Drawing.Size(26, 25)
        Me.BtGravar.TabIndex = 6
        Me.BtGravar.Text = "G"
        Me.ToolTip1.SetToolTip(Me.BtGravar, "Guardar")
        '
        'BtTestar
        '
        Me.BtTestar.BackColor = System.Drawing.Color.White
        Me.BtTestar.CustomTemplate = "BtSoTexto"
        Me.BtTestar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtTestar.ForeColor = System.Drawing.Color.Blue
        Me.BtTestar.Location = New System.Drawing.Point(74, 149)
        Me.BtTestar.Name = "BtTestar"
        Me.BtTestar.Size = New System.Drawing.Size(136, 25)
        Me.BtTestar.TabIndex = 6
        Me.BtTestar.Text = "Testar"
        Me.ToolTip1.SetToolTip(Me.BtTestar, "Gravar")
        '
        'btGravarDadosFin
        '
        Me.btGravarDadosFin.BackColor = System.Drawing.Color.White
        Me.btGravarDadosFin.CustomTemplate = "BtGravar_Style"
        Me.btGravarDadosFin.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btGravarDadosFin.ForeColor = System.Drawing.Color.Blue
        Me.btGravarDadosFin.Location = New System.Drawing.Point(414, 132)
        Me.btGravarDadosFin.Name = "btGravarDadosFin"
        Me.btGravarDadosFin.Size = New System.Drawing.Size(26, 25)
        Me.btGravarDadosFin.TabIndex = 6
        Me.btGravarDadosFin.Text = "G"
        Me.ToolTip1.SetToolTip(Me.btGravarDadosFin, "Guardar")
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabProdutos)
        Me.TabControl1.Controls.Add(Me.TabPlanos)
        Me.TabControl1.Controls.Add(Me.TabComunicacaoAT)
        Me.TabControl1.Controls.Add(Me.TabProcDoc)
        Me.TabControl1.Controls.Add(Me.TabFinanceiro)
        Me.TabControl1.Controls.Add(Me.TabDebitoDireto)
        Me.TabControl1.Controls.Add(Me.TabMapas)
        Me.TabControl1.Controls.Add(Me.TabAnalise)
        Me.TabControl1.Controls.Add(Me.TabFerramentas)
        Me.TabControl1.Controls.Add(Me.TabServicos)
        Me.TabControl1.Controls.Add(Me.TabConfig)
        Me.TabControl1.Controls.Add(Me.TabMultas)
        Me.TabControl1.Controls.Add(Me.TabLogEmails)
        Me.TabControl1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(5, 5)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(884, 477)
        Me.TabControl1.TabIndex = 0
        '
        'TabProdutos
        '
        Me.TabProdutos.Controls.Add(Me.ListaProdutosCtrl1)
        Me.TabProdutos.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabProdutos.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabProdutos.Location = New System.Drawing.Point(4, 22)
        Me.TabProdutos.Name = "TabProdutos"
        Me.TabProdutos.Size = New System.Drawing.Size(876, 451)
        Me.TabProdutos.TabIndex = 0
        Me.TabProdutos.Text = "Produtos"
        '
        'ListaProdutosCtrl1
        '
        Me.ListaProdutosCtrl1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.Inherit
        Me.ListaProdutosCtrl1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.ListaProdutosCtrl1.DockPadding.All = 5
        Me.ListaProdutosCtrl1.Location = New System.Drawing.Point(0, 0)
        Me.ListaProdutosCtrl1.Name = "ListaProdutosCtrl1"
        Me.ListaProdutosCtrl1.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.ListaProdutosCtrl1.Size = New System.Drawing.Size(876, 451)
        Me.ListaProdutosCtrl1.TabIndex = 0
        '
        'TabPlanos
        '
        Me.TabPlanos.Controls.Add(Me.ListaPlanos1)
        Me.TabPlanos.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabPlanos.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPlanos.Location = New System.Drawing.Point(4, 22)
        Me.TabPlanos.Name = "TabPlanos"
        Me.TabPlanos.Size = New System.Drawing.Size(876, 451)
        Me.TabPlanos.TabIndex = 1
        Me.TabPlanos.Text = "Planos"
        '
        'ListaPlanos1
        '
        Me.ListaPlanos1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.Inherit
        Me.ListaPlanos1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.ListaPlanos1.DockPadding.All = 5
        Me.ListaPlanos1.Location = New System.Drawing.Point(3, 3)
        Me.ListaPlanos1.Name = "ListaPlanos1"
        Me.ListaPlanos1.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.ListaPlanos1.Size = New System.Drawing.Size(861, 377)
        Me.ListaPlanos1.TabIndex = 0
        '
        'TabComunicacaoAT
        '
        Me.TabComunicacaoAT.Controls.Add(Me.comunicacaoAT)
        Me.TabComunicacaoAT.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabComunicacaoAT.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabComunicacaoAT.Location = New System.Drawing.Point(0, 0)
        Me.TabComunicacaoAT.Name = "TabComunicacaoAT"
        Me.TabComunicacaoAT.Size = New System.Drawing.Size(876, 451)
        Me.TabComunicacaoAT.TabIndex = 2
        Me.TabComunicacaoAT.Text = "Comunicação AT/Exportação de recibos"
        '
        'comunicacaoAT
        '
        Me.comunicacaoAT.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.Inherit
        Me.comunicacaoAT.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.comunicacaoAT.Location = New System.Drawing.Point(0, 0)
        Me.comunicacaoAT.Name = "Panel1"
        Me.comunicacaoAT.Size = New System.Drawing.Size(876, 451)
        Me.comunicacaoAT.TabIndex = 0
        '
        'TabProcDoc
        '
        Me.TabProcDoc.Controls.Add(Me.TabControl2)
        Me.TabProcDoc.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabProcDoc.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabProcDoc.Location = New System.Drawing.Point(0, 0)
        Me.TabProcDoc.Name = "TabProcDoc"
        Me.TabProcDoc.Size = New System.Drawing.Size(876, 451)
        Me.TabProcDoc.TabIndex = 3
        Me.TabProcDoc.Text = "Processamento de documentos"
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabDocsAgendas)
        Me.TabControl2.Controls.Add(Me.TabOutrosDocs)
        Me.TabControl2.Controls.Add(Me.TabOpContaCC)
        Me.TabControl2.Controls.Add(Me.TabImpPendentes)
        Me.TabControl2.Controls.Add(Me.tabImportarPedentesAngola)
        Me.TabControl2.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabControl2.Location = New System.Drawing.Point(0, 0)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(876, 451)
        Me.TabControl2.TabIndex = 1
        '
        'TabDocsAgendas
        '
        Me.TabDocsAgendas.Controls.Add(Me.ProcessarDocumentos1)
        Me.TabDocsAgendas.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabDocsAgendas.Location = New System.Drawing.Point(4, 22)
        Me.TabDocsAgendas.Name = "TabDocsAgendas"
        Me.TabDocsAgendas.Size = New System.Drawing.Size(868, 425)
        Me.TabDocsAgendas.TabIndex = 0
        Me.TabDocsAgendas.Text = "Agendas"
        '
        'ProcessarDocumentos1
        '
        Me.ProcessarDocumentos1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.Inherit
        Me.ProcessarDocumentos1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.ProcessarDocumentos1.DockPadding.All = 5
        Me.ProcessarDocumentos1.Location = New System.Drawing.Point(3, 3)
        Me.ProcessarDocumentos1.Name = "ProcessarDocumentos1"
        Me.ProcessarDocumentos1.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.ProcessarDocumentos1.Size = New System.Drawing.Size(862, 419)
        Me.ProcessarDocumentos1.TabIndex = 0
        '
        'TabOutrosDocs
        '
        Me.TabOutrosDocs.Controls.Add(Me.EmitirDocumentosVenda1)
        Me.TabOutrosDocs.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabOutrosDocs.Location = New System.Drawing.Point(4, 22)
        Me.TabOutrosDocs.Name = "TabOutrosDocs"
        Me.TabOutrosDocs.Size = New System.Drawing.Size(868, 425)
        Me.TabOutrosDocs.TabIndex = 1
        Me.TabOutrosDocs.Text = "Outros"
        '
        'EmitirDocumentosVenda1
        '
        Me.EmitirDocumentosVenda1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.Inherit
        Me.EmitirDocumentosVenda1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.EmitirDocumentosVenda1.DockPadding.All = 5
        Me.EmitirDocumentosVenda1.Location = New System.Drawing.Point(3, 3)
        Me.EmitirDocumentosVenda1.Name = "EmitirDocumentosVenda1"
        Me.EmitirDocumentosVenda1.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.EmitirDocumentosVenda1.Size = New System.Drawing.Size(862, 419)
        Me.EmitirDocumentosVenda1.TabIndex = 0
        '
        'TabOpContaCC
        '
        Me.TabOpContaCC.Controls.Add(Me.OperacoesContaCorrente1)
        Me.TabOpContaCC.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabOpContaCC.Location = New System.Drawing.Point(0, 0)
        Me.TabOpContaCC.Name = "TabOpContaCC"
        Me.TabOpContaCC.Size = New System.Drawing.Size(868, 425)
        Me.TabOpContaCC.TabIndex = 2
        Me.TabOpContaCC.Text = "Operações Conta Corrente"
        '
        'OperacoesContaCorrente1
        '
        Me.OperacoesContaCorrente1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.Inherit
        Me.OperacoesContaCorrente1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.OperacoesContaCorrente1.DockPadding.All = 5
        Me.OperacoesContaCorrente1.Location = New System.Drawing.Point(0, 0)
        Me.OperacoesContaCorrente1.Name = "OperacoesContaCorrente1"
        Me.OperacoesContaCorrente1.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.OperacoesContaCorrente1.Size = New System.Drawing.Size(868, 425)
        Me.OperacoesContaCorrente1.TabIndex = 0
        '
        'TabImpPendentes
        '
        Me.TabImpPendentes.Controls.Add(Me.ImportarPendentes1)
        Me.TabImpPendentes.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabImpPendentes.Location = New System.Drawing.Point(0, 0)
        Me.TabImpPendentes.Name = "TabImpPendentes"
        Me.TabImpPendentes.Size = New System.Drawing.Size(868, 425)
        Me.TabImpPendentes.TabIndex = 3
        Me.TabImpPendentes.Text = "Importar Pendentes"
        '
        'ImportarPendentes1
        '
        Me.ImportarPendentes1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.Inherit
        Me.ImportarPendentes1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.ImportarPendentes1.DockPadding.All = 5
        Me.ImportarPendentes1.Location = New System.Drawing.Point(0, 0)
        Me.ImportarPendentes1.Name = "ImportarPendentes1"
        Me.ImportarPendentes1.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.ImportarPendentes1.Size = New System.Drawing.Size(868, 425)
        Me.ImportarPendentes1.TabIndex = 0
        '
        'tabImportarPedentesAngola
        '
        Me.tabImportarPedentesAngola.Controls.Add(Me.ipendentesAngola)
        Me.tabImportarPedentesAngola.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.tabImportarPedentesAngola.Location = New System.Drawing.Point(0, 0)
        Me.tabImportarPedentesAngola.Name = "tabImportarPedentesAngola"
        Me.tabImportarPedentesAngola.Size = New System.Drawing.Size(868, 425)
        Me.tabImportarPedentesAngola.TabIndex = 4
        Me.tabImportarPedentesAngola.Text = "Importar Pedentes Angola"
        '
        'ipendentesAngola
        '
        Me.ipendentesAngola.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.Inherit
        Me.ipendentesAngola.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.ipendentesAngola.DockPadding.All = 5
        Me.ipendentesAngola.Location = New System.Drawing.Point(0, 0)
        Me.ipendentesAngola.Name = "ipendentesAngola"
        Me.ipendentesAngola.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.ipendentesAngola.Size = New System.Drawing.Size(868, 425)
        Me.ipendentesAngola.TabIndex = 0
        '
        'TabFinanceiro
        '
        Me.TabFinanceiro.Controls.Add(Me.btGravarDadosFin)
        Me.TabFinanceiro.Controls.Add(Me.Label11)
        Me.TabFinanceiro.Controls.Add(Me.Label10)
        Me.TabFinanceiro.Controls.Add(Me.txtBIC)
        Me.TabFinanceiro.Controls.Add(Me.txtIBAN)
        Me.TabFinanceiro.Controls.Add(Me.Label9)
        Me.TabFinanceiro.Controls.Add(Me.txtNomeCredor)
        Me.TabFinanceiro.Controls.Add(Me.Label8)
        Me.TabFinanceiro.Controls.Add(Me.txtNumCredorSEPA)
        Me.TabFinanceiro.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabFinanceiro.Location = New System.Drawing.Point(0, 0)
        Me.TabFinanceiro.Name = "TabFinanceiro"
        Me.TabFinanceiro.Size = New System.Drawing.Size(876, 451)
        Me.TabFinanceiro.TabIndex = 4
        Me.TabFinanceiro.Text = "Dados Financeiros"
        '
        'Label11
        '
        Me.Label11.CustomTemplate = "TemporarioLegendas"
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(16, 100)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(94, 13)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "B.I.C"
        '
        'Label10
        '
        Me.Label10.CustomTemplate = "TemporarioLegendas"
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(16, 74)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(94, 13)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "IBAN"
        '
        'txtBIC
        '
        Me.txtBIC.AllowDrag = False
        Me.txtBIC.CustomTemplate = "TemporarioTextBox"
        Me.txtBIC.Location = New System.Drawing.Point(124, 97)
        Me.txtBIC.MaxLength = 35
        Me.txtBIC.Name = "txtBIC"
        Me.txtBIC.Size = New System.Drawing.Size(316, 20)
        Me.txtBIC.TabIndex = 0
        '
        'txtIBAN
        '
        Me.txtIBAN.AllowDrag = False
        Me.txtIBAN.CustomTemplate = "TemporarioTextBox"
        Me.txtIBAN.Location = New System.Drawing.Point(124, 71)
        Me.txtIBAN.MaxLength = 35
        Me.txtIBAN.Name = "txtIBAN"
        Me.txtIBAN.Size = New System.Drawing.Size(316, 20)
        Me.txtIBAN.TabIndex = 0
        '
        'Label9
        '
        Me.Label9.CustomTemplate = "TemporarioLegendas"
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(16, 48)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(94, 13)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Nome Credor"
        '
        'txtNomeCredor
        '
        Me.txtNomeCredor.AllowDrag = False
        Me.txtNomeCredor.CustomTemplate = "TemporarioTextBox"
        Me.txtNomeCredor.Location = New System.Drawing.Point(124, 45)
        Me.txtNomeCredor.MaxLength = 35
        Me.txtNomeCredor.Name = "txtNomeCredor"
        Me.txtNomeCredor.Size = New System.Drawing.Size(316, 20)
        Me.txtNomeCredor.TabIndex = 0
        '
        'Label8
        '
        Me.Label8.CustomTemplate = "TemporarioLegendas"
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(16, 22)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(94, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Nº Credor SEPA"
        '
        'txtNumCredorSEPA
        '
        Me.txtNumCredorSEPA.AllowDrag = False
        Me.txtNumCredorSEPA.CustomTemplate = "TemporarioTextBox"
        Me.txtNumCredorSEPA.Location = New System.Drawing.Point(124, 19)
        Me.txtNumCredorSEPA.MaxLength = 35
        Me.txtNumCredorSEPA.Name = "txtNumCredorSEPA"
        Me.txtNumCredorSEPA.Size = New System.Drawing.Size(316, 20)
        Me.txtNumCredorSEPA.TabIndex = 0
        '
        'TabDebitoDireto
        '
        Me.TabDebitoDireto.Controls.Add(Me.CobrancasBancarias1)
        Me.TabDebitoDireto.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabDebitoDireto.Location = New System.Drawing.Point(0, 0)
        Me.TabDebitoDireto.Name = "TabDebitoDireto"
        Me.TabDebitoDireto.Size = New System.Drawing.Size(876, 451)
        Me.TabDebitoDireto.TabIndex = 5
        Me.TabDebitoDireto.Text = "Débito Direto"
        '
        'CobrancasBancarias1
        '
        Me.CobrancasBancarias1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.Inherit
        Me.CobrancasBancarias1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.CobrancasBancarias1.Location = New System.Drawing.Point(0, 0)
        Me.CobrancasBancarias1.Name = "CobrancasBancarias1"
        Me.CobrancasBancarias1.Size = New System.Drawing.Size(876, 451)
        Me.CobrancasBancarias1.TabIndex = 0
        '
        'TabMapas
        '
        Me.TabMapas.Controls.Add(Me.ListaMapasCtrl1)
        Me.TabMapas.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabMapas.Location = New System.Drawing.Point(0, 0)
        Me.TabMapas.Name = "TabMapas"
        Me.TabMapas.Size = New System.Drawing.Size(876, 451)
        Me.TabMapas.TabIndex = 6
        Me.TabMapas.Text = "Mapas"
        '
        'ListaMapasCtrl1
        '
        Me.ListaMapasCtrl1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.Inherit
        Me.ListaMapasCtrl1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.ListaMapasCtrl1.DockPadding.All = 5
        Me.ListaMapasCtrl1.Location = New System.Drawing.Point(0, 0)
        Me.ListaMapasCtrl1.Name = "ListaMapasCtrl1"
        Me.ListaMapasCtrl1.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.ListaMapasCtrl1.Size = New System.Drawing.Size(876, 451)
        Me.ListaMapasCtrl1.TabIndex = 0
        '
        'TabAnalise
        '
        Me.TabAnalise.Controls.Add(Me.AnaliseVendasLiquidacao1)
        Me.TabAnalise.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabAnalise.Location = New System.Drawing.Point(0, 0)
        Me.TabAnalise.Name = "TabAnalise"
        Me.TabAnalise.Size = New System.Drawing.Size(876, 451)
        Me.TabAnalise.TabIndex = 7
        Me.TabAnalise.Text = "Análise"
        '
        'AnaliseVendasLiquidacao1
        '
        Me.AnaliseVendasLiquidacao1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.Inherit
        Me.AnaliseVendasLiquidacao1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.AnaliseVendasLiquidacao1.DockPadding.All = 5
        Me.AnaliseVendasLiquidacao1.Location = New System.Drawing.Point(0, 0)
        Me.AnaliseVendasLiquidacao1.Name = "AnaliseVendasLiquidacao1"
        Me.AnaliseVendasLiquidacao1.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.AnaliseVendasLiquidacao1.Size = New System.Drawing.Size(876, 451)
        Me.AnaliseVendasLiquidacao1.TabIndex = 0
        '
        'TabFerramentas
        '
        Me.TabFerramentas.Controls.Add(Me.Ferramentas1)
        Me.TabFerramentas.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabFerramentas.Location = New System.Drawing.Point(0, 0)
        Me.TabFerramentas.Name = "TabFerramentas"
        Me.TabFerramentas.Size = New System.Drawing.Size(876, 451)
        Me.TabFerramentas.TabIndex = 8
        Me.TabFerramentas.Text = "Ferramentas"
        '
        'Ferramentas1
        '
        Me.Ferramentas1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.Inherit
        Me.Ferramentas1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Ferramentas1.Location = New System.Drawing.Point(0, 0)
        Me.Ferramentas1.Name = "Ferramentas1"
        Me.Ferramentas1.Size = New System.Drawing.Size(876, 451)
        Me.Ferramentas1.TabIndex = 0
        '
        'TabServicos
        '
        Me.TabServicos.Controls.Add(Me.ckbContabilidadePublica)
        Me.TabServicos.Controls.Add(Me.ckbUsaProdutosExternos)
        Me.TabServicos.Controls.Add(Me.txtNIF)
        Me.TabServicos.Controls.Add(Me.Label7)
        Me.TabServicos.Controls.Add(Me.BtTestar)
        Me.TabServicos.Controls.Add(Me.BtGravar)
        Me.TabServicos.Controls.Add(Me.Label2)
        Me.TabServicos.Controls.Add(Me.TxtSecret)
        Me.TabServicos.Controls.Add(Me.Label1)
        Me.TabServicos.Controls.Add(Me.TxtServidor)
        Me.TabServicos.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabServicos.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabServicos.Location = New System.Drawing.Point(0, 0)
        Me.TabServicos.Name = "TabServicos"
        Me.TabServicos.Size = New System.Drawing.Size(876, 451)
        Me.TabServicos.TabIndex = 9
        Me.TabServicos.Text = "Servicos externos"
        '
        'ckbContabilidadePublica
        '
        Me.ckbContabilidadePublica.AutoSize = True
        Me.ckbContabilidadePublica.Location = New System.Drawing.Point(74, 119)
        Me.ckbContabilidadePublica.Name = "ckbContabilidadePublica"
        Me.ckbContabilidadePublica.Size = New System.Drawing.Size(146, 17)
        Me.ckbContabilidadePublica.TabIndex = 8
        Me.ckbContabilidadePublica.Text = "Usa contabilidade pública"
        '
        'ckbUsaProdutosExternos
        '
        Me.ckbUsaProdutosExternos.AutoSize = True
        Me.ckbUsaProdutosExternos.Location = New System.Drawing.Point(74, 98)
        Me.ckbUsaProdutosExternos.Name = "ckbUsaProdutosExternos"
        Me.ckbUsaProdutosExternos.Size = New System.Drawing.Size(136, 17)
        Me.ckbUsaProdutosExternos.TabIndex = 7
        Me.ckbUsaProdutosExternos.Text = "Usa produtos externos"
        '
        'txtNIF
        '
        Me.txtNIF.AllowDrag = False
        Me.txtNIF.CustomTemplate = "TemporarioTextBox"
        Me.txtNIF.Location = New System.Drawing.Point(74, 71)
        Me.txtNIF.Name = "txtNIF"
        Me.txtNIF.Size = New System.Drawing.Size(347, 20)
        Me.txtNIF.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.CustomTemplate = "TemporarioLegendas"
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(20, 74)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(51, 13)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "NIF"
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(20, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Secret"
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(16, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Servidor"
        '
        'TabConfig
        '
        Me.TabConfig.Controls.Add(Me.CtrConfiguracao1)
        Me.TabConfig.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabConfig.Location = New System.Drawing.Point(0, 0)
        Me.TabConfig.Name = "TabConfig"
        Me.TabConfig.Size = New System.Drawing.Size(876, 451)
        Me.TabConfig.TabIndex = 10
        Me.TabConfig.Text = "Configurações"
        '
        'CtrConfiguracao1
        '
        Me.CtrConfiguracao1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.Inherit
        Me.CtrConfiguracao1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.CtrConfiguracao1.Location = New System.Drawing.Point(0, 0)
        Me.CtrConfiguracao1.Name = "CtrConfiguracao1"
        Me.CtrConfiguracao1.Size = New System.Drawing.Size(876, 451)
        Me.CtrConfiguracao1.TabIndex = 0
        '
        'TabMultas
        '
        Me.TabMultas.Controls.Add(Me.Multas1)
        Me.TabMultas.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabMultas.Location = New System.Drawing.Point(0, 0)
        Me.TabMultas.Name = "TabMultas"
        Me.TabMultas.Size = New System.Drawing.Size(876, 451)
        Me.TabMultas.TabIndex = 11
        Me.TabMultas.Text = "Multas"
        '
        'Multas1
        '
        Me.Multas1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.Inherit
        Me.Multas1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Multas1.DockPadding.All = 5
        Me.Multas1.Location = New System.Drawing.Point(0, 0)
        Me.Multas1.Name = "Multas1"
        Me.Multas1.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.Multas1.Size = New System.Drawing.Size(876, 451)
        Me.Multas1.TabIndex = 0
        '
        'TabLogEmails
        '
        Me.TabLogEmails.Controls.Add(Me.ConsultaDeLogsEmail1)
        Me.TabLogEmails.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabLogEmails.Location = New System.Drawing.Point(0, 0)
        Me.TabLogEmails.Name = "TabLogEmails"
        Me.TabLogEmails.Size = New System.Drawing.Size(876, 451)
        Me.TabLogEmails.TabIndex = 12
        Me.TabLogEmails.Text = "Registo de envio de emails"
        '
        'ConsultaDeLogsEmail1
        '
        Me.ConsultaDeLogsEmail1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.Inherit
        Me.ConsultaDeLogsEmail1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.ConsultaDeLogsEmail1.Location = New System.Drawing.Point(0, 0)
        Me.ConsultaDeLogsEmail1.Name = "ConsultaDeLogsEmail1"
        Me.ConsultaDeLogsEmail1.Size = New System.Drawing.Size(876, 451)
        Me.ConsultaDeLogsEmail1.TabIndex = 0
        '
        'MenuFaturacaoDiversos
        '
        Me.Controls.Add(Me.TabControl1)
        Me.DockPadding.All = 5
        Me.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.Size = New System.Drawing.Size(894, 487)
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabProdutos.ResumeLayout(False)
        Me.TabPlanos.ResumeLayout(False)
        Me.TabComunicacaoAT.ResumeLayout(False)
        Me.TabProcDoc.ResumeLayout(False)
        CType(Me.TabControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl2.ResumeLayout(False)
        Me.TabDocsAgendas.ResumeLayout(False)
        Me.TabOutrosDocs.ResumeLayout(False)
        Me.TabOpContaCC.ResumeLayout(False)
        Me.TabImpPendentes.ResumeLayout(False)
        Me.tabImportarPedentesAngola.ResumeLayout(False)
        Me.TabFinanceiro.ResumeLayout(False)
        Me.TabDebitoDireto.ResumeLayout(False)
        Me.TabMapas.ResumeLayout(False)
        Me.TabAnalise.ResumeLayout(False)
        Me.TabFerramentas.ResumeLayout(False)
        Me.TabServicos.ResumeLayout(False)
        Me.TabConfig.ResumeLayout(False)
        Me.TabMultas.ResumeLayout(False)
        Me.TabLogEmails.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents TabControl1 As Gizmox.WebGUI.Forms.TabControl
    Friend WithEvents TabPlanos As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents ListaPlanos1 As Faturacao.Web.ListaPlanos
    Friend WithEvents TabProdutos As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents ListaProdutosCtrl1 As Faturacao.Web.ListaProdutosCtrl
    Friend WithEvents TabServicos As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents TxtSecret As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents TxtServidor As Gizmox.WebGUI.Forms.TextBox
    Private WithEvents BtGravar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents TabComunicacaoAT As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents TabProcDoc As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents ProcessarDocumentos1 As Faturacao.Web.ProcessarDocumentos
    Private WithEvents BtTestar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents txtNIF As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label7 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents TabFinanceiro As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents Label8 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtNumCredorSEPA As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label11 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label10 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtBIC As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtIBAN As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label9 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtNomeCredor As Gizmox.WebGUI.Forms.TextBox
    Private WithEvents btGravarDadosFin As Gizmox.WebGUI.Forms.Button
    Friend WithEvents TabDebitoDireto As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents CobrancasBancarias1 As Faturacao.Web.CobrancasBancarias
    Friend WithEvents TabFerramentas As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents OpenFileDialog1 As Gizmox.WebGUI.Forms.OpenFileDialog
    Friend WithEvents TabMapas As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents ListaMapasCtrl1 As Faturacao.Web.ListaMapasCtrl
    Friend WithEvents TabControl2 As Gizmox.WebGUI.Forms.TabControl
    Friend WithEvents TabDocsAgendas As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents TabOutrosDocs As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents EmitirDocumentosVenda1 As Faturacao.Web.EmitirDocumentosVenda
    Friend WithEvents TabOpContaCC As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents OperacoesContaCorrente1 As Faturacao.Web.OperacoesContaCorrente
    Friend WithEvents Ferramentas1 As Faturacao.Web.Ferramentas
    Friend WithEvents TabConfig As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents CtrConfiguracao1 As Faturacao.Web.CtrConfiguracao
    Friend WithEvents ckbContabilidadePublica As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents ckbUsaProdutosExternos As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents TabImpPendentes As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents ImportarPendentes1 As Faturacao.Web.ImportarPendentes
    Friend WithEvents TabAnalise As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents AnaliseVendasLiquidacao1 As Faturacao.Web.AnaliseVendasLiquidacao
    Friend WithEvents TabMultas As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents Multas1 As Faturacao.Web.UCMarcarMultas
    Friend WithEvents tabImportarPedentesAngola As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents ipendentesAngola As Faturacao.Web.ImportarPendentesAngola
    Friend WithEvents TabLogEmails As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents ConsultaDeLogsEmail1 As Faturacao.Web.ConsultaDeLogsEmail
    Friend WithEvents comunicacaoAT As Faturacao.Web.ExportacaoAT
End Class
