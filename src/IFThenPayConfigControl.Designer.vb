<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IFThenPayConfigControl
    Inherits Gizmox.WebGUI.Forms.UserControl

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
        Me.GroupBox1 = New Gizmox.WebGUI.Forms.GroupBox()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.txtApiKey = New Gizmox.WebGUI.Forms.TextBox()
        Me.cbxAtivo = New Gizmox.WebGUI.Forms.CheckBox()
        Me.txtSubentidade = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtEntidade = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.btnGravar = New Gizmox.WebGUI.Forms.Button()
        Me.gbIZIpay = New Gizmox.WebGUI.Forms.GroupBox()
        Me.Label7 = New Gizmox.WebGUI.Forms.Label()
        Me.Label6 = New Gizmox.WebGUI.Forms.Label()
        Me.txtEntidadeIZI = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtSubEntIZI = New Gizmox.WebGUI.Forms.TextBox()
        Me.chkIZIpayAtivo = New Gizmox.WebGUI.Forms.CheckBox()
        Me.txtIZIAppSecret = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label5 = New Gizmox.WebGUI.Forms.Label()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.txtIZIAppId = New Gizmox.WebGUI.Forms.TextBox()
        Me.GroupBox1.SuspendLayout()
        Me.gbIZIpay.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtApiKey)
        Me.GroupBox1.Controls.Add(Me.cbxAtivo)
        Me.GroupBox1.Controls.Add(Me.txtSubentidade)
        Me.GroupBox1.Controls.Add(Me.txtEntidade)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.CustomTemplate = "TemporarioTitulo"
        Me.GroupBox1.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(512, 175)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Configuração pagamentos IFTHENPAY"
        '
        'Label3
        '
        Me.Label3.CustomTemplate = "TemporarioLegendas"
        Me.Label3.Location = New System.Drawing.Point(3, 117)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(107, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Chave backOffice"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtApiKey
        '
        Me.txtApiKey.AllowDrag = False
        Me.txtApiKey.Location = New System.Drawing.Point(113, 114)
        Me.txtApiKey.Name = "txtApiKey"
        Me.txtApiKey.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtApiKey.Size = New System.Drawing.Size(146, 20)
        Me.txtApiKey.TabIndex = 1
        '
        'cbxAtivo
        '
        Me.cbxAtivo.AutoSize = True
        Me.cbxAtivo.CustomTemplate = "TemporarioCheckBox"
        Me.cbxAtivo.Location = New System.Drawing.Point(171, 146)
        Me.cbxAtivo.Name = "cbxAtivo"
        Me.cbxAtivo.Size = New System.Drawing.Size(88, 17)
        Me.cbxAtivo.TabIndex = 3
        Me.cbxAtivo.Text = "Serviço ativo"
        '
        'txtSubentidade
        '
        Me.txtSubentidade.AllowDrag = False
        Me.txtSubentidade.Location = New System.Drawing.Point(113, 86)
        Me.txtSubentidade.Name = "txtSubentidade"
        Me.txtSubentidade.Size = New System.Drawing.Size(146, 20)
        Me.txtSubentidade.TabIndex = 1
        '
        'txtEntidade
        '
        Me.txtEntidade.AllowDrag = False
        Me.txtEntidade.Location = New System.Drawing.Point(113, 54)
        Me.txtEntidade.Name = "txtEntidade"
        Me.txtEntidade.Size = New System.Drawing.Size(146, 20)
        Me.txtEntidade.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Location = New System.Drawing.Point(6, 89)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Subentidade"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Location = New System.Drawing.Point(6, 57)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Entidade"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnGravar
        '
        Me.btnGravar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btnGravar.CustomTemplate = "BtSoTexto"
        Me.btnGravar.Location = New System.Drawing.Point(410, 288)
        Me.btnGravar.Name = "btnGravar"
        Me.btnGravar.Size = New System.Drawing.Size(75, 23)
        Me.btnGravar.TabIndex = 2
        Me.btnGravar.Text = "Guardar"
        '
        'gbIZIpay
        '
        Me.gbIZIpay.Anchor = CType(((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.gbIZIpay.Controls.Add(Me.Label7)
        Me.gbIZIpay.Controls.Add(Me.Label6)
        Me.gbIZIpay.Controls.Add(Me.txtEntidadeIZI)
        Me.gbIZIpay.Controls.Add(Me.txtSubEntIZI)
        Me.gbIZIpay.Controls.Add(Me.chkIZIpayAtivo)
        Me.gbIZIpay.Controls.Add(Me.txtIZIAppSecret)
        Me.gbIZIpay.Controls.Add(Me.Label5)
        Me.gbIZIpay.Controls.Add(Me.Label4)
        Me.gbIZIpay.Controls.Add(Me.txtIZIAppId)
        Me.gbIZIpay.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.gbIZIpay.Location = New System.Drawing.Point(0, 175)
        Me.gbIZIpay.Name = "gbIZIpay"
        Me.gbIZIpay.Size = New System.Drawing.Size(512, 107)
        Me.gbIZIpay.TabIndex = 1
        Me.gbIZIpay.TabStop = False
        Me.gbIZIpay.Text = "IZI pay"
        '
        'Label7
        '
        Me.Label7.CustomTemplate = "TemporarioLegendas"
        Me.Label7.Location = New System.Drawing.Point(265, 21)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(84, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Número"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.CustomTemplate = "TemporarioLegendas"
        Me.Label6.Location = New System.Drawing.Point(262, 53)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(87, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Nome"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEntidadeIZI
        '
        Me.txtEntidadeIZI.AllowDrag = False
        Me.txtEntidadeIZI.Location = New System.Drawing.Point(352, 18)
        Me.txtEntidadeIZI.Name = "txtEntidadeIZI"
        Me.txtEntidadeIZI.Size = New System.Drawing.Size(146, 20)
        Me.txtEntidadeIZI.TabIndex = 1
        '
        'txtSubEntIZI
        '
        Me.txtSubEntIZI.AllowDrag = False
        Me.txtSubEntIZI.Location = New System.Drawing.Point(352, 50)
        Me.txtSubEntIZI.Name = "txtSubEntIZI"
        Me.txtSubEntIZI.Size = New System.Drawing.Size(70, 20)
        Me.txtSubEntIZI.TabIndex = 1
        '
        'chkIZIpayAtivo
        '
        Me.chkIZIpayAtivo.AutoSize = True
        Me.chkIZIpayAtivo.CustomTemplate = "TemporarioCheckBox"
        Me.chkIZIpayAtivo.Location = New System.Drawing.Point(171, 78)
        Me.chkIZIpayAtivo.Name = "chkIZIpayAtivo"
        Me.chkIZIpayAtivo.Size = New System.Drawing.Size(88, 17)
        Me.chkIZIpayAtivo.TabIndex = 3
        Me.chkIZIpayAtivo.Text = "Serviço ativo"
        '
        'txtIZIAppSecret
        '
        Me.txtIZIAppSecret.AllowDrag = False
        Me.txtIZIAppSecret.Location = New System.Drawing.Point(113, 46)
        Me.txtIZIAppSecret.Name = "txtIZIAppSecret"
        Me.txtIZIAppSecret.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtIZIAppSecret.Size = New System.Drawing.Size(146, 20)
        Me.txtIZIAppSecret.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.CustomTemplate = "TemporarioLegendas"
        Me.Label5.Location = New System.Drawing.Point(9, 49)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(101, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "AppSecret"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.CustomTemplate = "TemporarioLegendas"
        Me.Label4.Location = New System.Drawing.Point(9, 23)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(101, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "AppID"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtIZIAppId
        '
        Me.txtIZIAppId.AllowDrag = False
        Me.txtIZIAppId.Location = New System.Drawing.Point(113, 20)
        Me.txtIZIAppId.Name = "txtIZIAppId"
        Me.txtIZIAppId.Size = New System.Drawing.Size(146, 20)
        Me.txtIZIAppId.TabIndex = 1
        '
        'IFThenPayConfigControl
        '
        Me.Controls.Add(Me.gbIZIpay)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnGravar)
        Me.Size = New System.Drawing.Size(512, 320)
        Me.GroupBox1.ResumeLayout(False)
        Me.gbIZIpay.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents btnGravar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents txtSubentidade As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtEntidade As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cbxAtivo As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtApiKey As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents gbIZIpay As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents chkIZIpayAtivo As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents txtIZIAppSecret As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label5 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtIZIAppId As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label7 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label6 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtEntidadeIZI As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtSubEntIZI As Gizmox.WebGUI.Forms.TextBox
End Class
