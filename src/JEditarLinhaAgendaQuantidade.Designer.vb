<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class JEditarLinhaAgendaQuantidade
    Inherits MilaLia.Core.Web.FormBase

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: também é necessário o seguinte procedimento
    'Ele pode ser modificado com o uso do Windows Form Designer.  
    'Não o modifique com o uso do editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtGravar = New Gizmox.WebGUI.Forms.Button()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.Label5 = New Gizmox.WebGUI.Forms.Label()
        Me.TxtDescricao = New Gizmox.WebGUI.Forms.TextBox()
        Me.TxtValorUnitario = New Gizmox.WebGUI.Forms.TextBox()
        Me.TxtDataFaturacao = New Gizmox.WebGUI.Forms.MaskedTextBox()
        Me.TxtAplicavelAte = New Gizmox.WebGUI.Forms.MaskedTextBox()
        Me.TxtDesconto = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label7 = New Gizmox.WebGUI.Forms.Label()
        Me.RdDescValor = New Gizmox.WebGUI.Forms.RadioButton()
        Me.GrpBoxDesconto = New Gizmox.WebGUI.Forms.GroupBox()
        Me.Label6 = New Gizmox.WebGUI.Forms.Label()
        Me.TxtDescontoPercent = New Gizmox.WebGUI.Forms.TextBox()
        Me.RdDescPercent = New Gizmox.WebGUI.Forms.RadioButton()
        Me.Label8 = New Gizmox.WebGUI.Forms.Label()
        Me.TxtValorFinal = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtQuantidade = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label9 = New Gizmox.WebGUI.Forms.Label()
        Me.SelecaoProduto1 = New Faturacao.Web.SelecaoProduto()
        Dim GroupBox1 As Gizmox.WebGUI.Forms.GroupBox
        GroupBox1 = New Gizmox.WebGUI.Forms.GroupBox()
        Me.GrpBoxDesconto.SuspendLayout
        Me.SuspendLayout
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
        GroupBox1.TabStop = false
        GroupBox1.Text = "Disciplinas da Turma"
        '
        'BtGravar
        '
        Me.BtGravar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right),Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtGravar.BackColor = System.Drawing.Color.White
        Me.BtGravar.CustomTemplate = "BtGravar_Style"
        Me.BtGravar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtGravar.ForeColor = System.Drawing.Color.Blue
        Me.BtGravar.Location = New System.Drawing.Point(436, 291)
        Me.BtGravar.Name = "BtGravar"
        Me.BtGravar.Size = New System.Drawing.Size(26, 25)
        Me.BtGravar.TabIndex = 6
        Me.BtGravar.Text = "G"
        Me.ToolTip1.SetToolTip(Me.BtGravar, "Gravar")
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(1, 81)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(122, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Descrição"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.CustomTemplate = "TemporarioLegendas"
        Me.Label3.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(1, 114)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(122, 20)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Data faturação"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.CustomTemplate = "TemporarioLegendas"
        Me.Label4.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(-2, 175)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(125, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Valor unitário"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.CustomTemplate = "TemporarioLegendas"
        Me.Label5.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(1, 233)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(122, 17)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Aplicável até"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtDescricao
        '
        Me.TxtDescricao.AllowDrag = false
        Me.TxtDescricao.CustomTemplate = "TemporarioTextBox"
        Me.TxtDescricao.Location = New System.Drawing.Point(127, 78)
        Me.TxtDescricao.MaxLength = 100
        Me.TxtDescricao.Name = "TxtDescricao"
        Me.TxtDescricao.Size = New System.Drawing.Size(335, 20)
        Me.TxtDescricao.TabIndex = 2
        '
        'TxtValorUnitario
        '
        Me.TxtValorUnitario.AllowDrag = false
        Me.TxtValorUnitario.CustomTemplate = "TemporarioTextBox"
        Me.TxtValorUnitario.Location = New System.Drawing.Point(127, 172)
        Me.TxtValorUnitario.MaxLength = 8
        Me.TxtValorUnitario.Name = "TxtValorUnitario"
        Me.TxtValorUnitario.Size = New System.Drawing.Size(117, 20)
        Me.TxtValorUnitario.TabIndex = 4
        '
        'TxtDataFaturacao
        '
        Me.TxtDataFaturacao.AllowDrag = false
        Me.TxtDataFaturacao.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.DarkGray)
        Me.TxtDataFaturacao.CustomStyle = "Masked"
        Me.TxtDataFaturacao.CustomTemplate = "TemporarioDateTimePicker"
        Me.TxtDataFaturacao.ForeColor = System.Drawing.Color.FromArgb(40, 81, 122)
        Me.TxtDataFaturacao.Location = New System.Drawing.Point(127, 114)
        Me.TxtDataFaturacao.Mask = "99-99-9999"
        Me.TxtDataFaturacao.Name = "TxtDataFaturacao"
        Me.TxtDataFaturacao.Size = New System.Drawing.Size(117, 20)
        Me.TxtDataFaturacao.TabIndex = 3
        '
        'TxtAplicavelAte
        '
        Me.TxtAplicavelAte.AllowDrag = false
        Me.TxtAplicavelAte.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.DarkGray)
        Me.TxtAplicavelAte.CustomStyle = "Masked"
        Me.TxtAplicavelAte.CustomTemplate = "TemporarioDateTimePicker"
        Me.TxtAplicavelAte.ForeColor = System.Drawing.Color.FromArgb(40, 81, 122)
        Me.TxtAplicavelAte.Location = New System.Drawing.Point(127, 230)
        Me.TxtAplicavelAte.Mask = "99-99-9999"
        Me.TxtAplicavelAte.Name = "TxtAplicavelAte"
        Me.TxtAplicavelAte.Size = New System.Drawing.Size(117, 20)
        Me.TxtAplicavelAte.TabIndex = 5
        '
        'TxtDesconto
        '
        Me.TxtDesconto.AllowDrag = false
        Me.TxtDesconto.CustomTemplate = "TemporarioTextBox"
        Me.TxtDesconto.Location = New System.Drawing.Point(81, 54)
        Me.TxtDesconto.MaxLength = 7
        Me.TxtDesconto.Name = "TxtDesconto"
        Me.TxtDesconto.Size = New System.Drawing.Size(102, 20)
        Me.TxtDesconto.TabIndex = 4
        '
        'Label7
        '
        Me.Label7.AutoSize = true
        Me.Label7.CustomTemplate = "TemporarioLegendas"
        Me.Label7.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(9, 56)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(55, 16)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Desconto"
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
        'GrpBoxDesconto
        '
        Me.GrpBoxDesconto.Controls.Add(Me.Label6)
        Me.GrpBoxDesconto.Controls.Add(Me.TxtDescontoPercent)
        Me.GrpBoxDesconto.Controls.Add(Me.RdDescPercent)
        Me.GrpBoxDesconto.Controls.Add(Me.RdDescValor)
        Me.GrpBoxDesconto.Controls.Add(Me.TxtDesconto)
        Me.GrpBoxDesconto.Controls.Add(Me.Label7)
        Me.GrpBoxDesconto.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.GrpBoxDesconto.Location = New System.Drawing.Point(269, 108)
        Me.GrpBoxDesconto.Name = "GrpBoxDesconto"
        Me.GrpBoxDesconto.Size = New System.Drawing.Size(193, 118)
        Me.GrpBoxDesconto.TabIndex = 14
        Me.GrpBoxDesconto.TabStop = false
        Me.GrpBoxDesconto.Text = " Desconto"
        '
        'Label6
        '
        Me.Label6.AutoSize = true
        Me.Label6.CustomTemplate = "TemporarioLegendas"
        Me.Label6.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(49, 82)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(55, 16)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "%"
        '
        'TxtDescontoPercent
        '
        Me.TxtDescontoPercent.AllowDrag = false
        Me.TxtDescontoPercent.CustomTemplate = "TemporarioTextBox"
        Me.TxtDescontoPercent.Enabled = false
        Me.TxtDescontoPercent.Location = New System.Drawing.Point(81, 80)
        Me.TxtDescontoPercent.MaxLength = 3
        Me.TxtDescontoPercent.Name = "TxtDescontoPercent"
        Me.TxtDescontoPercent.ReadOnly = true
        Me.TxtDescontoPercent.Size = New System.Drawing.Size(102, 20)
        Me.TxtDescontoPercent.TabIndex = 4
        '
        'RdDescPercent
        '
        Me.RdDescPercent.Checked = true
        Me.RdDescPercent.CustomTemplate = "TemporarioRadioButtonStyler"
        Me.RdDescPercent.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RdDescPercent.ForeColor = System.Drawing.Color.Blue
        Me.RdDescPercent.Location = New System.Drawing.Point(81, 24)
        Me.RdDescPercent.Name = "RdDescPercent"
        Me.RdDescPercent.Size = New System.Drawing.Size(102, 17)
        Me.RdDescPercent.TabIndex = 13
        Me.RdDescPercent.Text = "Percentagem"
        '
        'Label8
        '
        Me.Label8.CustomTemplate = "TemporarioLegendas"
        Me.Label8.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(1, 205)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(122, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Valor a cobrar c/IVA"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtValorFinal
        '
        Me.TxtValorFinal.AllowDrag = false
        Me.TxtValorFinal.CustomTemplate = "TemporarioTextBox"
        Me.TxtValorFinal.Location = New System.Drawing.Point(127, 201)
        Me.TxtValorFinal.Name = "TxtValorFinal"
        Me.TxtValorFinal.ReadOnly = true
        Me.TxtValorFinal.Size = New System.Drawing.Size(117, 20)
        Me.TxtValorFinal.TabIndex = 4
        '
        'txtQuantidade
        '
        Me.txtQuantidade.AllowDrag = false
        Me.txtQuantidade.CustomTemplate = "TemporarioTextBox"
        Me.txtQuantidade.Location = New System.Drawing.Point(127, 143)
        Me.txtQuantidade.Name = "txtQuantidade"
        Me.txtQuantidade.Size = New System.Drawing.Size(117, 20)
        Me.txtQuantidade.TabIndex = 4
        '
        'Label9
        '
        Me.Label9.CustomTemplate = "TemporarioLegendas"
        Me.Label9.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(1, 145)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(123, 18)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Quantidade"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SelecaoProduto1
        '
        Me.SelecaoProduto1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.SelecaoProduto1.Location = New System.Drawing.Point(20, 9)
        Me.SelecaoProduto1.Name = "SelecaoProduto1"
        Me.SelecaoProduto1.Size = New System.Drawing.Size(447, 65)
        Me.SelecaoProduto1.TabIndex = 15
        '
        'JEditarLinhaAgendaQuantidade
        '
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.SelecaoProduto1)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtQuantidade)
        Me.Controls.Add(Me.TxtValorFinal)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.GrpBoxDesconto)
        Me.Controls.Add(Me.TxtAplicavelAte)
        Me.Controls.Add(Me.TxtDataFaturacao)
        Me.Controls.Add(Me.TxtValorUnitario)
        Me.Controls.Add(Me.TxtDescricao)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.BtGravar)
        Me.Controls.Add(Me.Label1)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(477, 325)
        Me.Text = "INSERIR / EDITAR LINHAS DE AGENDA"
        Me.GrpBoxDesconto.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub
    Private WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Private WithEvents BtGravar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label5 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents TxtDescricao As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents TxtValorUnitario As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents TxtDataFaturacao As Gizmox.WebGUI.Forms.MaskedTextBox
    Friend WithEvents TxtAplicavelAte As Gizmox.WebGUI.Forms.MaskedTextBox
    Friend WithEvents TxtDesconto As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label7 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents RdDescValor As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents GrpBoxDesconto As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents RdDescPercent As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents TxtDescontoPercent As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label6 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label8 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents TxtValorFinal As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtQuantidade As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label9 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents SelecaoProduto1 As Faturacao.Web.SelecaoProduto
End Class
