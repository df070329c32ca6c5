<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Email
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
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.BtGravarConfEmail = New Gizmox.WebGUI.Forms.Button()
        Me.lbMsgDocsCC = New Gizmox.WebGUI.Forms.Label()
        Me.txtEmailMsgCC = New Gizmox.WebGUI.Forms.TextBox()
        Me.lbMsgDocsVenda = New Gizmox.WebGUI.Forms.Label()
        Me.txtEmailMsgDocs = New Gizmox.WebGUI.Forms.TextBox()
        Me.GroupBox2 = New Gizmox.WebGUI.Forms.GroupBox()
        Me.btMensagensEmail = New Gizmox.WebGUI.Forms.Button()
        Me.Label9 = New Gizmox.WebGUI.Forms.Label()
        Me.lbMsgDocsRecibos = New Gizmox.WebGUI.Forms.Label()
        Me.Label8 = New Gizmox.WebGUI.Forms.Label()
        Me.txtAssuntoRecibos = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtMsgEmailRecibos = New Gizmox.WebGUI.Forms.TextBox()
        Me.lbMsgDocsPend = New Gizmox.WebGUI.Forms.Label()
        Me.Label12 = New Gizmox.WebGUI.Forms.Label()
        Me.txtMsgEmailPendentes = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtAssuntoPendentes = New Gizmox.WebGUI.Forms.TextBox()
        Me.chkEnvioEmailResponsavel = New Gizmox.WebGUI.Forms.CheckBox()
        Me.txtAssuntoDocumentosDeVenda = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtAssuntoContaCorrente = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label11 = New Gizmox.WebGUI.Forms.Label()
        Me.Label10 = New Gizmox.WebGUI.Forms.Label()
        Me.Label7 = New Gizmox.WebGUI.Forms.Label()
        Me.Label6 = New Gizmox.WebGUI.Forms.Label()
        Me.txtEmailPara = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtEmailDe = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label5 = New Gizmox.WebGUI.Forms.Label()
        Me.btTestarEmail = New Gizmox.WebGUI.Forms.Button()
        Me.GroupBox1 = New Gizmox.WebGUI.Forms.GroupBox()
        Me.txtPortaEmail = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtPasswordEmail = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtLoginEmail = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtSMTP = New Gizmox.WebGUI.Forms.TextBox()
        Me.ChkSSL = New Gizmox.WebGUI.Forms.CheckBox()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.txtEmissor = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label14 = New Gizmox.WebGUI.Forms.Label()
        Me.GroupBox3 = New Gizmox.WebGUI.Forms.GroupBox()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.btAdicionarAlunoEmailInst = New Gizmox.WebGUI.Forms.Button()
        Me.btAtualizarListaInstitucional = New Gizmox.WebGUI.Forms.Button()
        Me.btApagarEmailInst = New Gizmox.WebGUI.Forms.Button()
        Me.DGConfigEmailInstitucional = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtNumeroProcesso = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtNomeAluno = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtEmailInstitucional = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgChkAmbos = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.dgImgRemover = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.dgChkSel = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.Label15 = New Gizmox.WebGUI.Forms.Label()
        Me.chkSelTodos = New Gizmox.WebGUI.Forms.CheckBox()
        Me.txtAssuntoAvisoFaturacao = New Gizmox.WebGUI.Forms.TextBox()
        Me.gpAvisosFaturacao = New Gizmox.WebGUI.Forms.GroupBox()
        Me.Label17 = New Gizmox.WebGUI.Forms.Label()
        Me.Label16 = New Gizmox.WebGUI.Forms.Label()
        Me.txtMensagemAvisoFaturacao = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label13 = New Gizmox.WebGUI.Forms.Label()
        Me.txtEmailCopia = New Gizmox.WebGUI.Forms.TextBox()
        Me.gbEnderecoCopia = New Gizmox.WebGUI.Forms.GroupBox()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.DGConfigEmailInstitucional, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpAvisosFaturacao.SuspendLayout()
        Me.gbEnderecoCopia.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtGravarConfEmail
        '
        Me.BtGravarConfEmail.BackColor = System.Drawing.Color.White
        Me.BtGravarConfEmail.CustomTemplate = "BtGravar_Style"
        Me.BtGravarConfEmail.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtGravarConfEmail.ForeColor = System.Drawing.Color.Blue
        Me.BtGravarConfEmail.Location = New System.Drawing.Point(898, 605)
        Me.BtGravarConfEmail.Name = "BtGravarConfEmail"
        Me.BtGravarConfEmail.Size = New System.Drawing.Size(26, 25)
        Me.BtGravarConfEmail.TabIndex = 6
        Me.BtGravarConfEmail.Text = "G"
        '
        'lbMsgDocsCC
        '
        Me.lbMsgDocsCC.CustomTemplate = "TemporarioLegendas"
        Me.lbMsgDocsCC.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbMsgDocsCC.ForeColor = System.Drawing.Color.Blue
        Me.lbMsgDocsCC.Location = New System.Drawing.Point(8, 170)
        Me.lbMsgDocsCC.Name = "lbMsgDocsCC"
        Me.lbMsgDocsCC.Size = New System.Drawing.Size(167, 17)
        Me.lbMsgDocsCC.TabIndex = 0
        Me.lbMsgDocsCC.Text = "Mensagem conta corrente"
        Me.lbMsgDocsCC.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEmailMsgCC
        '
        Me.txtEmailMsgCC.AllowDrag = False
        Me.txtEmailMsgCC.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtEmailMsgCC.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtEmailMsgCC.Location = New System.Drawing.Point(178, 167)
        Me.txtEmailMsgCC.MaxLength = 300
        Me.txtEmailMsgCC.Multiline = True
        Me.txtEmailMsgCC.Name = "txtEmailMsgCC"
        Me.txtEmailMsgCC.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.txtEmailMsgCC.Size = New System.Drawing.Size(272, 53)
        Me.txtEmailMsgCC.TabIndex = 1
        '
        'lbMsgDocsVenda
        '
        Me.lbMsgDocsVenda.CustomTemplate = "TemporarioLegendas"
        Me.lbMsgDocsVenda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbMsgDocsVenda.ForeColor = System.Drawing.Color.Blue
        Me.lbMsgDocsVenda.Location = New System.Drawing.Point(8, 67)
        Me.lbMsgDocsVenda.Name = "lbMsgDocsVenda"
        Me.lbMsgDocsVenda.Size = New System.Drawing.Size(167, 18)
        Me.lbMsgDocsVenda.TabIndex = 0
        Me.lbMsgDocsVenda.Text = "Mensagem docs. de venda"
        Me.lbMsgDocsVenda.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEmailMsgDocs
        '
        Me.txtEmailMsgDocs.AllowDrag = False
        Me.txtEmailMsgDocs.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtEmailMsgDocs.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtEmailMsgDocs.Location = New System.Drawing.Point(178, 66)
        Me.txtEmailMsgDocs.MaxLength = 300
        Me.txtEmailMsgDocs.Multiline = True
        Me.txtEmailMsgDocs.Name = "txtEmailMsgDocs"
        Me.txtEmailMsgDocs.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.txtEmailMsgDocs.Size = New System.Drawing.Size(272, 53)
        Me.txtEmailMsgDocs.TabIndex = 1
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((Gizmox.WebGUI.Forms.AnchorStyles.Left Or Gizmox.WebGUI.Forms.AnchorStyles.Top) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.btMensagensEmail)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.lbMsgDocsRecibos)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.txtAssuntoRecibos)
        Me.GroupBox2.Controls.Add(Me.txtMsgEmailRecibos)
        Me.GroupBox2.Controls.Add(Me.lbMsgDocsPend)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.txtMsgEmailPendentes)
        Me.GroupBox2.Controls.Add(Me.txtAssuntoPendentes)
        Me.GroupBox2.Controls.Add(Me.chkEnvioEmailResponsavel)
        Me.GroupBox2.Controls.Add(Me.txtAssuntoDocumentosDeVenda)
        Me.GroupBox2.Controls.Add(Me.txtAssuntoContaCorrente)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.lbMsgDocsCC)
        Me.GroupBox2.Controls.Add(Me.txtEmailMsgCC)
        Me.GroupBox2.Controls.Add(Me.lbMsgDocsVenda)
        Me.GroupBox2.Controls.Add(Me.txtEmailMsgDocs)
        Me.GroupBox2.CustomTemplate = "TemporarioTitulo"
        Me.GroupBox2.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.GroupBox2.Location = New System.Drawing.Point(9, 354)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(915, 246)
        Me.GroupBox2.TabIndex = 10
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Mensagens"
        '
        'btMensagensEmail
        '
        Me.btMensagensEmail.BackColor = System.Drawing.Color.White
        Me.btMensagensEmail.CustomTemplate = "BtSoTexto"
        Me.btMensagensEmail.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btMensagensEmail.ForeColor = System.Drawing.Color.Blue
        Me.btMensagensEmail.Location = New System.Drawing.Point(22, 215)
        Me.btMensagensEmail.Name = "btMensagensEmail"
        Me.btMensagensEmail.Size = New System.Drawing.Size(134, 25)
        Me.btMensagensEmail.TabIndex = 6
        Me.btMensagensEmail.Text = "Outras mensagens"
        Me.ToolTip1.SetToolTip(Me.btMensagensEmail, "Mensagens de envio de email para outros tipos de documento")
        Me.btMensagensEmail.Visible = False
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 15)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(431, 18)
        Me.Label9.TabIndex = 11
        Me.Label9.Text = "O limite máximo para as mensagens de email são de 300 caracteres"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbMsgDocsRecibos
        '
        Me.lbMsgDocsRecibos.CustomTemplate = "TemporarioLegendas"
        Me.lbMsgDocsRecibos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbMsgDocsRecibos.ForeColor = System.Drawing.Color.Blue
        Me.lbMsgDocsRecibos.Location = New System.Drawing.Point(467, 170)
        Me.lbMsgDocsRecibos.Name = "lbMsgDocsRecibos"
        Me.lbMsgDocsRecibos.Size = New System.Drawing.Size(167, 17)
        Me.lbMsgDocsRecibos.TabIndex = 0
        Me.lbMsgDocsRecibos.Text = "Mensagem docs. recibos"
        Me.lbMsgDocsRecibos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.CustomTemplate = "TemporarioLegendas"
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(467, 141)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(167, 17)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Assunto docs. recibos"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtAssuntoRecibos
        '
        Me.txtAssuntoRecibos.AllowDrag = False
        Me.txtAssuntoRecibos.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtAssuntoRecibos.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtAssuntoRecibos.Location = New System.Drawing.Point(637, 138)
        Me.txtAssuntoRecibos.Name = "txtAssuntoRecibos"
        Me.txtAssuntoRecibos.Size = New System.Drawing.Size(272, 20)
        Me.txtAssuntoRecibos.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtAssuntoRecibos, "Assunto de e-mail de documentos de clientes que estão por liquidar")
        '
        'txtMsgEmailRecibos
        '
        Me.txtMsgEmailRecibos.AllowDrag = False
        Me.txtMsgEmailRecibos.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtMsgEmailRecibos.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtMsgEmailRecibos.Location = New System.Drawing.Point(637, 167)
        Me.txtMsgEmailRecibos.MaxLength = 300
        Me.txtMsgEmailRecibos.Multiline = True
        Me.txtMsgEmailRecibos.Name = "txtMsgEmailRecibos"
        Me.txtMsgEmailRecibos.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.txtMsgEmailRecibos.Size = New System.Drawing.Size(272, 53)
        Me.txtMsgEmailRecibos.TabIndex = 1
        '
        'lbMsgDocsPend
        '
        Me.lbMsgDocsPend.CustomTemplate = "TemporarioLegendas"
        Me.lbMsgDocsPend.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbMsgDocsPend.ForeColor = System.Drawing.Color.Blue
        Me.lbMsgDocsPend.Location = New System.Drawing.Point(467, 68)
        Me.lbMsgDocsPend.Name = "lbMsgDocsPend"
        Me.lbMsgDocsPend.Size = New System.Drawing.Size(167, 17)
        Me.lbMsgDocsPend.TabIndex = 0
        Me.lbMsgDocsPend.Text = "Mensagem docs. pendentes"
        Me.lbMsgDocsPend.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Me.Label12.CustomTemplate = "TemporarioLegendas"
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(467, 41)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(167, 17)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Assunto docs. pendentes"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMsgEmailPendentes
        '
        Me.txtMsgEmailPendentes.AllowDrag = False
        Me.txtMsgEmailPendentes.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtMsgEmailPendentes.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtMsgEmailPendentes.Location = New System.Drawing.Point(637, 66)
        Me.txtMsgEmailPendentes.MaxLength = 300
        Me.txtMsgEmailPendentes.Multiline = True
        Me.txtMsgEmailPendentes.Name = "txtMsgEmailPendentes"
        Me.txtMsgEmailPendentes.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.txtMsgEmailPendentes.Size = New System.Drawing.Size(272, 53)
        Me.txtMsgEmailPendentes.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtMsgEmailPendentes, "Mensagem de e-mail de documentos de clientes que estão por liquidar")
        '
        'txtAssuntoPendentes
        '
        Me.txtAssuntoPendentes.AllowDrag = False
        Me.txtAssuntoPendentes.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtAssuntoPendentes.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtAssuntoPendentes.Location = New System.Drawing.Point(637, 39)
        Me.txtAssuntoPendentes.Name = "txtAssuntoPendentes"
        Me.txtAssuntoPendentes.Size = New System.Drawing.Size(272, 20)
        Me.txtAssuntoPendentes.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtAssuntoPendentes, "Assunto de e-mail de documentos de clientes que estão por liquidar")
        '
        'chkEnvioEmailResponsavel
        '
        Me.chkEnvioEmailResponsavel.CustomTemplate = "TemporarioCheckBox"
        Me.chkEnvioEmailResponsavel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEnvioEmailResponsavel.ForeColor = System.Drawing.Color.Blue
        Me.chkEnvioEmailResponsavel.Location = New System.Drawing.Point(470, 223)
        Me.chkEnvioEmailResponsavel.Name = "chkEnvioEmailResponsavel"
        Me.chkEnvioEmailResponsavel.Size = New System.Drawing.Size(366, 17)
        Me.chkEnvioEmailResponsavel.TabIndex = 7
        Me.chkEnvioEmailResponsavel.Text = "Enviar email para o responsável financeiro da fatura"
        Me.ToolTip1.SetToolTip(Me.chkEnvioEmailResponsavel, "Sempre que possível o destinatário do email será o responsável financeiro da fatur" & _
                "a")
        '
        'txtAssuntoDocumentosDeVenda
        '
        Me.txtAssuntoDocumentosDeVenda.AllowDrag = False
        Me.txtAssuntoDocumentosDeVenda.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtAssuntoDocumentosDeVenda.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtAssuntoDocumentosDeVenda.Location = New System.Drawing.Point(178, 39)
        Me.txtAssuntoDocumentosDeVenda.Name = "txtAssuntoDocumentosDeVenda"
        Me.txtAssuntoDocumentosDeVenda.Size = New System.Drawing.Size(272, 20)
        Me.txtAssuntoDocumentosDeVenda.TabIndex = 1
        '
        'txtAssuntoContaCorrente
        '
        Me.txtAssuntoContaCorrente.AllowDrag = False
        Me.txtAssuntoContaCorrente.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtAssuntoContaCorrente.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtAssuntoContaCorrente.Location = New System.Drawing.Point(178, 138)
        Me.txtAssuntoContaCorrente.Name = "txtAssuntoContaCorrente"
        Me.txtAssuntoContaCorrente.Size = New System.Drawing.Size(272, 20)
        Me.txtAssuntoContaCorrente.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.CustomTemplate = "TemporarioLegendas"
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(8, 141)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(167, 17)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Assunto conta corrente"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.CustomTemplate = "TemporarioLegendas"
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(8, 41)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(167, 17)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Assunto docs. de venda"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(6, 99)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(467, 33)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "O teste de envio de Email irá enviar uma simples mensagem e um ficheiro de texto e" & _
            "m anexo"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.CustomTemplate = "TemporarioLegendas"
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(19, 49)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(114, 17)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Para"
        '
        'txtEmailPara
        '
        Me.txtEmailPara.AllowDrag = False
        Me.txtEmailPara.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtEmailPara.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtEmailPara.Location = New System.Drawing.Point(136, 46)
        Me.txtEmailPara.Name = "txtEmailPara"
        Me.txtEmailPara.Size = New System.Drawing.Size(302, 20)
        Me.txtEmailPara.TabIndex = 1
        '
        'txtEmailDe
        '
        Me.txtEmailDe.AllowDrag = False
        Me.txtEmailDe.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtEmailDe.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtEmailDe.Location = New System.Drawing.Point(136, 20)
        Me.txtEmailDe.Name = "txtEmailDe"
        Me.txtEmailDe.Size = New System.Drawing.Size(302, 20)
        Me.txtEmailDe.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.CustomTemplate = "TemporarioLegendas"
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(19, 23)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(114, 17)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Email De"
        '
        'btTestarEmail
        '
        Me.btTestarEmail.BackColor = System.Drawing.Color.White
        Me.btTestarEmail.CustomTemplate = "BtSoTexto"
        Me.btTestarEmail.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btTestarEmail.ForeColor = System.Drawing.Color.Blue
        Me.btTestarEmail.Location = New System.Drawing.Point(366, 69)
        Me.btTestarEmail.Name = "btTestarEmail"
        Me.btTestarEmail.Size = New System.Drawing.Size(72, 25)
        Me.btTestarEmail.TabIndex = 6
        Me.btTestarEmail.Text = "Testar"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txtEmailPara)
        Me.GroupBox1.Controls.Add(Me.txtEmailDe)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.btTestarEmail)
        Me.GroupBox1.CustomTemplate = "TemporarioTitulo"
        Me.GroupBox1.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.GroupBox1.Location = New System.Drawing.Point(9, 144)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(476, 141)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Dados para teste de Email"
        '
        'txtPortaEmail
        '
        Me.txtPortaEmail.AllowDrag = False
        Me.txtPortaEmail.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtPortaEmail.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtPortaEmail.Location = New System.Drawing.Point(145, 84)
        Me.txtPortaEmail.Name = "txtPortaEmail"
        Me.txtPortaEmail.Size = New System.Drawing.Size(177, 20)
        Me.txtPortaEmail.TabIndex = 1
        '
        'txtPasswordEmail
        '
        Me.txtPasswordEmail.AllowDrag = False
        Me.txtPasswordEmail.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtPasswordEmail.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtPasswordEmail.Location = New System.Drawing.Point(145, 58)
        Me.txtPasswordEmail.Name = "txtPasswordEmail"
        Me.txtPasswordEmail.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPasswordEmail.Size = New System.Drawing.Size(177, 20)
        Me.txtPasswordEmail.TabIndex = 1
        '
        'txtLoginEmail
        '
        Me.txtLoginEmail.AllowDrag = False
        Me.txtLoginEmail.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtLoginEmail.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtLoginEmail.Location = New System.Drawing.Point(145, 32)
        Me.txtLoginEmail.Name = "txtLoginEmail"
        Me.txtLoginEmail.Size = New System.Drawing.Size(177, 20)
        Me.txtLoginEmail.TabIndex = 1
        '
        'txtSMTP
        '
        Me.txtSMTP.AllowDrag = False
        Me.txtSMTP.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtSMTP.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtSMTP.Location = New System.Drawing.Point(145, 6)
        Me.txtSMTP.Name = "txtSMTP"
        Me.txtSMTP.Size = New System.Drawing.Size(177, 20)
        Me.txtSMTP.TabIndex = 1
        '
        'ChkSSL
        '
        Me.ChkSSL.AutoSize = True
        Me.ChkSSL.CustomTemplate = "TemporarioCheckBox"
        Me.ChkSSL.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkSSL.ForeColor = System.Drawing.Color.Blue
        Me.ChkSSL.Location = New System.Drawing.Point(145, 117)
        Me.ChkSSL.Name = "ChkSSL"
        Me.ChkSSL.Size = New System.Drawing.Size(46, 17)
        Me.ChkSSL.TabIndex = 7
        Me.ChkSSL.Text = "SSL"
        '
        'Label4
        '
        Me.Label4.CustomTemplate = "TemporarioLegendas"
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(12, 87)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(130, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Porta"
        '
        'Label3
        '
        Me.Label3.CustomTemplate = "TemporarioLegendas"
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(12, 61)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(130, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Password"
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(12, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(130, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Login"
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(130, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "SMTP"
        '
        'txtEmissor
        '
        Me.txtEmissor.AllowDrag = False
        Me.txtEmissor.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtEmissor.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtEmissor.Location = New System.Drawing.Point(136, 20)
        Me.txtEmissor.Name = "txtEmissor"
        Me.txtEmissor.Size = New System.Drawing.Size(302, 20)
        Me.txtEmissor.TabIndex = 1
        '
        'Label14
        '
        Me.Label14.CustomTemplate = "TemporarioLegendas"
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(19, 23)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(114, 17)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Emissor"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtEmissor)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.CustomTemplate = "TemporarioTitulo"
        Me.GroupBox3.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.GroupBox3.Location = New System.Drawing.Point(9, 292)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(476, 54)
        Me.GroupBox3.TabIndex = 10
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Email de Faturação"
        '
        'btAdicionarAlunoEmailInst
        '
        Me.btAdicionarAlunoEmailInst.BackColor = System.Drawing.Color.White
        Me.btAdicionarAlunoEmailInst.CustomTemplate = "BtAdicionar_Style"
        Me.btAdicionarAlunoEmailInst.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btAdicionarAlunoEmailInst.ForeColor = System.Drawing.Color.Blue
        Me.btAdicionarAlunoEmailInst.Location = New System.Drawing.Point(698, 6)
        Me.btAdicionarAlunoEmailInst.Name = "btAdicionarAlunoEmailInst"
        Me.btAdicionarAlunoEmailInst.Size = New System.Drawing.Size(25, 25)
        Me.btAdicionarAlunoEmailInst.TabIndex = 6
        Me.btAdicionarAlunoEmailInst.Text = "+"
        Me.ToolTip1.SetToolTip(Me.btAdicionarAlunoEmailInst, "Adicionar alunos que vão receber a faturação pelo endereço de e-mail institucional" & _
                ".")
        '
        'btAtualizarListaInstitucional
        '
        Me.btAtualizarListaInstitucional.BackColor = System.Drawing.Color.White
        Me.btAtualizarListaInstitucional.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btAtualizarListaInstitucional.ForeColor = System.Drawing.Color.Blue
        Me.btAtualizarListaInstitucional.Location = New System.Drawing.Point(728, 6)
        Me.btAtualizarListaInstitucional.Name = "btAtualizarListaInstitucional"
        Me.btAtualizarListaInstitucional.Size = New System.Drawing.Size(25, 25)
        Me.btAtualizarListaInstitucional.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.btAtualizarListaInstitucional, "Atualizar lista")
        '
        'btApagarEmailInst
        '
        Me.btApagarEmailInst.BackColor = System.Drawing.Color.White
        Me.btApagarEmailInst.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btApagarEmailInst.ForeColor = System.Drawing.Color.Blue
        Me.btApagarEmailInst.Location = New System.Drawing.Point(899, 7)
        Me.btApagarEmailInst.Name = "btApagarEmailInst"
        Me.btApagarEmailInst.Size = New System.Drawing.Size(25, 25)
        Me.btApagarEmailInst.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.btApagarEmailInst, "Apagar registos selecionados")
        '
        'DGConfigEmailInstitucional
        '
        Me.DGConfigEmailInstitucional.AllowDrag = False
        Me.DGConfigEmailInstitucional.AllowUserToAddRows = False
        Me.DGConfigEmailInstitucional.AllowUserToDeleteRows = False
        Me.DGConfigEmailInstitucional.AllowUserToResizeColumns = False
        Me.DGConfigEmailInstitucional.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle1.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGConfigEmailInstitucional.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DGConfigEmailInstitucional.Anchor = CType(((Gizmox.WebGUI.Forms.AnchorStyles.Left Or Gizmox.WebGUI.Forms.AnchorStyles.Top) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.DGConfigEmailInstitucional.AutoSizeColumnsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGConfigEmailInstitucional.BackgroundColor = System.Drawing.Color.White
        Me.DGConfigEmailInstitucional.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGConfigEmailInstitucional.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Fixed3D
        Me.DGConfigEmailInstitucional.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle2.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle2.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.True
        Me.DGConfigEmailInstitucional.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DGConfigEmailInstitucional.ColumnHeadersHeight = 26
        Me.DGConfigEmailInstitucional.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtNumeroProcesso, Me.dgtNomeAluno, Me.dgtEmailInstitucional, Me.dgChkAmbos, Me.dgImgRemover, Me.dgChkSel, Me.DataGridViewTextBoxColumn1})
        Me.DGConfigEmailInstitucional.CustomTemplate = "TemporarioNovoStyle"
        Me.DGConfigEmailInstitucional.ItemsPerPage = 30
        Me.DGConfigEmailInstitucional.Location = New System.Drawing.Point(496, 35)
        Me.DGConfigEmailInstitucional.Name = "DGConfigEmailInstitucional"
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle3.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(181, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.True
        Me.DGConfigEmailInstitucional.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DGConfigEmailInstitucional.RowHeadersVisible = False
        Me.DGConfigEmailInstitucional.RowHeadersWidth = 50
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle4.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGConfigEmailInstitucional.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.DGConfigEmailInstitucional.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGConfigEmailInstitucional.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGConfigEmailInstitucional.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DGConfigEmailInstitucional.Size = New System.Drawing.Size(428, 311)
        Me.DGConfigEmailInstitucional.TabIndex = 0
        '
        'dgtNumeroProcesso
        '
        Me.dgtNumeroProcesso.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtNumeroProcesso.HeaderText = "Nº Proc."
        Me.dgtNumeroProcesso.MinimumWidth = 70
        Me.dgtNumeroProcesso.Name = "dgtNumeroProcesso"
        Me.dgtNumeroProcesso.ReadOnly = True
        Me.dgtNumeroProcesso.Width = 70
        '
        'dgtNomeAluno
        '
        Me.dgtNomeAluno.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle5.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtNomeAluno.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgtNomeAluno.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtNomeAluno.HeaderText = "Nome aluno"
        Me.dgtNomeAluno.MinimumWidth = 130
        Me.dgtNomeAluno.Name = "dgtNomeAluno"
        Me.dgtNomeAluno.ReadOnly = True
        Me.dgtNomeAluno.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtNomeAluno.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgtNomeAluno.Width = 200
        '
        'dgtEmailInstitucional
        '
        Me.dgtEmailInstitucional.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtEmailInstitucional.HeaderText = "Email institucional"
        Me.dgtEmailInstitucional.MinimumWidth = 100
        Me.dgtEmailInstitucional.Name = "dgtEmailInstitucional"
        Me.dgtEmailInstitucional.ReadOnly = True
        Me.dgtEmailInstitucional.Width = 120
        '
        'dgChkAmbos
        '
        Me.dgChkAmbos.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgChkAmbos.HeaderText = "Env. Ambos"
        Me.dgChkAmbos.MinimumWidth = 25
        Me.dgChkAmbos.Name = "dgChkAmbos"
        Me.dgChkAmbos.ToolTipText = "Envia para o email pessoal do aluno e para o institucional"
        Me.dgChkAmbos.Width = 80
        '
        'dgImgRemover
        '
        Me.dgImgRemover.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgImgRemover.HeaderText = " "
        Me.dgImgRemover.MinimumWidth = 25
        Me.dgImgRemover.Name = "dgImgRemover"
        Me.dgImgRemover.Width = 25
        '
        'dgChkSel
        '
        Me.dgChkSel.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgChkSel.HeaderText = "S"
        Me.dgChkSel.MinimumWidth = 25
        Me.dgChkSel.Name = "dgChkSel"
        Me.dgChkSel.ToolTipText = "Selecionar"
        Me.dgChkSel.Width = 25
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.HeaderText = " "
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.CustomTemplate = "LegendasFonteECor"
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(493, 13)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(56, 13)
        Me.Label15.TabIndex = 8
        Me.Label15.Text = "Alunos - Envio E-Mail institucional"
        '
        'chkSelTodos
        '
        Me.chkSelTodos.AutoSize = True
        Me.chkSelTodos.CustomTemplate = "TemporarioCheckBox"
        Me.chkSelTodos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSelTodos.ForeColor = System.Drawing.Color.Blue
        Me.chkSelTodos.Location = New System.Drawing.Point(760, 11)
        Me.chkSelTodos.Name = "chkSelTodos"
        Me.chkSelTodos.Size = New System.Drawing.Size(134, 17)
        Me.chkSelTodos.TabIndex = 9
        Me.chkSelTodos.Text = "Marcar/Desmarcar"
        '
        'txtAssuntoAvisoFaturacao
        '
        Me.txtAssuntoAvisoFaturacao.AllowDrag = False
        Me.txtAssuntoAvisoFaturacao.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtAssuntoAvisoFaturacao.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtAssuntoAvisoFaturacao.Location = New System.Drawing.Point(178, 41)
        Me.txtAssuntoAvisoFaturacao.MaxLength = 255
        Me.txtAssuntoAvisoFaturacao.Name = "txtAssuntoAvisoFaturacao"
        Me.txtAssuntoAvisoFaturacao.Size = New System.Drawing.Size(272, 20)
        Me.txtAssuntoAvisoFaturacao.TabIndex = 1
        '
        'gpAvisosFaturacao
        '
        Me.gpAvisosFaturacao.Controls.Add(Me.Label17)
        Me.gpAvisosFaturacao.Controls.Add(Me.Label16)
        Me.gpAvisosFaturacao.Controls.Add(Me.txtMensagemAvisoFaturacao)
        Me.gpAvisosFaturacao.Controls.Add(Me.Label13)
        Me.gpAvisosFaturacao.Controls.Add(Me.txtAssuntoAvisoFaturacao)
        Me.gpAvisosFaturacao.CustomTemplate = "TemporarioTitulo"
        Me.gpAvisosFaturacao.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.gpAvisosFaturacao.Location = New System.Drawing.Point(9, 605)
        Me.gpAvisosFaturacao.Name = "gpAvisosFaturacao"
        Me.gpAvisosFaturacao.Size = New System.Drawing.Size(476, 129)
        Me.gpAvisosFaturacao.TabIndex = 10
        Me.gpAvisosFaturacao.TabStop = False
        Me.gpAvisosFaturacao.Text = "Avisos de faturação"
        Me.gpAvisosFaturacao.Visible = False
        '
        'Label17
        '
        Me.Label17.CustomTemplate = "TemporarioLegendas"
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(6, 68)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(167, 17)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "Mensagem"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(8, 17)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(431, 18)
        Me.Label16.TabIndex = 11
        Me.Label16.Text = "O limite máximo para as mensagens de email são de 300 caracteres"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMensagemAvisoFaturacao
        '
        Me.txtMensagemAvisoFaturacao.AllowDrag = False
        Me.txtMensagemAvisoFaturacao.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtMensagemAvisoFaturacao.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtMensagemAvisoFaturacao.Location = New System.Drawing.Point(178, 67)
        Me.txtMensagemAvisoFaturacao.MaxLength = 300
        Me.txtMensagemAvisoFaturacao.Multiline = True
        Me.txtMensagemAvisoFaturacao.Name = "txtMensagemAvisoFaturacao"
        Me.txtMensagemAvisoFaturacao.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.txtMensagemAvisoFaturacao.Size = New System.Drawing.Size(272, 53)
        Me.txtMensagemAvisoFaturacao.TabIndex = 1
        '
        'Label13
        '
        Me.Label13.CustomTemplate = "TemporarioLegendas"
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(8, 42)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(167, 17)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Assunto"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEmailCopia
        '
        Me.txtEmailCopia.AllowDrag = False
        Me.txtEmailCopia.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.txtEmailCopia.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.txtEmailCopia.Location = New System.Drawing.Point(19, 41)
        Me.txtEmailCopia.MaxLength = 255
        Me.txtEmailCopia.Name = "txtEmailCopia"
        Me.txtEmailCopia.Size = New System.Drawing.Size(350, 20)
        Me.txtEmailCopia.TabIndex = 1
        '
        'gbEnderecoCopia
        '
        Me.gbEnderecoCopia.Controls.Add(Me.txtEmailCopia)
        Me.gbEnderecoCopia.CustomTemplate = "TemporarioTitulo"
        Me.gbEnderecoCopia.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.gbEnderecoCopia.Location = New System.Drawing.Point(496, 605)
        Me.gbEnderecoCopia.Name = "gbEnderecoCopia"
        Me.gbEnderecoCopia.Size = New System.Drawing.Size(384, 129)
        Me.gbEnderecoCopia.TabIndex = 10
        Me.gbEnderecoCopia.TabStop = False
        Me.gbEnderecoCopia.Text = "Endereço para envio de cópia de e-mail enviado"
        Me.gbEnderecoCopia.Visible = False
        '
        'Email
        '
        Me.AutoScroll = True
        Me.Controls.Add(Me.gbEnderecoCopia)
        Me.Controls.Add(Me.gpAvisosFaturacao)
        Me.Controls.Add(Me.btApagarEmailInst)
        Me.Controls.Add(Me.chkSelTodos)
        Me.Controls.Add(Me.btAtualizarListaInstitucional)
        Me.Controls.Add(Me.btAdicionarAlunoEmailInst)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.DGConfigEmailInstitucional)
        Me.Controls.Add(Me.BtGravarConfEmail)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ChkSSL)
        Me.Controls.Add(Me.txtSMTP)
        Me.Controls.Add(Me.txtLoginEmail)
        Me.Controls.Add(Me.txtPasswordEmail)
        Me.Controls.Add(Me.txtPortaEmail)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Size = New System.Drawing.Size(930, 746)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.DGConfigEmailInstitucional, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpAvisosFaturacao.ResumeLayout(False)
        Me.gbEnderecoCopia.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents BtGravarConfEmail As Gizmox.WebGUI.Forms.Button
    Friend WithEvents lbMsgDocsCC As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtEmailMsgCC As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents lbMsgDocsVenda As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtEmailMsgDocs As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents GroupBox2 As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents Label7 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label6 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtEmailPara As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtEmailDe As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label5 As Gizmox.WebGUI.Forms.Label
    Private WithEvents btTestarEmail As Gizmox.WebGUI.Forms.Button
    Friend WithEvents GroupBox1 As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents txtPortaEmail As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtPasswordEmail As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtLoginEmail As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtSMTP As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents ChkSSL As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtAssuntoDocumentosDeVenda As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtAssuntoContaCorrente As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label11 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label10 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtEmissor As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label14 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents GroupBox3 As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents chkEnvioEmailResponsavel As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents Label12 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtMsgEmailPendentes As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtAssuntoPendentes As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents lbMsgDocsPend As Gizmox.WebGUI.Forms.Label
    Private WithEvents DGConfigEmailInstitucional As Gizmox.WebGUI.Forms.DataGridView
    Private WithEvents dgtNomeAluno As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtNumeroProcesso As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtEmailInstitucional As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgChkAmbos As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents dgImgRemover As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents Label15 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents DataGridViewTextBoxColumn1 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents btAdicionarAlunoEmailInst As Gizmox.WebGUI.Forms.Button
    Private WithEvents btAtualizarListaInstitucional As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dgChkSel As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents chkSelTodos As Gizmox.WebGUI.Forms.CheckBox
    Private WithEvents btApagarEmailInst As Gizmox.WebGUI.Forms.Button
    Friend WithEvents lbMsgDocsRecibos As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label8 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtAssuntoRecibos As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtMsgEmailRecibos As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label9 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtAssuntoAvisoFaturacao As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents gpAvisosFaturacao As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents txtMensagemAvisoFaturacao As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label13 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label16 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label17 As Gizmox.WebGUI.Forms.Label
    Private WithEvents btMensagensEmail As Gizmox.WebGUI.Forms.Button
    Friend WithEvents txtEmailCopia As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents gbEnderecoCopia As Gizmox.WebGUI.Forms.GroupBox
End Class
