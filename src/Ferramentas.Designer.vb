' The project's own screen, missing from src (Faturacao.Web.Ferramentas): layout of the tools tab (one tab
' per tool and the tab of the tools that open in a window).
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Ferramentas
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
        Me.TabControlFerramentas = New Gizmox.WebGUI.Forms.TabControl()
        Me.TabDocumentos = New Gizmox.WebGUI.Forms.TabPage()
        Me.btColocarDocumentosAgenda = New Gizmox.WebGUI.Forms.Button()
        Me.btCorrigirDatasDocumentos = New Gizmox.WebGUI.Forms.Button()
        Me.btRecuperarRecibos = New Gizmox.WebGUI.Forms.Button()
        Me.btReciclarWebAPI = New Gizmox.WebGUI.Forms.Button()
        Me.TabCtrAlterarIvaProduto = New Gizmox.WebGUI.Forms.TabPage()
        Me.CtrAlterarIvaProduto1 = New Faturacao.Web.CtrAlterarIvaProduto()
        Me.TabCtrAlterarNifAgenda = New Gizmox.WebGUI.Forms.TabPage()
        Me.CtrAlterarNifAgenda1 = New Faturacao.Web.CtrAlterarNifAgenda()
        Me.TabCtrRetirarProdutosAgenda = New Gizmox.WebGUI.Forms.TabPage()
        Me.CtrRetirarProdutosAgenda1 = New Faturacao.Web.CtrRetirarProdutosAgenda()
        Me.TabCtrlListagemProdutosDeAlunos = New Gizmox.WebGUI.Forms.TabPage()
        Me.CtrlListagemProdutosDeAlunos1 = New Faturacao.Web.CtrlListagemProdutosDeAlunos()
        Me.TabCtrImportarResponsaveis = New Gizmox.WebGUI.Forms.TabPage()
        Me.CtrImportarResponsaveis1 = New Faturacao.Web.CtrImportarResponsaveis()
        Me.TabCtrlCorrigeDocumentos = New Gizmox.WebGUI.Forms.TabPage()
        Me.CtrlCorrigeDocumentos1 = New Faturacao.Web.CtrlCorrigeDocumentos()
        Me.TabCtrMovimentosTesouraria = New Gizmox.WebGUI.Forms.TabPage()
        Me.CtrMovimentosTesouraria1 = New Faturacao.Web.CtrMovimentosTesouraria()
        Me.TabCtrAlterarEstadoCobranca = New Gizmox.WebGUI.Forms.TabPage()
        Me.CtrAlterarEstadoCobranca1 = New Faturacao.Web.CtrAlterarEstadoCobranca()
        Me.TabCtrLogPagamentosMB = New Gizmox.WebGUI.Forms.TabPage()
        Me.CtrLogPagamentosMB1 = New Faturacao.Web.CtrLogPagamentosMB()
        Me.TabCtrCamposUtilizador = New Gizmox.WebGUI.Forms.TabPage()
        Me.CtrCamposUtilizador1 = New Faturacao.Web.CtrCamposUtilizador()
        Me.TabCtrConsultaBD = New Gizmox.WebGUI.Forms.TabPage()
        Me.CtrConsultaBD1 = New Faturacao.Web.CtrConsultaBD()
        Me.TabCtrAtualizaWebAPI = New Gizmox.WebGUI.Forms.TabPage()
        Me.CtrAtualizaWebAPI1 = New Faturacao.Web.CtrAtualizaWebAPI()
        Me.TabControlFerramentas.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControlFerramentas
        '
        Me.TabControlFerramentas.Controls.Add(Me.TabDocumentos)
        Me.TabControlFerramentas.Controls.Add(Me.TabCtrAlterarIvaProduto)
        Me.TabControlFerramentas.Controls.Add(Me.TabCtrAlterarNifAgenda)
        Me.TabControlFerramentas.Controls.Add(Me.TabCtrRetirarProdutosAgenda)
        Me.TabControlFerramentas.Controls.Add(Me.TabCtrlListagemProdutosDeAlunos)
        Me.TabControlFerramentas.Controls.Add(Me.TabCtrImportarResponsaveis)
        Me.TabControlFerramentas.Controls.Add(Me.TabCtrlCorrigeDocumentos)
        Me.TabControlFerramentas.Controls.Add(Me.TabCtrMovimentosTesouraria)
        Me.TabControlFerramentas.Controls.Add(Me.TabCtrAlterarEstadoCobranca)
        Me.TabControlFerramentas.Controls.Add(Me.TabCtrLogPagamentosMB)
        Me.TabControlFerramentas.Controls.Add(Me.TabCtrCamposUtilizador)
        Me.TabControlFerramentas.Controls.Add(Me.TabCtrConsultaBD)
        Me.TabControlFerramentas.Controls.Add(Me.TabCtrAtualizaWebAPI)
        Me.TabControlFerramentas.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabControlFerramentas.Location = New System.Drawing.Point(0, 0)
        Me.TabControlFerramentas.Name = "TabControlFerramentas"
        Me.TabControlFerramentas.SelectedIndex = 0
        Me.TabControlFerramentas.Size = New System.Drawing.Size(900, 500)
        Me.TabControlFerramentas.TabIndex = 0
        '
        'TabDocumentos
        '
        Me.TabDocumentos.Controls.Add(Me.btColocarDocumentosAgenda)
        Me.TabDocumentos.Controls.Add(Me.btCorrigirDatasDocumentos)
        Me.TabDocumentos.Controls.Add(Me.btRecuperarRecibos)
        Me.TabDocumentos.Controls.Add(Me.btReciclarWebAPI)
        Me.TabDocumentos.Location = New System.Drawing.Point(4, 22)
        Me.TabDocumentos.Name = "TabDocumentos"
        Me.TabDocumentos.Size = New System.Drawing.Size(892, 474)
        Me.TabDocumentos.TabIndex = 0
        Me.TabDocumentos.Text = "Documentos"
        '
        'btColocarDocumentosAgenda
        '
        Me.btColocarDocumentosAgenda.Location = New System.Drawing.Point(15, 15)
        Me.btColocarDocumentosAgenda.Name = "btColocarDocumentosAgenda"
        Me.btColocarDocumentosAgenda.Size = New System.Drawing.Size(420, 26)
        Me.btColocarDocumentosAgenda.TabIndex = 0
        Me.btColocarDocumentosAgenda.Text = "Colocar na agenda os documentos que não estão em nenhuma agenda"
        '
        'btCorrigirDatasDocumentos
        '
        Me.btCorrigirDatasDocumentos.Location = New System.Drawing.Point(15, 49)
        Me.btCorrigirDatasDocumentos.Name = "btCorrigirDatasDocumentos"
        Me.btCorrigirDatasDocumentos.Size = New System.Drawing.Size(420, 26)
        Me.btCorrigirDatasDocumentos.TabIndex = 1
        Me.btCorrigirDatasDocumentos.Text = "Corrigir as datas dos documentos"
        '
        'btRecuperarRecibos
        '
        Me.btRecuperarRecibos.Location = New System.Drawing.Point(15, 83)
        Me.btRecuperarRecibos.Name = "btRecuperarRecibos"
        Me.btRecuperarRecibos.Size = New System.Drawing.Size(420, 26)
        Me.btRecuperarRecibos.TabIndex = 2
        Me.btRecuperarRecibos.Text = "Recuperar recibos que só existem no programa de faturação"
        '
        'btReciclarWebAPI
        '
        Me.btReciclarWebAPI.Location = New System.Drawing.Point(15, 117)
        Me.btReciclarWebAPI.Name = "btReciclarWebAPI"
        Me.btReciclarWebAPI.Size = New System.Drawing.Size(420, 26)
        Me.btReciclarWebAPI.TabIndex = 3
        Me.btReciclarWebAPI.Text = "Reciclar a Web API de faturação"
        '
        'TabCtrAlterarIvaProduto
        '
        Me.TabCtrAlterarIvaProduto.Controls.Add(Me.CtrAlterarIvaProduto1)
        Me.TabCtrAlterarIvaProduto.Location = New System.Drawing.Point(4, 22)
        Me.TabCtrAlterarIvaProduto.Name = "TabCtrAlterarIvaProduto"
        Me.TabCtrAlterarIvaProduto.Size = New System.Drawing.Size(892, 474)
        Me.TabCtrAlterarIvaProduto.TabIndex = 1
        Me.TabCtrAlterarIvaProduto.Text = "IVA dos produtos"
        '
        'CtrAlterarIvaProduto1
        '
        Me.CtrAlterarIvaProduto1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.CtrAlterarIvaProduto1.Location = New System.Drawing.Point(0, 0)
        Me.CtrAlterarIvaProduto1.Name = "CtrAlterarIvaProduto1"
        Me.CtrAlterarIvaProduto1.Size = New System.Drawing.Size(892, 474)
        Me.CtrAlterarIvaProduto1.TabIndex = 0
        '
        'TabCtrAlterarNifAgenda
        '
        Me.TabCtrAlterarNifAgenda.Controls.Add(Me.CtrAlterarNifAgenda1)
        Me.TabCtrAlterarNifAgenda.Location = New System.Drawing.Point(4, 22)
        Me.TabCtrAlterarNifAgenda.Name = "TabCtrAlterarNifAgenda"
        Me.TabCtrAlterarNifAgenda.Size = New System.Drawing.Size(892, 474)
        Me.TabCtrAlterarNifAgenda.TabIndex = 2
        Me.TabCtrAlterarNifAgenda.Text = "NIF das agendas"
        '
        'CtrAlterarNifAgenda1
        '
        Me.CtrAlterarNifAgenda1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.CtrAlterarNifAgenda1.Location = New System.Drawing.Point(0, 0)
        Me.CtrAlterarNifAgenda1.Name = "CtrAlterarNifAgenda1"
        Me.CtrAlterarNifAgenda1.Size = New System.Drawing.Size(892, 474)
        Me.CtrAlterarNifAgenda1.TabIndex = 0
        '
        'TabCtrRetirarProdutosAgenda
        '
        Me.TabCtrRetirarProdutosAgenda.Controls.Add(Me.CtrRetirarProdutosAgenda1)
        Me.TabCtrRetirarProdutosAgenda.Location = New System.Drawing.Point(4, 22)
        Me.TabCtrRetirarProdutosAgenda.Name = "TabCtrRetirarProdutosAgenda"
        Me.TabCtrRetirarProdutosAgenda.Size = New System.Drawing.Size(892, 474)
        Me.TabCtrRetirarProdutosAgenda.TabIndex = 3
        Me.TabCtrRetirarProdutosAgenda.Text = "Retirar produtos das agendas"
        '
        'CtrRetirarProdutosAgenda1
        '
        Me.CtrRetirarProdutosAgenda1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.CtrRetirarProdutosAgenda1.Location = New System.Drawing.Point(0, 0)
        Me.CtrRetirarProdutosAgenda1.Name = "CtrRetirarProdutosAgenda1"
        Me.CtrRetirarProdutosAgenda1.Size = New System.Drawing.Size(892, 474)
        Me.CtrRetirarProdutosAgenda1.TabIndex = 0
        '
        'TabCtrlListagemProdutosDeAlunos
        '
        Me.TabCtrlListagemProdutosDeAlunos.Controls.Add(Me.CtrlListagemProdutosDeAlunos1)
        Me.TabCtrlListagemProdutosDeAlunos.Location = New System.Drawing.Point(4, 22)
        Me.TabCtrlListagemProdutosDeAlunos.Name = "TabCtrlListagemProdutosDeAlunos"
        Me.TabCtrlListagemProdutosDeAlunos.Size = New System.Drawing.Size(892, 474)
        Me.TabCtrlListagemProdutosDeAlunos.TabIndex = 4
        Me.TabCtrlListagemProdutosDeAlunos.Text = "Produtos dos alunos"
        '
        'CtrlListagemProdutosDeAlunos1
        '
        Me.CtrlListagemProdutosDeAlunos1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.CtrlListagemProdutosDeAlunos1.Location = New System.Drawing.Point(0, 0)
        Me.CtrlListagemProdutosDeAlunos1.Name = "CtrlListagemProdutosDeAlunos1"
        Me.CtrlListagemProdutosDeAlunos1.Size = New System.Drawing.Size(892, 474)
        Me.CtrlListagemProdutosDeAlunos1.TabIndex = 0
        '
        'TabCtrImportarResponsaveis
        '
        Me.TabCtrImportarResponsaveis.Controls.Add(Me.CtrImportarResponsaveis1)
        Me.TabCtrImportarResponsaveis.Location = New System.Drawing.Point(4, 22)
        Me.TabCtrImportarResponsaveis.Name = "TabCtrImportarResponsaveis"
        Me.TabCtrImportarResponsaveis.Size = New System.Drawing.Size(892, 474)
        Me.TabCtrImportarResponsaveis.TabIndex = 5
        Me.TabCtrImportarResponsaveis.Text = "Importar responsáveis"
        '
        'CtrImportarResponsaveis1
        '
        Me.CtrImportarResponsaveis1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.CtrImportarResponsaveis1.Location = New System.Drawing.Point(0, 0)
        Me.CtrImportarResponsaveis1.Name = "CtrImportarResponsaveis1"
        Me.CtrImportarResponsaveis1.Size = New System.Drawing.Size(892, 474)
        Me.CtrImportarResponsaveis1.TabIndex = 0
        '
        'TabCtrlCorrigeDocumentos
        '
        Me.TabCtrlCorrigeDocumentos.Controls.Add(Me.CtrlCorrigeDocumentos1)
        Me.TabCtrlCorrigeDocumentos.Location = New System.Drawing.Point(4, 22)
        Me.TabCtrlCorrigeDocumentos.Name = "TabCtrlCorrigeDocumentos"
        Me.TabCtrlCorrigeDocumentos.Size = New System.Drawing.Size(892, 474)
        Me.TabCtrlCorrigeDocumentos.TabIndex = 6
        Me.TabCtrlCorrigeDocumentos.Text = "Corrigir documentos"
        '
        'CtrlCorrigeDocumentos1
        '
        Me.CtrlCorrigeDocumentos1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.CtrlCorrigeDocumentos1.Location = New System.Drawing.Point(0, 0)
        Me.CtrlCorrigeDocumentos1.Name = "CtrlCorrigeDocumentos1"
        Me.CtrlCorrigeDocumentos1.Size = New System.Drawing.Size(892, 474)
        Me.CtrlCorrigeDocumentos1.TabIndex = 0
        '
        'TabCtrMovimentosTesouraria
        '
        Me.TabCtrMovimentosTesouraria.Controls.Add(Me.CtrMovimentosTesouraria1)
        Me.TabCtrMovimentosTesouraria.Location = New System.Drawing.Point(4, 22)
        Me.TabCtrMovimentosTesouraria.Name = "TabCtrMovimentosTesouraria"
        Me.TabCtrMovimentosTesouraria.Size = New System.Drawing.Size(892, 474)
        Me.TabCtrMovimentosTesouraria.TabIndex = 7
        Me.TabCtrMovimentosTesouraria.Text = "Movimentos de tesouraria"
        '
        'CtrMovimentosTesouraria1
        '
        Me.CtrMovimentosTesouraria1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.CtrMovimentosTesouraria1.Location = New System.Drawing.Point(0, 0)
        Me.CtrMovimentosTesouraria1.Name = "CtrMovimentosTesouraria1"
        Me.CtrMovimentosTesouraria1.Size = New System.Drawing.Size(892, 474)
        Me.CtrMovimentosTesouraria1.TabIndex = 0
        '
        'TabCtrAlterarEstadoCobranca
        '
        Me.TabCtrAlterarEstadoCobranca.Controls.Add(Me.CtrAlterarEstadoCobranca1)
        Me.TabCtrAlterarEstadoCobranca.Location = New System.Drawing.Point(4, 22)
        Me.TabCtrAlterarEstadoCobranca.Name = "TabCtrAlterarEstadoCobranca"
        Me.TabCtrAlterarEstadoCobranca.Size = New System.Drawing.Size(892, 474)
        Me.TabCtrAlterarEstadoCobranca.TabIndex = 8
        Me.TabCtrAlterarEstadoCobranca.Text = "Estado das cobranças"
        '
        'CtrAlterarEstadoCobranca1
        '
        Me.CtrAlterarEstadoCobranca1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.CtrAlterarEstadoCobranca1.Location = New System.Drawing.Point(0, 0)
        Me.CtrAlterarEstadoCobranca1.Name = "CtrAlterarEstadoCobranca1"
        Me.CtrAlterarEstadoCobranca1.Size = New System.Drawing.Size(892, 474)
        Me.CtrAlterarEstadoCobranca1.TabIndex = 0
        '
        'TabCtrLogPagamentosMB
        '
        Me.TabCtrLogPagamentosMB.Controls.Add(Me.CtrLogPagamentosMB1)
        Me.TabCtrLogPagamentosMB.Location = New System.Drawing.Point(4, 22)
        Me.TabCtrLogPagamentosMB.Name = "TabCtrLogPagamentosMB"
        Me.TabCtrLogPagamentosMB.Size = New System.Drawing.Size(892, 474)
        Me.TabCtrLogPagamentosMB.TabIndex = 9
        Me.TabCtrLogPagamentosMB.Text = "Log pagamentos MB"
        '
        'CtrLogPagamentosMB1
        '
        Me.CtrLogPagamentosMB1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.CtrLogPagamentosMB1.Location = New System.Drawing.Point(0, 0)
        Me.CtrLogPagamentosMB1.Name = "CtrLogPagamentosMB1"
        Me.CtrLogPagamentosMB1.Size = New System.Drawing.Size(892, 474)
        Me.CtrLogPagamentosMB1.TabIndex = 0
        '
        'TabCtrCamposUtilizador
        '
        Me.TabCtrCamposUtilizador.Controls.Add(Me.CtrCamposUtilizador1)
        Me.TabCtrCamposUtilizador.Location = New System.Drawing.Point(4, 22)
        Me.TabCtrCamposUtilizador.Name = "TabCtrCamposUtilizador"
        Me.TabCtrCamposUtilizador.Size = New System.Drawing.Size(892, 474)
        Me.TabCtrCamposUtilizador.TabIndex = 10
        Me.TabCtrCamposUtilizador.Text = "Campos de utilizador"
        '
        'CtrCamposUtilizador1
        '
        Me.CtrCamposUtilizador1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.CtrCamposUtilizador1.Location = New System.Drawing.Point(0, 0)
        Me.CtrCamposUtilizador1.Name = "CtrCamposUtilizador1"
        Me.CtrCamposUtilizador1.Size = New System.Drawing.Size(892, 474)
        Me.CtrCamposUtilizador1.TabIndex = 0
        '
        'TabCtrConsultaBD
        '
        Me.TabCtrConsultaBD.Controls.Add(Me.CtrConsultaBD1)
        Me.TabCtrConsultaBD.Location = New System.Drawing.Point(4, 22)
        Me.TabCtrConsultaBD.Name = "TabCtrConsultaBD"
        Me.TabCtrConsultaBD.Size = New System.Drawing.Size(892, 474)
        Me.TabCtrConsultaBD.TabIndex = 11
        Me.TabCtrConsultaBD.Text = "Consulta BD"
        '
        'CtrConsultaBD1
        '
        Me.CtrConsultaBD1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.CtrConsultaBD1.Location = New System.Drawing.Point(0, 0)
        Me.CtrConsultaBD1.Name = "CtrConsultaBD1"
        Me.CtrConsultaBD1.Size = New System.Drawing.Size(892, 474)
        Me.CtrConsultaBD1.TabIndex = 0
        '
        'TabCtrAtualizaWebAPI
        '
        Me.TabCtrAtualizaWebAPI.Controls.Add(Me.CtrAtualizaWebAPI1)
        Me.TabCtrAtualizaWebAPI.Location = New System.Drawing.Point(4, 22)
        Me.TabCtrAtualizaWebAPI.Name = "TabCtrAtualizaWebAPI"
        Me.TabCtrAtualizaWebAPI.Size = New System.Drawing.Size(892, 474)
        Me.TabCtrAtualizaWebAPI.TabIndex = 12
        Me.TabCtrAtualizaWebAPI.Text = "Atualizar Web API"
        '
        'CtrAtualizaWebAPI1
        '
        Me.CtrAtualizaWebAPI1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.CtrAtualizaWebAPI1.Location = New System.Drawing.Point(0, 0)
        Me.CtrAtualizaWebAPI1.Name = "CtrAtualizaWebAPI1"
        Me.CtrAtualizaWebAPI1.Size = New System.Drawing.Size(892, 474)
        Me.CtrAtualizaWebAPI1.TabIndex = 0
        '
        'Ferramentas
        '
        Me.Controls.Add(Me.TabControlFerramentas)
        Me.Size = New System.Drawing.Size(900, 500)
        Me.TabControlFerramentas.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControlFerramentas As Gizmox.WebGUI.Forms.TabControl
    Friend WithEvents TabDocumentos As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents btColocarDocumentosAgenda As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btCorrigirDatasDocumentos As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btRecuperarRecibos As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btReciclarWebAPI As Gizmox.WebGUI.Forms.Button
    Friend WithEvents TabCtrAlterarIvaProduto As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents CtrAlterarIvaProduto1 As Faturacao.Web.CtrAlterarIvaProduto
    Friend WithEvents TabCtrAlterarNifAgenda As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents CtrAlterarNifAgenda1 As Faturacao.Web.CtrAlterarNifAgenda
    Friend WithEvents TabCtrRetirarProdutosAgenda As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents CtrRetirarProdutosAgenda1 As Faturacao.Web.CtrRetirarProdutosAgenda
    Friend WithEvents TabCtrlListagemProdutosDeAlunos As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents CtrlListagemProdutosDeAlunos1 As Faturacao.Web.CtrlListagemProdutosDeAlunos
    Friend WithEvents TabCtrImportarResponsaveis As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents CtrImportarResponsaveis1 As Faturacao.Web.CtrImportarResponsaveis
    Friend WithEvents TabCtrlCorrigeDocumentos As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents CtrlCorrigeDocumentos1 As Faturacao.Web.CtrlCorrigeDocumentos
    Friend WithEvents TabCtrMovimentosTesouraria As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents CtrMovimentosTesouraria1 As Faturacao.Web.CtrMovimentosTesouraria
    Friend WithEvents TabCtrAlterarEstadoCobranca As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents CtrAlterarEstadoCobranca1 As Faturacao.Web.CtrAlterarEstadoCobranca
    Friend WithEvents TabCtrLogPagamentosMB As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents CtrLogPagamentosMB1 As Faturacao.Web.CtrLogPagamentosMB
    Friend WithEvents TabCtrCamposUtilizador As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents CtrCamposUtilizador1 As Faturacao.Web.CtrCamposUtilizador
    Friend WithEvents TabCtrConsultaBD As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents CtrConsultaBD1 As Faturacao.Web.CtrConsultaBD
    Friend WithEvents TabCtrAtualizaWebAPI As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents CtrAtualizaWebAPI1 As Faturacao.Web.CtrAtualizaWebAPI
End Class
