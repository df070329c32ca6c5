<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MenuConfiguracao
    Inherits MilaLia.Core.Web.UserControlBase


#Region " Windows Form Designer generated code "

    'UserControl1 overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tabPages = New Gizmox.WebGUI.Forms.TabControl()
        Me.TabUtilizadores = New Gizmox.WebGUI.Forms.TabPage()
        Me.MenuUtilizadores1 = New Faturacao.Web.MenuUtilizadores()
        Me.TabProdutos = New Gizmox.WebGUI.Forms.TabPage()
        Me.ListaProdutosCtrl1 = New Faturacao.Web.ListaProdutosCtrl()
        Me.TabFamilias = New Gizmox.WebGUI.Forms.TabPage()
        Me.FamiliasProdutos1 = New Faturacao.Web.FamiliasProdutos()
        Me.TabPlanos = New Gizmox.WebGUI.Forms.TabPage()
        Me.ListaPlanos1 = New Faturacao.Web.ListaPlanos()
        Me.TabDocumentosSeries = New Gizmox.WebGUI.Forms.TabPage()
        Me.DocumentosSeries1 = New Faturacao.Web.DocumentosSeries()
        Me.TabFerramentas = New Gizmox.WebGUI.Forms.TabPage()
        Me.Ferramentas1 = New Faturacao.Web.Ferramentas()
        Me.TabComunicacaoAT = New Gizmox.WebGUI.Forms.TabPage()
        Me.ComunicacaoAT1 = New Faturacao.Web.ExportacaoAT()
        Me.TabEMAIL = New Gizmox.WebGUI.Forms.TabPage()
        Me.Email1 = New Faturacao.Web.Email()
        Me.TabServicosExternos = New Gizmox.WebGUI.Forms.TabPage()
        Me.ServicosExternos1 = New Faturacao.Web.ServicosExternos()
        Me.TabDadosFinanceiros = New Gizmox.WebGUI.Forms.TabPage()
        Me.DadosFinanceiros1 = New Faturacao.Web.DadosFinanceiros()
        Me.TabConfigGerais = New Gizmox.WebGUI.Forms.TabPage()
        Me.ConfiguracoesGerais1 = New Faturacao.Web.configuracoesGerais()
        Me.TabNultibancoPage = New Gizmox.WebGUI.Forms.TabPage()
        Me.ListaConfigMultibanco1 = New Faturacao.Web.ListaConfigMultibanco()
        CType(Me.tabPages, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPages.SuspendLayout()
        Me.TabUtilizadores.SuspendLayout()
        Me.TabProdutos.SuspendLayout()
        Me.TabFamilias.SuspendLayout()
        Me.TabPlanos.SuspendLayout()
        Me.TabDocumentosSeries.SuspendLayout()
        Me.TabFerramentas.SuspendLayout()
        Me.TabComunicacaoAT.SuspendLayout()
        Me.TabEMAIL.SuspendLayout()
        Me.TabServicosExternos.SuspendLayout()
        Me.TabDadosFinanceiros.SuspendLayout()
        Me.TabConfigGerais.SuspendLayout()
        Me.TabNultibancoPage.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabPages
        '
        Me.tabPages.Controls.Add(Me.TabUtilizadores)
        Me.tabPages.Controls.Add(Me.TabProdutos)
        Me.tabPages.Controls.Add(Me.TabFamilias)
        Me.tabPages.Controls.Add(Me.TabPlanos)
        Me.tabPages.Controls.Add(Me.TabDocumentosSeries)
        Me.tabPages.Controls.Add(Me.TabFerramentas)
        Me.tabPages.Controls.Add(Me.TabComunicacaoAT)
        Me.tabPages.Controls.Add(Me.TabEMAIL)
        Me.tabPages.Controls.Add(Me.TabServicosExternos)
        Me.tabPages.Controls.Add(Me.TabDadosFinanceiros)
        Me.tabPages.Controls.Add(Me.TabConfigGerais)
        Me.tabPages.Controls.Add(Me.TabNultibancoPage)
        Me.tabPages.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.tabPages.Location = New System.Drawing.Point(0, 0)
        Me.tabPages.Name = "tabPages"
        Me.tabPages.SelectedIndex = 0
        Me.tabPages.Size = New System.Drawing.Size(910, 538)
        Me.tabPages.TabIndex = 0
        '
        'TabUtilizadores
        '
        Me.TabUtilizadores.Controls.Add(Me.MenuUtilizadores1)
        Me.TabUtilizadores.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabUtilizadores.Location = New System.Drawing.Point(4, 22)
        Me.TabUtilizadores.Name = "TabUtilizadores"
        Me.TabUtilizadores.Size = New System.Drawing.Size(902, 508)
        Me.TabUtilizadores.TabIndex = 0
        Me.TabUtilizadores.Text = "Utilizadores"
        '
        'MenuUtilizadores1
        '
        Me.MenuUtilizadores1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.MenuUtilizadores1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.MenuUtilizadores1.Location = New System.Drawing.Point(0, 0)
        Me.MenuUtilizadores1.Name = "MenuUtilizadores1"
        Me.MenuUtilizadores1.Size = New System.Drawing.Size(902, 512)
        Me.MenuUtilizadores1.TabIndex = 0
        '
        'TabProdutos
        '
        Me.TabProdutos.Controls.Add(Me.ListaProdutosCtrl1)
        Me.TabProdutos.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabProdutos.Location = New System.Drawing.Point(0, 0)
        Me.TabProdutos.Name = "TabProdutos"
        Me.TabProdutos.Size = New System.Drawing.Size(902, 512)
        Me.TabProdutos.TabIndex = 1
        Me.TabProdutos.Text = "Produtos"
        '
        'ListaProdutosCtrl1
        '
        Me.ListaProdutosCtrl1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.ListaProdutosCtrl1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.ListaProdutosCtrl1.DockPadding.All = 5
        Me.ListaProdutosCtrl1.Location = New System.Drawing.Point(0, 0)
        Me.ListaProdutosCtrl1.Name = "ListaProdutosCtrl1"
        Me.ListaProdutosCtrl1.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.ListaProdutosCtrl1.Size = New System.Drawing.Size(902, 512)
        Me.ListaProdutosCtrl1.TabIndex = 0
        '
        'TabFamilias
        '
        Me.TabFamilias.Controls.Add(Me.FamiliasProdutos1)
        Me.TabFamilias.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabFamilias.Location = New System.Drawing.Point(0, 0)
        Me.TabFamilias.Name = "TabFamilias"
        Me.TabFamilias.Size = New System.Drawing.Size(902, 512)
        Me.TabFamilias.TabIndex = 2
        Me.TabFamilias.Text = "Famílias"
        '
        'FamiliasProdutos1
        '
        Me.FamiliasProdutos1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.FamiliasProdutos1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.FamiliasProdutos1.Location = New System.Drawing.Point(0, 0)
        Me.FamiliasProdutos1.Name = "FamiliaProdutos1"
        Me.FamiliasProdutos1.Size = New System.Drawing.Size(902, 512)
        Me.FamiliasProdutos1.TabIndex = 0
        '
        'TabPlanos
        '
        Me.TabPlanos.Controls.Add(Me.ListaPlanos1)
        Me.TabPlanos.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabPlanos.Location = New System.Drawing.Point(0, 0)
        Me.TabPlanos.Name = "TabPlanos"
        Me.TabPlanos.Size = New System.Drawing.Size(902, 512)
        Me.TabPlanos.TabIndex = 3
        Me.TabPlanos.Text = "Planos"
        '
        'ListaPlanos1
        '
        Me.ListaPlanos1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.ListaPlanos1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.ListaPlanos1.DockPadding.All = 5
        Me.ListaPlanos1.Location = New System.Drawing.Point(0, 0)
        Me.ListaPlanos1.Name = "ListaPlanos1"
        Me.ListaPlanos1.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.ListaPlanos1.Size = New System.Drawing.Size(902, 512)
        Me.ListaPlanos1.TabIndex = 0
        '
        'TabDocumentosSeries
        '
        Me.TabDocumentosSeries.Controls.Add(Me.DocumentosSeries1)
        Me.TabDocumentosSeries.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabDocumentosSeries.Location = New System.Drawing.Point(0, 0)
        Me.TabDocumentosSeries.Name = "TabDocumentosSeries"
        Me.TabDocumentosSeries.Size = New System.Drawing.Size(902, 512)
        Me.TabDocumentosSeries.TabIndex = 4
        Me.TabDocumentosSeries.Text = "Documentos/Series"
        '
        'DocumentosSeries1
        '
        Me.DocumentosSeries1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.DocumentosSeries1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.DocumentosSeries1.Location = New System.Drawing.Point(0, 0)
        Me.DocumentosSeries1.Name = "DocumentosSeries1"
        Me.DocumentosSeries1.Size = New System.Drawing.Size(902, 512)
        Me.DocumentosSeries1.TabIndex = 0
        '
        'TabFerramentas
        '
        Me.TabFerramentas.Controls.Add(Me.Ferramentas1)
        Me.TabFerramentas.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabFerramentas.Location = New System.Drawing.Point(0, 0)
        Me.TabFerramentas.Name = "TabFerramentas"
        Me.TabFerramentas.Size = New System.Drawing.Size(890, 512)
        Me.TabFerramentas.TabIndex = 5
        Me.TabFerramentas.Text = "Ferramentas (Venda / CC)"
        '
        'Ferramentas1
        '
        Me.Ferramentas1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.Ferramentas1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Ferramentas1.Location = New System.Drawing.Point(0, 0)
        Me.Ferramentas1.Name = "Ferramentas1"
        Me.Ferramentas1.Size = New System.Drawing.Size(902, 512)
        Me.Ferramentas1.TabIndex = 0
        '
        'TabComunicacaoAT
        '
        Me.TabComunicacaoAT.Controls.Add(Me.ComunicacaoAT1)
        Me.TabComunicacaoAT.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabComunicacaoAT.Location = New System.Drawing.Point(0, 0)
        Me.TabComunicacaoAT.Name = "TabComunicacaoAT"
        Me.TabComunicacaoAT.Size = New System.Drawing.Size(890, 512)
        Me.TabComunicacaoAT.TabIndex = 6
        Me.TabComunicacaoAT.Text = "Comunicação AT/Exportação de recibos"
        '
        'ComunicacaoAT1
        '
        Me.ComunicacaoAT1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.ComunicacaoAT1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.ComunicacaoAT1.Location = New System.Drawing.Point(0, 0)
        Me.ComunicacaoAT1.Name = "ComunicacaoAT1"
        Me.ComunicacaoAT1.Size = New System.Drawing.Size(902, 512)
        Me.ComunicacaoAT1.TabIndex = 0
        '
        'TabEMAIL
        '
        Me.TabEMAIL.Controls.Add(Me.Email1)
        Me.TabEMAIL.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabEMAIL.Location = New System.Drawing.Point(0, 0)
        Me.TabEMAIL.Name = "TabEMAIL"
        Me.TabEMAIL.Size = New System.Drawing.Size(890, 512)
        Me.TabEMAIL.TabIndex = 7
        Me.TabEMAIL.Text = "Email"
        '
        'Email1
        '
        Me.Email1.AutoScroll = True
        Me.Email1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.Email1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Email1.Location = New System.Drawing.Point(0, 0)
        Me.Email1.Name = "Email1"
        Me.Email1.Size = New System.Drawing.Size(902, 512)
        Me.Email1.TabIndex = 0
        '
        'TabServicosExternos
        '
        Me.TabServicosExternos.Controls.Add(Me.ServicosExternos1)
        Me.TabServicosExternos.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabServicosExternos.Location = New System.Drawing.Point(0, 0)
        Me.TabServicosExternos.Name = "TabServicosExternos"
        Me.TabServicosExternos.Size = New System.Drawing.Size(890, 512)
        Me.TabServicosExternos.TabIndex = 8
        Me.TabServicosExternos.Text = "Serviços externos"
        '
        'ServicosExternos1
        '
        Me.ServicosExternos1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.ServicosExternos1.Location = New System.Drawing.Point(4, 4)
        Me.ServicosExternos1.Name = "ServicosExternos1"
        Me.ServicosExternos1.Size = New System.Drawing.Size(581, 355)
        Me.ServicosExternos1.TabIndex = 0
        '
        'TabDadosFinanceiros
        '
        Me.TabDadosFinanceiros.Controls.Add(Me.DadosFinanceiros1)
        Me.TabDadosFinanceiros.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabDadosFinanceiros.Location = New System.Drawing.Point(0, 0)
        Me.TabDadosFinanceiros.Name = "TabDadosFinanceiros"
        Me.TabDadosFinanceiros.Size = New System.Drawing.Size(902, 512)
        Me.TabDadosFinanceiros.TabIndex = 9
        Me.TabDadosFinanceiros.Text = "Dados financeiros"
        '
        'DadosFinanceiros1
        '
        Me.DadosFinanceiros1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.DadosFinanceiros1.Location = New System.Drawing.Point(4, 4)
        Me.DadosFinanceiros1.Name = "DadosFinanceiros1"
        Me.DadosFinanceiros1.Size = New System.Drawing.Size(445, 376)
        Me.DadosFinanceiros1.TabIndex = 0
        '
        'TabConfigGerais
        '
        Me.TabConfigGerais.Controls.Add(Me.ConfiguracoesGerais1)
        Me.TabConfigGerais.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabConfigGerais.Location = New System.Drawing.Point(0, 0)
        Me.TabConfigGerais.Name = "TabconfiguracoesGerais"
        Me.TabConfigGerais.Size = New System.Drawing.Size(902, 512)
        Me.TabConfigGerais.TabIndex = 10
        Me.TabConfigGerais.Text = "Configurações Gerais"
        '
        'ConfiguracoesGerais1
        '
        Me.ConfiguracoesGerais1.AutoScroll = True
        Me.ConfiguracoesGerais1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.ConfiguracoesGerais1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.ConfiguracoesGerais1.Location = New System.Drawing.Point(0, 0)
        Me.ConfiguracoesGerais1.Name = "configuracoesgerais1"
        Me.ConfiguracoesGerais1.Size = New System.Drawing.Size(902, 512)
        Me.ConfiguracoesGerais1.TabIndex = 0
        '
        'TabNultibancoPage
        '
        Me.TabNultibancoPage.Controls.Add(Me.ListaConfigMultibanco1)
        Me.TabNultibancoPage.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabNultibancoPage.Location = New System.Drawing.Point(0, 0)
        Me.TabNultibancoPage.Name = "TabNultibancoPage"
        Me.TabNultibancoPage.Size = New System.Drawing.Size(902, 508)
        Me.TabNultibancoPage.TabIndex = 11
        Me.TabNultibancoPage.Text = "Multibanco/Ref."
        '
        'ListaConfigMultibanco1
        '
        Me.ListaConfigMultibanco1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.ListaConfigMultibanco1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.ListaConfigMultibanco1.Location = New System.Drawing.Point(0, 0)
        Me.ListaConfigMultibanco1.Name = "ListaConfigMultibanco1"
        Me.ListaConfigMultibanco1.Size = New System.Drawing.Size(902, 508)
        Me.ListaConfigMultibanco1.TabIndex = 1
        '
        'MenuConfiguracao
        '
        Me.Controls.Add(Me.tabPages)
        Me.Size = New System.Drawing.Size(910, 538)
        CType(Me.tabPages, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPages.ResumeLayout(False)
        Me.TabUtilizadores.ResumeLayout(False)
        Me.TabProdutos.ResumeLayout(False)
        Me.TabFamilias.ResumeLayout(False)
        Me.TabPlanos.ResumeLayout(False)
        Me.TabDocumentosSeries.ResumeLayout(False)
        Me.TabFerramentas.ResumeLayout(False)
        Me.TabComunicacaoAT.ResumeLayout(False)
        Me.TabEMAIL.ResumeLayout(False)
        Me.TabServicosExternos.ResumeLayout(False)
        Me.TabDadosFinanceiros.ResumeLayout(False)
        Me.TabConfigGerais.ResumeLayout(False)
        Me.TabNultibancoPage.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabPages As Gizmox.WebGUI.Forms.TabControl
    Friend WithEvents TabUtilizadores As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents TabProdutos As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents TabDocumentosSeries As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents TabFerramentas As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents TabComunicacaoAT As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents TabEMAIL As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents TabServicosExternos As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents TabDadosFinanceiros As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents MenuUtilizadores1 As Faturacao.Web.MenuUtilizadores
    Friend WithEvents ListaProdutosCtrl1 As Faturacao.WEB.ListaProdutosCtrl
    Friend WithEvents ComunicacaoAT1 As Faturacao.Web.ExportacaoAT
    Friend WithEvents DocumentosSeries1 As Faturacao.Web.DocumentosSeries
    Friend WithEvents Email1 As Faturacao.Web.Email
    Friend WithEvents ServicosExternos1 As Faturacao.Web.ServicosExternos
    Friend WithEvents DadosFinanceiros1 As Faturacao.Web.DadosFinanceiros
    Friend WithEvents TabPlanos As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents TabConfigGerais As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents ListaPlanos1 As Faturacao.Web.ListaPlanos
    Friend WithEvents Ferramentas1 As Faturacao.Web.Ferramentas
    Friend WithEvents ConfiguracoesGerais1 As Faturacao.Web.configuracoesGerais
    Friend WithEvents TabFamilias As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents FamiliasProdutos1 As Faturacao.WEB.FamiliasProdutos
    Friend WithEvents TabNultibancoPage As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents ListaConfigMultibanco1 As ListaConfigMultibanco

#End Region

End Class
