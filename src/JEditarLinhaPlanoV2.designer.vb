<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JEditarLinhaPlanoV2
    Inherits MilaLia.Core.Web.FormBase

    'Form overrides dispose to clean up the component list.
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
        Dim gbDisciplinasTurma As Gizmox.WebGUI.Forms.GroupBox
        Me.BtGravar = New Gizmox.WebGUI.Forms.Button
        Me.txtValorNC = New Gizmox.WebGUI.Forms.TextBox
        Me.txtDescontoNC = New Gizmox.WebGUI.Forms.TextBox
        Me.Label10 = New Gizmox.WebGUI.Forms.Label
        Me.txtDataPrevNC = New Gizmox.WebGUI.Forms.MaskedTextBox
        Me.Label1 = New Gizmox.WebGUI.Forms.Label
        Me.Label2 = New Gizmox.WebGUI.Forms.Label
        Me.Label3 = New Gizmox.WebGUI.Forms.Label
        Me.Label4 = New Gizmox.WebGUI.Forms.Label
        Me.Label5 = New Gizmox.WebGUI.Forms.Label
        Me.TxtDescricao = New Gizmox.WebGUI.Forms.TextBox
        Me.TxtValor = New Gizmox.WebGUI.Forms.TextBox
        Me.CmbProdutos = New Gizmox.WebGUI.Forms.ComboBox
        Me.TxtDataFaturacao = New Gizmox.WebGUI.Forms.MaskedTextBox
        Me.TxtAplicavelAte = New Gizmox.WebGUI.Forms.MaskedTextBox
        Me.Label8 = New Gizmox.WebGUI.Forms.Label
        Me.TxtDescontoPercent = New Gizmox.WebGUI.Forms.TextBox
        Me.RdDescPercent = New Gizmox.WebGUI.Forms.RadioButton
        Me.RdDescValor = New Gizmox.WebGUI.Forms.RadioButton
        Me.TxtDesconto = New Gizmox.WebGUI.Forms.TextBox
        Me.Label9 = New Gizmox.WebGUI.Forms.Label
        Me.GrpBoxDesconto = New Gizmox.WebGUI.Forms.GroupBox
        Me.TxtValorSemDesconto = New Gizmox.WebGUI.Forms.TextBox
        Me.Label6 = New Gizmox.WebGUI.Forms.Label
        Me.chkEmitirNC = New Gizmox.WebGUI.Forms.CheckBox
        Me.PnlNC = New Gizmox.WebGUI.Forms.Panel
        Me.Label11 = New Gizmox.WebGUI.Forms.Label
        Me.Label7 = New Gizmox.WebGUI.Forms.Label
        gbDisciplinasTurma = New Gizmox.WebGUI.Forms.GroupBox
        Me.GrpBoxDesconto.SuspendLayout()
        Me.PnlNC.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbDisciplinasTurma
        '
        gbDisciplinasTurma.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        gbDisciplinasTurma.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        gbDisciplinasTurma.ForeColor = System.Drawing.Color.Blue
        gbDisciplinasTurma.Location = New System.Drawing.Point(3, 3)
        gbDisciplinasTurma.Name = "gbDisciplinasTurma"
        gbDisciplinasTurma.Size = New System.Drawing.Size(616, 151)
        gbDisciplinasTurma.TabIndex = 0
        gbDisciplinasTurma.TabStop = False
        gbDisciplinasTurma.Text = "Disciplinas da Turma"
        '
        'BtGravar
        '
        Me.BtGravar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtGravar.BackColor = System.Drawing.Color.White
        Me.BtGravar.CustomTemplate = "BtOK_Style"
        Me.BtGravar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtGravar.ForeColor = System.Drawing.Color.Blue
        Me.BtGravar.Location = New System.Drawing.Point(440, 298)
        Me.BtGravar.Name = "BtGravar"
        Me.BtGravar.Size = New System.Drawing.Size(28, 18)
        Me.BtGravar.TabIndex = 7
        Me.BtGravar.Text = "A"
        Me.ToolTip1.SetToolTip(Me.BtGravar, "Aplicar alterações")
        '
        'txtValorNC
        '
        Me.txtValorNC.AllowDrag = False
        Me.txtValorNC.CustomTemplate = "TemporarioTextBox"
        Me.txtValorNC.Location = New System.Drawing.Point(199, 12)
        Me.txtValorNC.Name = "txtValorNC"
        Me.txtValorNC.Size = New System.Drawing.Size(76, 20)
        Me.txtValorNC.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtValorNC, "Valor da nota de crédito")
        '
        'txtDescontoNC
        '
        Me.txtDescontoNC.AllowDrag = False
        Me.txtDescontoNC.CustomTemplate = "TemporarioTextBox"
        Me.txtDescontoNC.Location = New System.Drawing.Point(89, 12)
        Me.txtDescontoNC.MaxLength = 3
        Me.txtDescontoNC.Name = "txtDescontoNC"
        Me.txtDescontoNC.Size = New System.Drawing.Size(50, 20)
        Me.txtDescontoNC.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtDescontoNC, "Desconto em percentagem para a nota de crédito")
        '
        'Label10
        '
        Me.Label10.CustomTemplate = "TemporarioLegendas"
        Me.Label10.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(278, 14)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(80, 17)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Data Prevista"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Label10, "Data Prevista para emitir a nota de crédito")
        '
        'txtDataPrevNC
        '
        Me.txtDataPrevNC.AllowDrag = False
        Me.txtDataPrevNC.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.DarkGray)
        Me.txtDataPrevNC.CustomStyle = "Masked"
        Me.txtDataPrevNC.CustomTemplate = "TemporarioMaskedTextBox"
        Me.txtDataPrevNC.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(122, Byte), Integer))
        Me.txtDataPrevNC.Location = New System.Drawing.Point(364, 11)
        Me.txtDataPrevNC.Margin = New Gizmox.WebGUI.Forms.Padding(0)
        Me.txtDataPrevNC.Mask = "99-99-9999"
        Me.txtDataPrevNC.Name = "txtDataPrevNC"
        Me.txtDataPrevNC.Size = New System.Drawing.Size(85, 20)
        Me.txtDataPrevNC.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtDataPrevNC, "Data Prevista para emitir a nota de crédito")
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(42, 55)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Descrição"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(51, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Produto"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.CustomTemplate = "TemporarioLegendas"
        Me.Label3.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(55, 91)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(51, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Data Faturação"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.CustomTemplate = "TemporarioLegendas"
        Me.Label4.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(17, 157)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(89, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Valor a cobrar"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.CustomTemplate = "TemporarioLegendas"
        Me.Label5.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(22, 190)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(84, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Aplicável até"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtDescricao
        '
        Me.TxtDescricao.AllowDrag = False
        Me.TxtDescricao.CustomTemplate = "TemporarioTextBox"
        Me.TxtDescricao.Location = New System.Drawing.Point(111, 52)
        Me.TxtDescricao.Name = "TxtDescricao"
        Me.TxtDescricao.Size = New System.Drawing.Size(357, 20)
        Me.TxtDescricao.TabIndex = 2
        '
        'TxtValor
        '
        Me.TxtValor.AllowDrag = False
        Me.TxtValor.CustomTemplate = "TemporarioTextBox"
        Me.TxtValor.Location = New System.Drawing.Point(111, 154)
        Me.TxtValor.Name = "TxtValor"
        Me.TxtValor.Size = New System.Drawing.Size(131, 20)
        Me.TxtValor.TabIndex = 4
        '
        'CmbProdutos
        '
        Me.CmbProdutos.AllowDrag = False
        Me.CmbProdutos.CustomTemplate = "TemporarioComboBox"
        Me.CmbProdutos.FormattingEnabled = True
        Me.CmbProdutos.Location = New System.Drawing.Point(111, 19)
        Me.CmbProdutos.Name = "CmbProdutos"
        Me.CmbProdutos.Size = New System.Drawing.Size(357, 21)
        Me.CmbProdutos.TabIndex = 1
        '
        'TxtDataFaturacao
        '
        Me.TxtDataFaturacao.AllowDrag = False
        Me.TxtDataFaturacao.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.DarkGray)
        Me.TxtDataFaturacao.CustomStyle = "Masked"
        Me.TxtDataFaturacao.CustomTemplate = "TemporarioMaskedTextBox"
        Me.TxtDataFaturacao.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(122, Byte), Integer))
        Me.TxtDataFaturacao.Location = New System.Drawing.Point(111, 88)
        Me.TxtDataFaturacao.Margin = New Gizmox.WebGUI.Forms.Padding(0)
        Me.TxtDataFaturacao.Mask = "99-99-9999"
        Me.TxtDataFaturacao.Name = "TxtDataFaturacao"
        Me.TxtDataFaturacao.Size = New System.Drawing.Size(131, 20)
        Me.TxtDataFaturacao.TabIndex = 3
        '
        'TxtAplicavelAte
        '
        Me.TxtAplicavelAte.AllowDrag = False
        Me.TxtAplicavelAte.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.DarkGray)
        Me.TxtAplicavelAte.CustomStyle = "Masked"
        Me.TxtAplicavelAte.CustomTemplate = "TemporarioMaskedTextBox"
        Me.TxtAplicavelAte.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(122, Byte), Integer))
        Me.TxtAplicavelAte.Location = New System.Drawing.Point(111, 187)
        Me.TxtAplicavelAte.Mask = "99-99-9999"
        Me.TxtAplicavelAte.Name = "TxtAplicavelAte"
        Me.TxtAplicavelAte.Size = New System.Drawing.Size(131, 20)
        Me.TxtAplicavelAte.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.CustomTemplate = "TemporarioLegendas"
        Me.Label8.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(49, 82)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(55, 16)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "%"
        '
        'TxtDescontoPercent
        '
        Me.TxtDescontoPercent.AllowDrag = False
        Me.TxtDescontoPercent.CustomTemplate = "TemporarioTextBox"
        Me.TxtDescontoPercent.Enabled = False
        Me.TxtDescontoPercent.Location = New System.Drawing.Point(81, 80)
        Me.TxtDescontoPercent.MaxLength = 3
        Me.TxtDescontoPercent.Name = "TxtDescontoPercent"
        Me.TxtDescontoPercent.ReadOnly = True
        Me.TxtDescontoPercent.Size = New System.Drawing.Size(102, 20)
        Me.TxtDescontoPercent.TabIndex = 4
        '
        'RdDescPercent
        '
        Me.RdDescPercent.Checked = True
        Me.RdDescPercent.CustomTemplate = "TemporarioRadioButtonStyler"
        Me.RdDescPercent.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RdDescPercent.ForeColor = System.Drawing.Color.Blue
        Me.RdDescPercent.Location = New System.Drawing.Point(81, 24)
        Me.RdDescPercent.Name = "RdDescPercent"
        Me.RdDescPercent.Size = New System.Drawing.Size(102, 17)
        Me.RdDescPercent.TabIndex = 13
        Me.RdDescPercent.Text = "Percentagem"
        '
        'RdDescValor
        '
        Me.RdDescValor.CustomTemplate = "TemporarioRadioButtonStyler"
        Me.RdDescValor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RdDescValor.ForeColor = System.Drawing.Color.Blue
        Me.RdDescValor.Location = New System.Drawing.Point(12, 24)
        Me.RdDescValor.Name = "RdDescValor"
        Me.RdDescValor.Size = New System.Drawing.Size(69, 17)
        Me.RdDescValor.TabIndex = 13
        Me.RdDescValor.Text = "Valor"
        '
        'TxtDesconto
        '
        Me.TxtDesconto.AllowDrag = False
        Me.TxtDesconto.CustomTemplate = "TemporarioTextBox"
        Me.TxtDesconto.Location = New System.Drawing.Point(81, 54)
        Me.TxtDesconto.MaxLength = 7
        Me.TxtDesconto.Name = "TxtDesconto"
        Me.TxtDesconto.Size = New System.Drawing.Size(102, 20)
        Me.TxtDesconto.TabIndex = 4
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.CustomTemplate = "TemporarioLegendas"
        Me.Label9.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(9, 56)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(55, 16)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Desconto"
        '
        'GrpBoxDesconto
        '
        Me.GrpBoxDesconto.Controls.Add(Me.Label8)
        Me.GrpBoxDesconto.Controls.Add(Me.TxtDescontoPercent)
        Me.GrpBoxDesconto.Controls.Add(Me.RdDescPercent)
        Me.GrpBoxDesconto.Controls.Add(Me.RdDescValor)
        Me.GrpBoxDesconto.Controls.Add(Me.TxtDesconto)
        Me.GrpBoxDesconto.Controls.Add(Me.Label9)
        Me.GrpBoxDesconto.CustomTemplate = "TemporarioTitulo"
        Me.GrpBoxDesconto.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.GrpBoxDesconto.Location = New System.Drawing.Point(275, 82)
        Me.GrpBoxDesconto.Name = "GrpBoxDesconto"
        Me.GrpBoxDesconto.Size = New System.Drawing.Size(193, 125)
        Me.GrpBoxDesconto.TabIndex = 14
        Me.GrpBoxDesconto.TabStop = False
        Me.GrpBoxDesconto.Text = " Desconto"
        '
        'TxtValorSemDesconto
        '
        Me.TxtValorSemDesconto.AllowDrag = False
        Me.TxtValorSemDesconto.CustomTemplate = "TemporarioTextBox"
        Me.TxtValorSemDesconto.Location = New System.Drawing.Point(111, 124)
        Me.TxtValorSemDesconto.Name = "TxtValorSemDesconto"
        Me.TxtValorSemDesconto.ReadOnly = True
        Me.TxtValorSemDesconto.Size = New System.Drawing.Size(131, 20)
        Me.TxtValorSemDesconto.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.CustomTemplate = "TemporarioLegendas"
        Me.Label6.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(17, 127)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(89, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Valor"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkEmitirNC
        '
        Me.chkEmitirNC.CustomTemplate = "TemporarioCheckBox"
        Me.chkEmitirNC.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEmitirNC.ForeColor = System.Drawing.Color.Blue
        Me.chkEmitirNC.Location = New System.Drawing.Point(111, 220)
        Me.chkEmitirNC.Name = "chkEmitirNC"
        Me.chkEmitirNC.Size = New System.Drawing.Size(173, 21)
        Me.chkEmitirNC.TabIndex = 9
        Me.chkEmitirNC.Text = "Emitir Nota de crédito"
        '
        'PnlNC
        '
        Me.PnlNC.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.PnlNC.Controls.Add(Me.Label11)
        Me.PnlNC.Controls.Add(Me.txtDescontoNC)
        Me.PnlNC.Controls.Add(Me.Label10)
        Me.PnlNC.Controls.Add(Me.txtDataPrevNC)
        Me.PnlNC.Controls.Add(Me.Label7)
        Me.PnlNC.Controls.Add(Me.txtValorNC)
        Me.PnlNC.Location = New System.Drawing.Point(9, 242)
        Me.PnlNC.Name = "PnlNC"
        Me.PnlNC.Size = New System.Drawing.Size(459, 48)
        Me.PnlNC.TabIndex = 15
        Me.PnlNC.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.CustomTemplate = "TemporarioLegendas"
        Me.Label11.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(8, 13)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(55, 16)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Desconto %"
        '
        'Label7
        '
        Me.Label7.CustomTemplate = "TemporarioLegendas"
        Me.Label7.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(157, 12)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(39, 20)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Valor"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'JEditarLinhaPlanoV2
        '
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.PnlNC)
        Me.Controls.Add(Me.chkEmitirNC)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TxtValorSemDesconto)
        Me.Controls.Add(Me.GrpBoxDesconto)
        Me.Controls.Add(Me.TxtAplicavelAte)
        Me.Controls.Add(Me.TxtDataFaturacao)
        Me.Controls.Add(Me.CmbProdutos)
        Me.Controls.Add(Me.TxtValor)
        Me.Controls.Add(Me.TxtDescricao)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.BtGravar)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(482, 329)
        Me.Text = "INSERIR / EDITAR LINHAS DE PLANO"
        Me.GrpBoxDesconto.ResumeLayout(False)
        Me.PnlNC.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Private WithEvents BtGravar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label5 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents TxtDescricao As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents TxtValor As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents CmbProdutos As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents TxtDataFaturacao As Gizmox.WebGUI.Forms.MaskedTextBox
    Friend WithEvents TxtAplicavelAte As Gizmox.WebGUI.Forms.MaskedTextBox
    Friend WithEvents Label8 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents TxtDescontoPercent As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents RdDescPercent As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents RdDescValor As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents TxtDesconto As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label9 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents GrpBoxDesconto As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents TxtValorSemDesconto As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label6 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents chkEmitirNC As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents PnlNC As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label7 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtValorNC As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label10 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtDataPrevNC As Gizmox.WebGUI.Forms.MaskedTextBox
    Friend WithEvents Label11 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtDescontoNC As Gizmox.WebGUI.Forms.TextBox

End Class
