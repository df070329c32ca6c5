<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JDadosLinhaDocumento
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
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtGravar = New Gizmox.WebGUI.Forms.Button()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.TxtDescricao = New Gizmox.WebGUI.Forms.TextBox()
        Me.TxtValor = New Gizmox.WebGUI.Forms.TextBox()
        Me.CmbIVA = New Gizmox.WebGUI.Forms.ComboBox()
        Me.lblIva = New Gizmox.WebGUI.Forms.Label()
        Me.txtQuant = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label5 = New Gizmox.WebGUI.Forms.Label()
        Me.SelecaoProduto1 = New Faturacao.Web.SelecaoProduto()
        Me.lblDesconto = New Gizmox.WebGUI.Forms.Label()
        Me.txtDescontoPersonalizado = New Gizmox.WebGUI.Forms.TextBox()
        Dim gbDisciplinasTurma As Gizmox.WebGUI.Forms.GroupBox
        gbDisciplinasTurma = New Gizmox.WebGUI.Forms.GroupBox()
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
        Me.BtGravar.CustomTemplate = "BtGravar_Style"
        Me.BtGravar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtGravar.ForeColor = System.Drawing.Color.Blue
        Me.BtGravar.Location = New System.Drawing.Point(436, 240)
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
        Me.Label1.Location = New System.Drawing.Point(54, 84)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Descrição"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.CustomTemplate = "TemporarioLegendas"
        Me.Label4.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(43, 150)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(38, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Preço c/IVA"
        '
        'TxtDescricao
        '
        Me.TxtDescricao.AllowDrag = False
        Me.TxtDescricao.CustomTemplate = "TemporarioTextBox"
        Me.TxtDescricao.Location = New System.Drawing.Point(116, 81)
        Me.TxtDescricao.MaxLength = 100
        Me.TxtDescricao.Name = "TxtDescricao"
        Me.TxtDescricao.Size = New System.Drawing.Size(337, 20)
        Me.TxtDescricao.TabIndex = 2
        '
        'TxtValor
        '
        Me.TxtValor.AllowDrag = False
        Me.TxtValor.CustomTemplate = "TemporarioTextBox"
        Me.TxtValor.Location = New System.Drawing.Point(116, 147)
        Me.TxtValor.MaxLength = 15
        Me.TxtValor.Name = "TxtValor"
        Me.TxtValor.Size = New System.Drawing.Size(131, 20)
        Me.TxtValor.TabIndex = 4
        '
        'CmbIVA
        '
        Me.CmbIVA.AllowDrag = False
        Me.CmbIVA.CustomTemplate = "TemporarioComboBox"
        Me.CmbIVA.FormattingEnabled = True
        Me.CmbIVA.Location = New System.Drawing.Point(116, 113)
        Me.CmbIVA.Name = "CmbIVA"
        Me.CmbIVA.Size = New System.Drawing.Size(131, 25)
        Me.CmbIVA.TabIndex = 4
        '
        'lblIva
        '
        Me.lblIva.AutoSize = True
        Me.lblIva.CustomTemplate = "TemporarioLegendas"
        Me.lblIva.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIva.ForeColor = System.Drawing.Color.Blue
        Me.lblIva.Location = New System.Drawing.Point(87, 116)
        Me.lblIva.Name = "lblIva"
        Me.lblIva.Size = New System.Drawing.Size(38, 13)
        Me.lblIva.TabIndex = 0
        Me.lblIva.Text = "IVA"
        '
        'txtQuant
        '
        Me.txtQuant.AllowDrag = False
        Me.txtQuant.CustomTemplate = "TemporarioTextBox"
        Me.txtQuant.Location = New System.Drawing.Point(116, 178)
        Me.txtQuant.MaxLength = 6
        Me.txtQuant.Name = "txtQuant"
        Me.txtQuant.Size = New System.Drawing.Size(131, 20)
        Me.txtQuant.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.CustomTemplate = "TemporarioLegendas"
        Me.Label5.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(43, 180)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(38, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Quantidade"
        '
        'SelecaoProduto1
        '
        Me.SelecaoProduto1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.SelecaoProduto1.Location = New System.Drawing.Point(9, 9)
        Me.SelecaoProduto1.Name = "SelecaoProduto1"
        Me.SelecaoProduto1.Size = New System.Drawing.Size(447, 65)
        Me.SelecaoProduto1.TabIndex = 15
        '
        'lblDesconto
        '
        Me.lblDesconto.AutoSize = True
        Me.lblDesconto.CustomTemplate = "TemporarioLegendas"
        Me.lblDesconto.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDesconto.ForeColor = System.Drawing.Color.Blue
        Me.lblDesconto.Location = New System.Drawing.Point(43, 211)
        Me.lblDesconto.Name = "lblDesconto"
        Me.lblDesconto.Size = New System.Drawing.Size(38, 13)
        Me.lblDesconto.TabIndex = 0
        Me.lblDesconto.Text = "Desconto %"
        Me.lblDesconto.Visible = False
        '
        'txtDescontoPersonalizado
        '
        Me.txtDescontoPersonalizado.AllowDrag = False
        Me.txtDescontoPersonalizado.CustomTemplate = "TemporarioTextBox"
        Me.txtDescontoPersonalizado.Location = New System.Drawing.Point(116, 209)
        Me.txtDescontoPersonalizado.MaxLength = 3
        Me.txtDescontoPersonalizado.Name = "txtDescontoPersonalizado"
        Me.txtDescontoPersonalizado.Size = New System.Drawing.Size(131, 20)
        Me.txtDescontoPersonalizado.TabIndex = 5
        Me.txtDescontoPersonalizado.Visible = False
        '
        'JDadosLinhaDocumento
        '
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.SelecaoProduto1)
        Me.Controls.Add(Me.lblDesconto)
        Me.Controls.Add(Me.txtDescontoPersonalizado)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtQuant)
        Me.Controls.Add(Me.lblIva)
        Me.Controls.Add(Me.CmbIVA)
        Me.Controls.Add(Me.TxtValor)
        Me.Controls.Add(Me.TxtDescricao)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.BtGravar)
        Me.Controls.Add(Me.Label1)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(476, 274)
        Me.Text = "LINHA DE DOCUMENTO"
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Private WithEvents BtGravar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents TxtDescricao As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents TxtValor As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents CmbIVA As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents lblIva As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtQuant As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label5 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents SelecaoProduto1 As SelecaoProduto
    Friend WithEvents lblDesconto As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtDescontoPersonalizado As Gizmox.WebGUI.Forms.TextBox
End Class
