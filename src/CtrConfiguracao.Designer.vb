<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrConfiguracao
    Inherits MilaLia.Core.Web.UserControlBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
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
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.OpenFileDialog1 = New Gizmox.WebGUI.Forms.OpenFileDialog()
        Me.TabControlCofiguracoes = New Gizmox.WebGUI.Forms.TabControl()
        Me.TabConfEmail = New Gizmox.WebGUI.Forms.TabPage()
        Me.configEmail = New Email()
        Me.Panel3 = New Gizmox.WebGUI.Forms.Panel()
        Me.TabConfTipoDoc = New Gizmox.WebGUI.Forms.TabPage()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.DocumentosSeries1 = New DocumentosSeries()
        Me.tabPermissoes = New Gizmox.WebGUI.Forms.TabPage()
        Me.tabFamilias = New Gizmox.WebGUI.Forms.TabPage()
        Me.FamiliasProdutos1 = New FamiliasProdutos()
        Me.TabConfGerais = New Gizmox.WebGUI.Forms.TabPage()
        Me.ConfGerais1 = New configuracoesGerais()
        CType(Me.TabControlCofiguracoes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControlCofiguracoes.SuspendLayout()
        Me.TabConfEmail.SuspendLayout()
        Me.TabConfTipoDoc.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.tabFamilias.SuspendLayout()
        Me.TabConfGerais.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControlCofiguracoes
        '
        Me.TabControlCofiguracoes.Controls.Add(Me.TabConfEmail)
        Me.TabControlCofiguracoes.Controls.Add(Me.TabConfTipoDoc)
        Me.TabControlCofiguracoes.Controls.Add(Me.tabPermissoes)
        Me.TabControlCofiguracoes.Controls.Add(Me.tabFamilias)
        Me.TabControlCofiguracoes.Controls.Add(Me.TabConfGerais)
        Me.TabControlCofiguracoes.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabControlCofiguracoes.Location = New System.Drawing.Point(0, 0)
        Me.TabControlCofiguracoes.Name = "TabControlCofiguracoes"
        Me.TabControlCofiguracoes.SelectedIndex = 0
        Me.TabControlCofiguracoes.Size = New System.Drawing.Size(810, 534)
        Me.TabControlCofiguracoes.TabIndex = 8
        '
        'TabConfEmail
        '
        Me.TabConfEmail.Controls.Add(Me.configEmail)
        Me.TabConfEmail.Controls.Add(Me.Panel3)
        Me.TabConfEmail.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabConfEmail.Location = New System.Drawing.Point(4, 22)
        Me.TabConfEmail.Name = "TabConfEmail"
        Me.TabConfEmail.Size = New System.Drawing.Size(535, 508)
        Me.TabConfEmail.TabIndex = 0
        Me.TabConfEmail.Text = "E-Mail"
        '
        'configEmail
        '
        Me.configEmail.AutoScroll = True
        Me.configEmail.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.Inherit
        Me.configEmail.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.configEmail.Location = New System.Drawing.Point(0, 0)
        Me.configEmail.Name = "configEmail"
        Me.configEmail.Size = New System.Drawing.Size(802, 481)
        Me.configEmail.TabIndex = 10
        '
        'Panel3
        '
        Me.Panel3.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 481)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(802, 27)
        Me.Panel3.TabIndex = 9
        '
        'TabConfTipoDoc
        '
        Me.TabConfTipoDoc.Controls.Add(Me.Panel1)
        Me.TabConfTipoDoc.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabConfTipoDoc.Location = New System.Drawing.Point(4, 22)
        Me.TabConfTipoDoc.Name = "TabConfTipoDoc"
        Me.TabConfTipoDoc.Size = New System.Drawing.Size(535, 508)
        Me.TabConfTipoDoc.TabIndex = 1
        Me.TabConfTipoDoc.Text = "Tipos de Documentos"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.DocumentosSeries1)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(802, 508)
        Me.Panel1.TabIndex = 8
        '
        'DocumentosSeries1
        '
        Me.DocumentosSeries1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.Inherit
        Me.DocumentosSeries1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.DocumentosSeries1.Location = New System.Drawing.Point(0, 0)
        Me.DocumentosSeries1.Name = "DocumentosSeries1"
        Me.DocumentosSeries1.Size = New System.Drawing.Size(802, 508)
        Me.DocumentosSeries1.TabIndex = 0
        '
        'tabPermissoes
        '
        Me.tabPermissoes.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.tabPermissoes.Location = New System.Drawing.Point(0, 0)
        Me.tabPermissoes.Name = "tabPermissoes"
        Me.tabPermissoes.Size = New System.Drawing.Size(535, 508)
        Me.tabPermissoes.TabIndex = 2
        Me.tabPermissoes.Text = "Utilizadores"
        '
        'tabFamilias
        '
        Me.tabFamilias.Controls.Add(Me.FamiliasProdutos1)
        Me.tabFamilias.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.tabFamilias.Location = New System.Drawing.Point(0, 0)
        Me.tabFamilias.Name = "tabFamilias"
        Me.tabFamilias.Size = New System.Drawing.Size(802, 508)
        Me.tabFamilias.TabIndex = 3
        Me.tabFamilias.Text = "Familias dos produtos"
        '
        'FamiliasProdutos1
        '
        Me.FamiliasProdutos1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.Inherit
        Me.FamiliasProdutos1.Location = New System.Drawing.Point(0, 0)
        Me.FamiliasProdutos1.Name = "FamiliasProdutos1"
        Me.FamiliasProdutos1.Size = New System.Drawing.Size(798, 402)
        Me.FamiliasProdutos1.TabIndex = 0
        '
        'TabConfGerais
        '
        Me.TabConfGerais.Controls.Add(Me.ConfGerais1)
        Me.TabConfGerais.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.TabConfGerais.Location = New System.Drawing.Point(0, 0)
        Me.TabConfGerais.Name = "TabConfGerais"
        Me.TabConfGerais.Size = New System.Drawing.Size(802, 508)
        Me.TabConfGerais.TabIndex = 4
        Me.TabConfGerais.Text = "Configurações gerais"
        '
        'ConfGerais1
        '
        Me.ConfGerais1.AutoScroll = True
        Me.ConfGerais1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.Inherit
        Me.ConfGerais1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.ConfGerais1.DockPadding.All = 5
        Me.ConfGerais1.Location = New System.Drawing.Point(0, 0)
        Me.ConfGerais1.Name = "confGerais"
        Me.ConfGerais1.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.ConfGerais1.Size = New System.Drawing.Size(802, 508)
        Me.ConfGerais1.TabIndex = 0
        '
        'CtrConfiguracao
        '
        Me.Controls.Add(Me.TabControlCofiguracoes)
        Me.Size = New System.Drawing.Size(810, 534)
        CType(Me.TabControlCofiguracoes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControlCofiguracoes.ResumeLayout(False)
        Me.TabConfEmail.ResumeLayout(False)
        Me.TabConfTipoDoc.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.tabFamilias.ResumeLayout(False)
        Me.TabConfGerais.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents OpenFileDialog1 As Gizmox.WebGUI.Forms.OpenFileDialog
    Friend WithEvents TabControlCofiguracoes As Gizmox.WebGUI.Forms.TabControl
    Friend WithEvents TabConfTipoDoc As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents TabConfEmail As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents Panel3 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents tabPermissoes As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents tabFamilias As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents FamiliasProdutos1 As FamiliasProdutos
    Friend WithEvents TabConfGerais As Gizmox.WebGUI.Forms.TabPage
    Friend WithEvents ConfGerais1 As configuracoesGerais
    Friend WithEvents configEmail As Email
    Friend WithEvents DocumentosSeries1 As DocumentosSeries

End Class
