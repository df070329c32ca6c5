<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MenuFaturacao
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
    'It can be modified using the web form designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.TabControl1 = New Gizmox.WebGUI.Forms.TabControl()
        Me.TabFinaceiro = New Gizmox.WebGUI.Forms.TabPage()
        Me.ListaResponsaveis1 = New Faturacao.Web.ListaResponsaveis()
        Me.TabFaturacao = New Gizmox.WebGUI.Forms.TabPage()
        Me.LAgenda1 = New Faturacao.Web.LAgenda()
        Me.TabCC = New Gizmox.WebGUI.Forms.TabPage()
        Me.LContaCorrenteGeral1 = New Faturacao.Web.LContaCorrenteGeral()
        Me.TabConsulta = New Gizmox.WebGUI.Forms.TabPage()
        Me.ListaMapasCtrl1 = New Faturacao.Web.ListaMapasCtrl()
        Me.ListaPlanos1 = New Faturacao.Web.ListaPlanos()
        Me.LContaCorrente1 = New Faturacao.Web.LContaCorrente()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabFinaceiro.SuspendLayout()
        Me.TabFaturacao.SuspendLayout()
        Me.TabCC.SuspendLayout()
        Me.TabConsulta.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabFinaceiro)
        Me.TabControl1.Controls.Add(Me.TabFaturacao)
        Me.TabControl1.Controls.Add(Me.TabCC)
        Me.TabControl1.Controls.Add(Me.TabConsulta)
        Me.TabControl1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(5, 5)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(884, 477)
        Me.TabControl1.TabIndex = 0
        '
        'TabFinaceiro
        '
        Me.TabFinaceiro.Controls.Add(Me.ListaResponsaveis1)
        Me.TabFinaceiro.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabFinaceiro.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabFinaceiro.Location = New System.Drawing.Point(4, 22)
        Me.TabFinaceiro.Name = "TabFinaceiro"
        Me.TabFinaceiro.Size = New System.Drawing.Size(876, 451)
        Me.TabFinaceiro.TabIndex = 0
        Me.TabFinaceiro.Text = "Financeiro"
        '
        'ListaResponsaveis1
        '
        Me.ListaResponsaveis1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnableAllowFocusChange
        Me.ListaResponsaveis1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.ListaResponsaveis1.DockPadding.All = 5
        Me.ListaResponsaveis1.Location = New System.Drawing.Point(3, 3)
        Me.ListaResponsaveis1.Name = "ListaResponsaveis1"
        Me.ListaResponsaveis1.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.ListaResponsaveis1.Size = New System.Drawing.Size(876, 451)
        Me.ListaResponsaveis1.TabIndex = 0
        '
        'TabFaturacao
        '
        Me.TabFaturacao.Controls.Add(Me.LAgenda1)
        Me.TabFaturacao.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabFaturacao.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabFaturacao.Location = New System.Drawing.Point(0, 0)
        Me.TabFaturacao.Name = "TabFaturacao"
        Me.TabFaturacao.Size = New System.Drawing.Size(876, 451)
        Me.TabFaturacao.TabIndex = 1
        Me.TabFaturacao.Text = "Faturação"
        '
        'LAgenda1
        '
        Me.LAgenda1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnableAllowFocusChange
        Me.LAgenda1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.LAgenda1.DockPadding.All = 5
        Me.LAgenda1.Location = New System.Drawing.Point(0, 0)
        Me.LAgenda1.Name = "LAgenda1"
        Me.LAgenda1.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.LAgenda1.Size = New System.Drawing.Size(851, 374)
        Me.LAgenda1.TabIndex = 0
        '
        'TabCC
        '
        Me.TabCC.Controls.Add(Me.LContaCorrenteGeral1)
        Me.TabCC.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabCC.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabCC.Location = New System.Drawing.Point(0, 0)
        Me.TabCC.Name = "TabCC"
        Me.TabCC.Size = New System.Drawing.Size(876, 451)
        Me.TabCC.TabIndex = 2
        Me.TabCC.Text = "Conta corrente"
        '
        'LContaCorrenteGeral1
        '
        Me.LContaCorrenteGeral1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnableAllowFocusChange
        Me.LContaCorrenteGeral1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.LContaCorrenteGeral1.DockPadding.All = 5
        Me.LContaCorrenteGeral1.Location = New System.Drawing.Point(0, 0)
        Me.LContaCorrenteGeral1.Name = "LContaCorrenteGeral1"
        Me.LContaCorrenteGeral1.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.LContaCorrenteGeral1.Size = New System.Drawing.Size(876, 451)
        Me.LContaCorrenteGeral1.TabIndex = 0
        '
        'TabConsulta
        '
        Me.TabConsulta.Controls.Add(Me.ListaMapasCtrl1)
        Me.TabConsulta.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabConsulta.Location = New System.Drawing.Point(0, 0)
        Me.TabConsulta.Name = "TabConsulta"
        Me.TabConsulta.Size = New System.Drawing.Size(876, 451)
        Me.TabConsulta.TabIndex = 3
        Me.TabConsulta.Text = "Consultas"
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
        'ListaPlanos1
        '
        Me.ListaPlanos1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnableAllowFocusChange
        Me.ListaPlanos1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.ListaPlanos1.DockPadding.All = 5
        Me.ListaPlanos1.Location = New System.Drawing.Point(3, 3)
        Me.ListaPlanos1.Name = "ListaPlanos1"
        Me.ListaPlanos1.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.ListaPlanos1.Size = New System.Drawing.Size(861, 377)
        Me.ListaPlanos1.TabIndex = 0
        '
        'LContaCorrente1
        '
        Me.LContaCorrente1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnableAllowFocusChange
        Me.LContaCorrente1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.LContaCorrente1.DockPadding.All = 5
        Me.LContaCorrente1.Location = New System.Drawing.Point(0, 0)
        Me.LContaCorrente1.Name = "LContaCorrente1"
        Me.LContaCorrente1.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.LContaCorrente1.Size = New System.Drawing.Size(876, 451)
        Me.LContaCorrente1.TabIndex = 0
        '
        'MenuFaturacao
        '
        Me.Controls.Add(Me.TabControl1)
        Me.DockPadding.All = 5
        Me.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.Size = New System.Drawing.Size(894, 487)
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabFinaceiro.ResumeLayout(False)
        Me.TabFaturacao.ResumeLayout(False)
        Me.TabCC.ResumeLayout(False)
        Me.TabConsulta.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents TabControl1 As Gizmox.WebGUI.Forms.TabControl
    Friend WithEvents ListaPlanos1 As Faturacao.Web.ListaPlanos
    Friend WithEvents TabFinaceiro As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents ListaResponsaveis1 As Faturacao.Web.ListaResponsaveis
    Friend WithEvents TabFaturacao As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents LAgenda1 As Faturacao.Web.LAgenda
    Friend WithEvents TabCC As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents LContaCorrente1 As Faturacao.Web.LContaCorrente
    Friend WithEvents LContaCorrenteGeral1 As Faturacao.Web.LContaCorrenteGeral
    Friend WithEvents TabConsulta As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents ListaMapasCtrl1 As Faturacao.Web.ListaMapasCtrl

End Class
