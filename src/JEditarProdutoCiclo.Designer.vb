<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JEditarProdutoCiclo
    Inherits MilaLia.Core.Web.FormBase

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Ele pode ser modificado usando o Windows Form Designer.  
    'Não o modifique com o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtGravar = New Gizmox.WebGUI.Forms.Button()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.txtValorMaximo = New Gizmox.WebGUI.Forms.TextBox()
        Me.CmbProdutos = New Gizmox.WebGUI.Forms.ComboBox()
        Me.cmbNivelEnsino = New Gizmox.WebGUI.Forms.ComboBox()
        Me.txtValorProduto = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.cmbTipoRefeicaoSige = New Gizmox.WebGUI.Forms.ComboBox()
        Me.lblTipoRefeicao = New Gizmox.WebGUI.Forms.Label()
        Me.chkMulta = New Gizmox.WebGUI.Forms.CheckBox()
        Me.pnlValorMulta = New Gizmox.WebGUI.Forms.Panel()
        Me.Label5 = New Gizmox.WebGUI.Forms.Label()
        Me.txtValorMulta = New Gizmox.WebGUI.Forms.TextBox()
        Dim GroupBox1 As Gizmox.WebGUI.Forms.GroupBox
        GroupBox1 = New Gizmox.WebGUI.Forms.GroupBox()
        Me.pnlValorMulta.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        GroupBox1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        GroupBox1.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        GroupBox1.ForeColor = System.Drawing.Color.Blue
        GroupBox1.Location = New System.Drawing.Point(3, 3)
        GroupBox1.Name = "gbDisciplinasTurma"
        GroupBox1.Size = New System.Drawing.Size(616, 151)
        GroupBox1.TabIndex = 0
        GroupBox1.TabStop = False
        GroupBox1.Text = "Disciplinas da Turma"
        '
        'BtGravar
        '
        Me.BtGravar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtGravar.BackColor = System.Drawing.Color.White
        Me.BtGravar.CustomTemplate = "BtGravar_Style"
        Me.BtGravar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtGravar.ForeColor = System.Drawing.Color.Blue
        Me.BtGravar.Location = New System.Drawing.Point(424, 227)
        Me.BtGravar.Name = "BtGravar"
        Me.BtGravar.Size = New System.Drawing.Size(26, 25)
        Me.BtGravar.TabIndex = 6
        Me.BtGravar.Text = "G"
        Me.ToolTip1.SetToolTip(Me.BtGravar, "Gravar")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(41, 45)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Nivel de ensino"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(75, 79)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Produto"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.CustomTemplate = "TemporarioLegendas"
        Me.Label4.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(49, 146)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(38, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Valor máximo"
        '
        'txtValorMaximo
        '
        Me.txtValorMaximo.AllowDrag = False
        Me.txtValorMaximo.CustomTemplate = "TemporarioTextBox"
        Me.txtValorMaximo.Location = New System.Drawing.Point(127, 144)
        Me.txtValorMaximo.MaxLength = 8
        Me.txtValorMaximo.Name = "txtValorMaximo"
        Me.txtValorMaximo.Size = New System.Drawing.Size(117, 20)
        Me.txtValorMaximo.TabIndex = 4
        '
        'CmbProdutos
        '
        Me.CmbProdutos.AllowDrag = False
        Me.CmbProdutos.CustomTemplate = "TemporarioComboBox"
        Me.CmbProdutos.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbProdutos.FormattingEnabled = True
        Me.CmbProdutos.Location = New System.Drawing.Point(127, 76)
        Me.CmbProdutos.Name = "CmbProdutos"
        Me.CmbProdutos.Size = New System.Drawing.Size(323, 21)
        Me.CmbProdutos.TabIndex = 1
        '
        'cmbNivelEnsino
        '
        Me.cmbNivelEnsino.AllowDrag = False
        Me.cmbNivelEnsino.CustomTemplate = "TemporarioComboBox"
        Me.cmbNivelEnsino.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbNivelEnsino.FormattingEnabled = True
        Me.cmbNivelEnsino.Location = New System.Drawing.Point(127, 40)
        Me.cmbNivelEnsino.Name = "cmbNivelEnsino"
        Me.cmbNivelEnsino.Size = New System.Drawing.Size(117, 21)
        Me.cmbNivelEnsino.TabIndex = 1
        '
        'txtValorProduto
        '
        Me.txtValorProduto.AllowDrag = False
        Me.txtValorProduto.CustomTemplate = "TemporarioTextBox"
        Me.txtValorProduto.Enabled = False
        Me.txtValorProduto.Location = New System.Drawing.Point(127, 109)
        Me.txtValorProduto.MaxLength = 8
        Me.txtValorProduto.Name = "txtValorProduto"
        Me.txtValorProduto.ReadOnly = True
        Me.txtValorProduto.Size = New System.Drawing.Size(117, 20)
        Me.txtValorProduto.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.CustomTemplate = "TemporarioLegendas"
        Me.Label3.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(49, 111)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Valor produto"
        '
        'cmbTipoRefeicaoSige
        '
        Me.cmbTipoRefeicaoSige.AllowDrag = False
        Me.cmbTipoRefeicaoSige.CustomTemplate = "TemporarioComboBox"
        Me.cmbTipoRefeicaoSige.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoRefeicaoSige.FormattingEnabled = True
        Me.cmbTipoRefeicaoSige.Location = New System.Drawing.Point(127, 7)
        Me.cmbTipoRefeicaoSige.Name = "cmbTipoRefeicaoSige"
        Me.cmbTipoRefeicaoSige.Size = New System.Drawing.Size(229, 21)
        Me.cmbTipoRefeicaoSige.TabIndex = 1
        '
        'lblTipoRefeicao
        '
        Me.lblTipoRefeicao.AutoSize = True
        Me.lblTipoRefeicao.CustomTemplate = "TemporarioLegendas"
        Me.lblTipoRefeicao.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoRefeicao.ForeColor = System.Drawing.Color.Blue
        Me.lblTipoRefeicao.Location = New System.Drawing.Point(24, 9)
        Me.lblTipoRefeicao.Name = "lblTipoRefeicao"
        Me.lblTipoRefeicao.Size = New System.Drawing.Size(38, 13)
        Me.lblTipoRefeicao.TabIndex = 0
        Me.lblTipoRefeicao.Text = "Tipo refeição SIGE"
        '
        'chkMulta
        '
        Me.chkMulta.CustomTemplate = "TemporarioCheckBox"
        Me.chkMulta.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMulta.ForeColor = System.Drawing.Color.Blue
        Me.chkMulta.Location = New System.Drawing.Point(9, 190)
        Me.chkMulta.Name = "chkMulta"
        Me.chkMulta.Size = New System.Drawing.Size(125, 17)
        Me.chkMulta.TabIndex = 9
        Me.chkMulta.Text = "Pode ter multa"
        Me.chkMulta.Visible = False
        '
        'pnlValorMulta
        '
        Me.pnlValorMulta.Controls.Add(Me.Label5)
        Me.pnlValorMulta.Controls.Add(Me.txtValorMulta)
        Me.pnlValorMulta.Location = New System.Drawing.Point(154, 180)
        Me.pnlValorMulta.Name = "pnlValorMulta"
        Me.pnlValorMulta.Size = New System.Drawing.Size(228, 38)
        Me.pnlValorMulta.TabIndex = 7
        Me.pnlValorMulta.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.CustomTemplate = "TemporarioLegendas"
        Me.Label5.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(12, 11)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(38, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Valor"
        '
        'txtValorMulta
        '
        Me.txtValorMulta.AllowDrag = False
        Me.txtValorMulta.CustomTemplate = "TemporarioTextBox"
        Me.txtValorMulta.Location = New System.Drawing.Point(90, 9)
        Me.txtValorMulta.MaxLength = 8
        Me.txtValorMulta.Name = "txtValorMulta"
        Me.txtValorMulta.Size = New System.Drawing.Size(117, 20)
        Me.txtValorMulta.TabIndex = 4
        '
        'JEditarProdutoCiclo
        '
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.pnlValorMulta)
        Me.Controls.Add(Me.chkMulta)
        Me.Controls.Add(Me.lblTipoRefeicao)
        Me.Controls.Add(Me.cmbTipoRefeicaoSige)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtValorProduto)
        Me.Controls.Add(Me.cmbNivelEnsino)
        Me.Controls.Add(Me.CmbProdutos)
        Me.Controls.Add(Me.txtValorMaximo)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.BtGravar)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(465, 261)
        Me.Text = "CONFIGURAÇÃO"
        Me.pnlValorMulta.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Private WithEvents BtGravar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtValorMaximo As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents CmbProdutos As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents cmbNivelEnsino As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents txtValorProduto As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cmbTipoRefeicaoSige As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents lblTipoRefeicao As Gizmox.WebGUI.Forms.Label
    Friend WithEvents pnlValorMulta As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label5 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtValorMulta As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents chkMulta As Gizmox.WebGUI.Forms.CheckBox
End Class
