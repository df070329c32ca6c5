Imports System.ComponentModel
Imports Gizmox.WebGUI.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JEditarLinhaDocumento
    Inherits MilaLia.Core.Web.FormBase

    Private WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Private WithEvents BtGravar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents TxtDescricao As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents TxtValor As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents CmbProdutos As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents CmbIVA As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents lblIva As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label5 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents TxtValorSemDesconto As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label6 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents CmbDesconto As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents txtDescontoPersonalizado As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents pnlQuant As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents txtQuant As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label7 As Gizmox.WebGUI.Forms.Label

    'Inicializador de formulários do WebGUI (Não retire)
    Sub New()
        InitializeComponent()

        ' Adicionar qualquer inicialização após a chamada InitializeComponent().

    End Sub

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
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtGravar = New Gizmox.WebGUI.Forms.Button()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.TxtDescricao = New Gizmox.WebGUI.Forms.TextBox()
        Me.TxtValor = New Gizmox.WebGUI.Forms.TextBox()
        Me.CmbProdutos = New Gizmox.WebGUI.Forms.ComboBox()
        Me.CmbIVA = New Gizmox.WebGUI.Forms.ComboBox()
        Me.lblIva = New Gizmox.WebGUI.Forms.Label()
        Me.Label5 = New Gizmox.WebGUI.Forms.Label()
        Me.TxtValorSemDesconto = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label6 = New Gizmox.WebGUI.Forms.Label()
        Me.CmbDesconto = New Gizmox.WebGUI.Forms.ComboBox()
        Me.txtDescontoPersonalizado = New Gizmox.WebGUI.Forms.TextBox()
        Me.pnlQuant = New Gizmox.WebGUI.Forms.Panel()
        Me.txtQuant = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label7 = New Gizmox.WebGUI.Forms.Label()
        Dim GroupBox1 As Gizmox.WebGUI.Forms.GroupBox = New Gizmox.WebGUI.Forms.GroupBox()
        Me.pnlQuant.SuspendLayout()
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
        Me.BtGravar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtGravar.BackColor = System.Drawing.Color.White
        Me.BtGravar.CustomTemplate = "BtGravar_Style"
        Me.BtGravar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtGravar.ForeColor = System.Drawing.Color.Blue
        Me.BtGravar.Location = New System.Drawing.Point(398, 216)
        Me.BtGravar.Name = "BtGravar"
        Me.BtGravar.Size = New System.Drawing.Size(26, 25)
        Me.BtGravar.TabIndex = 6
        Me.BtGravar.Text = "G"
        Me.ToolTip1.SetToolTip(Me.BtGravar, "Guardar")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(72, 53)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Descrição"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(82, 23)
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
        Me.Label4.Location = New System.Drawing.Point(96, 120)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(38, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Valor"
        '
        'TxtDescricao
        '
        Me.TxtDescricao.AllowDrag = False
        Me.TxtDescricao.CustomTemplate = "TemporarioTextBox"
        Me.TxtDescricao.Location = New System.Drawing.Point(146, 51)
        Me.TxtDescricao.MaxLength = 100
        Me.TxtDescricao.Name = "TxtDescricao"
        Me.TxtDescricao.Size = New System.Drawing.Size(278, 20)
        Me.TxtDescricao.TabIndex = 2
        '
        'TxtValor
        '
        Me.TxtValor.AllowDrag = False
        Me.TxtValor.CustomTemplate = "TemporarioTextBox"
        Me.TxtValor.Location = New System.Drawing.Point(146, 184)
        Me.TxtValor.MaxLength = 20
        Me.TxtValor.Name = "TxtValor"
        Me.TxtValor.Size = New System.Drawing.Size(131, 20)
        Me.TxtValor.TabIndex = 4
        '
        'CmbProdutos
        '
        Me.CmbProdutos.AllowDrag = False
        Me.CmbProdutos.CustomTemplate = "TemporarioComboBox"
        Me.CmbProdutos.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbProdutos.FormattingEnabled = True
        Me.CmbProdutos.Location = New System.Drawing.Point(146, 18)
        Me.CmbProdutos.Name = "CmbProdutos"
        Me.CmbProdutos.Size = New System.Drawing.Size(278, 21)
        Me.CmbProdutos.TabIndex = 1
        '
        'CmbIVA
        '
        Me.CmbIVA.AllowDrag = False
        Me.CmbIVA.CustomTemplate = "TemporarioComboBox"
        Me.CmbIVA.FormattingEnabled = True
        Me.CmbIVA.Location = New System.Drawing.Point(146, 84)
        Me.CmbIVA.Name = "CmbIVA"
        Me.CmbIVA.Size = New System.Drawing.Size(131, 21)
        Me.CmbIVA.TabIndex = 4
        '
        'lblIva
        '
        Me.lblIva.AutoSize = True
        Me.lblIva.CustomTemplate = "TemporarioLegendas"
        Me.lblIva.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIva.ForeColor = System.Drawing.Color.Blue
        Me.lblIva.Location = New System.Drawing.Point(105, 86)
        Me.lblIva.Name = "lblIva"
        Me.lblIva.Size = New System.Drawing.Size(38, 13)
        Me.lblIva.TabIndex = 0
        Me.lblIva.Text = "IVA"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.CustomTemplate = "TemporarioLegendas"
        Me.Label5.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(65, 152)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(38, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Desconto %"
        '
        'TxtValorSemDesconto
        '
        Me.TxtValorSemDesconto.AllowDrag = False
        Me.TxtValorSemDesconto.CustomTemplate = "TemporarioTextBox"
        Me.TxtValorSemDesconto.Location = New System.Drawing.Point(146, 118)
        Me.TxtValorSemDesconto.MaxLength = 10
        Me.TxtValorSemDesconto.Name = "TxtValorSemDesconto"
        Me.TxtValorSemDesconto.ReadOnly = True
        Me.TxtValorSemDesconto.Size = New System.Drawing.Size(131, 20)
        Me.TxtValorSemDesconto.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.CustomTemplate = "TemporarioLegendas"
        Me.Label6.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(18, 186)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(38, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Valor a cobrar c/IVA"
        '
        'CmbDesconto
        '
        Me.CmbDesconto.AllowDrag = False
        Me.CmbDesconto.CustomTemplate = "TemporarioComboBox"
        Me.CmbDesconto.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbDesconto.FormattingEnabled = True
        Me.CmbDesconto.Location = New System.Drawing.Point(146, 149)
        Me.CmbDesconto.Name = "CmbDesconto"
        Me.CmbDesconto.Size = New System.Drawing.Size(131, 21)
        Me.CmbDesconto.TabIndex = 1
        '
        'txtDescontoPersonalizado
        '
        Me.txtDescontoPersonalizado.AllowDrag = False
        Me.txtDescontoPersonalizado.CustomTemplate = "TemporarioTextBox"
        Me.txtDescontoPersonalizado.Location = New System.Drawing.Point(280, 150)
        Me.txtDescontoPersonalizado.MaxLength = 6
        Me.txtDescontoPersonalizado.Name = "txtDescontoPersonalizado"
        Me.txtDescontoPersonalizado.Size = New System.Drawing.Size(53, 20)
        Me.txtDescontoPersonalizado.TabIndex = 4
        '
        'pnlQuant
        '
        Me.pnlQuant.Controls.Add(Me.txtQuant)
        Me.pnlQuant.Controls.Add(Me.Label7)
        Me.pnlQuant.Location = New System.Drawing.Point(280, 84)
        Me.pnlQuant.Name = "pnlQuant"
        Me.pnlQuant.Size = New System.Drawing.Size(156, 59)
        Me.pnlQuant.TabIndex = 7
        '
        'txtQuant
        '
        Me.txtQuant.AllowDrag = False
        Me.txtQuant.CustomTemplate = "TemporarioTextBox"
        Me.txtQuant.Location = New System.Drawing.Point(80, 34)
        Me.txtQuant.MaxLength = 6
        Me.txtQuant.Name = "txtQuant"
        Me.txtQuant.Size = New System.Drawing.Size(64, 20)
        Me.txtQuant.TabIndex = 4
        Me.txtQuant.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.CustomTemplate = "TemporarioLegendas"
        Me.Label7.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(2, 36)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 20)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Quantidade"
        '
        'JEditarLinhaDocumento
        '
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.pnlQuant)
        Me.Controls.Add(Me.txtDescontoPersonalizado)
        Me.Controls.Add(Me.CmbDesconto)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TxtValorSemDesconto)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblIva)
        Me.Controls.Add(Me.CmbIVA)
        Me.Controls.Add(Me.CmbProdutos)
        Me.Controls.Add(Me.TxtValor)
        Me.Controls.Add(Me.TxtDescricao)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.BtGravar)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(438, 250)
        Me.Text = "LINHA DE DOCUMENTO"
        Me.pnlQuant.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
