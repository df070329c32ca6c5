<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MenuContasCorrentes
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
        Me.TabControl1 = New Gizmox.WebGUI.Forms.TabControl
        Me.TabOpCC = New Gizmox.WebGUI.Forms.TabPage
        Me.OperacoesContaCorrente1 = New Faturacao.Web.OperacoesContaCorrente
        Me.TabDD = New Gizmox.WebGUI.Forms.TabPage
        Me.CobrancasBancarias1 = New Faturacao.Web.CobrancasBancarias
        Me.TabConsultaCC = New Gizmox.WebGUI.Forms.TabPage
        Me.ListaMapasCtrl1 = New Faturacao.Web.ListaMapasCtrl
        Me.TabUtilitarios = New Gizmox.WebGUI.Forms.TabPage
        Me.TabControl2 = New Gizmox.WebGUI.Forms.TabControl
        Me.TabImportarPendentes = New Gizmox.WebGUI.Forms.TabPage
        Me.ImportarPendentes1 = New Faturacao.Web.ImportarPendentes
        Me.TabPendentesOutros = New Gizmox.WebGUI.Forms.TabPage
        Me.NovoPendenteOutros1 = New Faturacao.Web.NovoPendenteOutros
        Me.TabPageMultibanco = New Gizmox.WebGUI.Forms.TabPage
        Me.ifThenPayLista = New Faturacao.Web.IFTHENPAYoutros
        Me.TabPageMBway = New Gizmox.WebGUI.Forms.TabPage
        Me.CtrlDocsPagosMBway1 = New Faturacao.Web.CtrlDocsPagosMBway
        Me.TabPageIbanDigital = New Gizmox.WebGUI.Forms.TabPage
        Me.CtrIBANdigital1 = New Faturacao.Web.CtrIBANdigital
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabOpCC.SuspendLayout()
        Me.TabDD.SuspendLayout()
        Me.TabConsultaCC.SuspendLayout()
        Me.TabUtilitarios.SuspendLayout()
        CType(Me.TabControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl2.SuspendLayout()
        Me.TabImportarPendentes.SuspendLayout()
        Me.TabPendentesOutros.SuspendLayout()
        Me.TabPageMultibanco.SuspendLayout()
        Me.TabPageMBway.SuspendLayout()
        Me.TabPageIbanDigital.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabOpCC)
        Me.TabControl1.Controls.Add(Me.TabDD)
        Me.TabControl1.Controls.Add(Me.TabConsultaCC)
        Me.TabControl1.Controls.Add(Me.TabUtilitarios)
        Me.TabControl1.Controls.Add(Me.TabPageMultibanco)
        Me.TabControl1.Controls.Add(Me.TabPageMBway)
        Me.TabControl1.Controls.Add(Me.TabPageIbanDigital)
        Me.TabControl1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(903, 524)
        Me.TabControl1.TabIndex = 0
        '
        'TabOpCC
        '
        Me.TabOpCC.Controls.Add(Me.OperacoesContaCorrente1)
        Me.TabOpCC.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabOpCC.Location = New System.Drawing.Point(0, 0)
        Me.TabOpCC.Name = "TabOpCC"
        Me.TabOpCC.Size = New System.Drawing.Size(895, 494)
        Me.TabOpCC.TabIndex = 0
        Me.TabOpCC.Text = "Operações conta corrente"
        '
        'OperacoesContaCorrente1
        '
        Me.OperacoesContaCorrente1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnableAllowFocusChange
        Me.OperacoesContaCorrente1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.OperacoesContaCorrente1.DockPadding.All = 5
        Me.OperacoesContaCorrente1.Location = New System.Drawing.Point(0, 0)
        Me.OperacoesContaCorrente1.Name = "OperacoesContaCorrente1"
        Me.OperacoesContaCorrente1.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.OperacoesContaCorrente1.Size = New System.Drawing.Size(895, 498)
        Me.OperacoesContaCorrente1.TabIndex = 0
        '
        'TabDD
        '
        Me.TabDD.Controls.Add(Me.CobrancasBancarias1)
        Me.TabDD.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabDD.Location = New System.Drawing.Point(0, 0)
        Me.TabDD.Name = "TabDD"
        Me.TabDD.Size = New System.Drawing.Size(895, 494)
        Me.TabDD.TabIndex = 1
        Me.TabDD.Text = "Débito Directo"
        '
        'CobrancasBancarias1
        '
        Me.CobrancasBancarias1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnableAllowFocusChange
        Me.CobrancasBancarias1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.CobrancasBancarias1.Location = New System.Drawing.Point(0, 0)
        Me.CobrancasBancarias1.Name = "CobrancasBancarias1"
        Me.CobrancasBancarias1.Size = New System.Drawing.Size(895, 498)
        Me.CobrancasBancarias1.TabIndex = 0
        '
        'TabConsultaCC
        '
        Me.TabConsultaCC.Controls.Add(Me.ListaMapasCtrl1)
        Me.TabConsultaCC.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabConsultaCC.Location = New System.Drawing.Point(0, 0)
        Me.TabConsultaCC.Name = "TabConsultaCC"
        Me.TabConsultaCC.Size = New System.Drawing.Size(895, 494)
        Me.TabConsultaCC.TabIndex = 2
        Me.TabConsultaCC.Text = "Consultas"
        '
        'ListaMapasCtrl1
        '
        Me.ListaMapasCtrl1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnableAllowFocusChange
        Me.ListaMapasCtrl1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.ListaMapasCtrl1.DockPadding.All = 5
        Me.ListaMapasCtrl1.Location = New System.Drawing.Point(0, 0)
        Me.ListaMapasCtrl1.Name = "ListaMapasCtrl1"
        Me.ListaMapasCtrl1.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.ListaMapasCtrl1.Size = New System.Drawing.Size(895, 498)
        Me.ListaMapasCtrl1.TabIndex = 0
        '
        'TabUtilitarios
        '
        Me.TabUtilitarios.Controls.Add(Me.TabControl2)
        Me.TabUtilitarios.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabUtilitarios.Location = New System.Drawing.Point(0, 0)
        Me.TabUtilitarios.Name = "TabUtilitarios"
        Me.TabUtilitarios.Size = New System.Drawing.Size(895, 494)
        Me.TabUtilitarios.TabIndex = 3
        Me.TabUtilitarios.Text = "Utilitários"
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabImportarPendentes)
        Me.TabControl2.Controls.Add(Me.TabPendentesOutros)
        Me.TabControl2.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabControl2.Location = New System.Drawing.Point(0, 0)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(895, 498)
        Me.TabControl2.TabIndex = 0
        '
        'TabImportarPendentes
        '
        Me.TabImportarPendentes.Controls.Add(Me.ImportarPendentes1)
        Me.TabImportarPendentes.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabImportarPendentes.Location = New System.Drawing.Point(4, 22)
        Me.TabImportarPendentes.Name = "TabImportarPendentes"
        Me.TabImportarPendentes.Size = New System.Drawing.Size(887, 464)
        Me.TabImportarPendentes.TabIndex = 0
        Me.TabImportarPendentes.Text = "Importar pendentes"
        '
        'ImportarPendentes1
        '
        Me.ImportarPendentes1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnableAllowFocusChange
        Me.ImportarPendentes1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.ImportarPendentes1.DockPadding.All = 5
        Me.ImportarPendentes1.Location = New System.Drawing.Point(0, 0)
        Me.ImportarPendentes1.Name = "ImportarPendentes1"
        Me.ImportarPendentes1.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.ImportarPendentes1.Size = New System.Drawing.Size(887, 472)
        Me.ImportarPendentes1.TabIndex = 0
        '
        'TabPendentesOutros
        '
        Me.TabPendentesOutros.Controls.Add(Me.NovoPendenteOutros1)
        Me.TabPendentesOutros.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabPendentesOutros.Location = New System.Drawing.Point(0, 0)
        Me.TabPendentesOutros.Name = "TabPendentesOutros"
        Me.TabPendentesOutros.Size = New System.Drawing.Size(887, 465)
        Me.TabPendentesOutros.TabIndex = 1
        Me.TabPendentesOutros.Text = "Lançar pendentes (Outros)"
        '
        'NovoPendenteOutros1
        '
        Me.NovoPendenteOutros1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnableAllowFocusChange
        Me.NovoPendenteOutros1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.NovoPendenteOutros1.Location = New System.Drawing.Point(0, 0)
        Me.NovoPendenteOutros1.Name = "NovoPendenteOutros1"
        Me.NovoPendenteOutros1.Size = New System.Drawing.Size(887, 472)
        Me.NovoPendenteOutros1.TabIndex = 0
        '
        'TabPageMultibanco
        '
        Me.TabPageMultibanco.Controls.Add(Me.ifThenPayLista)
        Me.TabPageMultibanco.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabPageMultibanco.Location = New System.Drawing.Point(0, 0)
        Me.TabPageMultibanco.Name = "TabPage1"
        Me.TabPageMultibanco.Size = New System.Drawing.Size(895, 494)
        Me.TabPageMultibanco.TabIndex = 4
        Me.TabPageMultibanco.Text = "Multibanco"
        '
        'ifThenPayLista
        '
        Me.ifThenPayLista.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnableAllowFocusChange
        Me.ifThenPayLista.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.ifThenPayLista.Location = New System.Drawing.Point(0, 0)
        Me.ifThenPayLista.Name = "ifThenPayLista"
        Me.ifThenPayLista.Size = New System.Drawing.Size(895, 498)
        Me.ifThenPayLista.TabIndex = 0
        '
        'TabPageMBway
        '
        Me.TabPageMBway.Controls.Add(Me.CtrlDocsPagosMBway1)
        Me.TabPageMBway.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabPageMBway.Location = New System.Drawing.Point(0, 0)
        Me.TabPageMBway.Name = "TabPageMBway"
        Me.TabPageMBway.Size = New System.Drawing.Size(895, 494)
        Me.TabPageMBway.TabIndex = 5
        Me.TabPageMBway.Text = "MB Way"
        '
        'CtrlDocsPagosMBway1
        '
        Me.CtrlDocsPagosMBway1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnableAllowFocusChange
        Me.CtrlDocsPagosMBway1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.CtrlDocsPagosMBway1.Location = New System.Drawing.Point(0, 0)
        Me.CtrlDocsPagosMBway1.Name = "CtrlDocsPagosMBway1"
        Me.CtrlDocsPagosMBway1.Size = New System.Drawing.Size(895, 498)
        Me.CtrlDocsPagosMBway1.TabIndex = 0
        '
        'TabPageIbanDigital
        '
        Me.TabPageIbanDigital.Controls.Add(Me.CtrIBANdigital1)
        Me.TabPageIbanDigital.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabPageIbanDigital.Location = New System.Drawing.Point(0, 0)
        Me.TabPageIbanDigital.Name = "TabPageIbanDigital"
        Me.TabPageIbanDigital.Size = New System.Drawing.Size(895, 494)
        Me.TabPageIbanDigital.TabIndex = 6
        Me.TabPageIbanDigital.Text = "IBAN digital"
        '
        'CtrIBANdigital1
        '
        Me.CtrIBANdigital1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnableAllowFocusChange
        Me.CtrIBANdigital1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.CtrIBANdigital1.Location = New System.Drawing.Point(0, 0)
        Me.CtrIBANdigital1.Name = "CtrIBANdigital1"
        Me.CtrIBANdigital1.Size = New System.Drawing.Size(895, 494)
        Me.CtrIBANdigital1.TabIndex = 0
        '
        'MenuContasCorrentes
        '
        Me.Controls.Add(Me.TabControl1)
        Me.Size = New System.Drawing.Size(903, 524)
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabOpCC.ResumeLayout(False)
        Me.TabDD.ResumeLayout(False)
        Me.TabConsultaCC.ResumeLayout(False)
        Me.TabUtilitarios.ResumeLayout(False)
        CType(Me.TabControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl2.ResumeLayout(False)
        Me.TabImportarPendentes.ResumeLayout(False)
        Me.TabPendentesOutros.ResumeLayout(False)
        Me.TabPageMultibanco.ResumeLayout(False)
        Me.TabPageMBway.ResumeLayout(False)
        Me.TabPageIbanDigital.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As Gizmox.WebGUI.Forms.TabControl
    Friend WithEvents TabOpCC As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents TabDD As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents TabConsultaCC As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents TabUtilitarios As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents OperacoesContaCorrente1 As Faturacao.Web.OperacoesContaCorrente
    Friend WithEvents CobrancasBancarias1 As Faturacao.Web.CobrancasBancarias
    Friend WithEvents TabControl2 As Gizmox.WebGUI.Forms.TabControl
    Friend WithEvents TabImportarPendentes As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents ImportarPendentes1 As Faturacao.Web.ImportarPendentes
    Friend WithEvents ListaMapasCtrl1 As Faturacao.Web.ListaMapasCtrl
    Friend WithEvents TabPendentesOutros As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents NovoPendenteOutros1 As Faturacao.Web.NovoPendenteOutros
    Friend WithEvents TabPageMultibanco As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents ifThenPayLista As Faturacao.Web.IFTHENPAYoutros
    Friend WithEvents TabPageMBway As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents CtrlDocsPagosMBway1 As Faturacao.Web.CtrlDocsPagosMBway
    Friend WithEvents TabPageIbanDigital As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents CtrIBANdigital1 As Faturacao.Web.CtrIBANdigital

End Class
