<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JMulta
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
        Me.De = New Gizmox.WebGUI.Forms.Label()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.txtMultaPercentagem = New Gizmox.WebGUI.Forms.TextBox()
        Me.BtGravarMulta = New Gizmox.WebGUI.Forms.Button()
        Me.upDe = New Gizmox.WebGUI.Forms.NumericUpDown()
        Me.upAte = New Gizmox.WebGUI.Forms.NumericUpDown()
        Me.txtMultaCash = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.rbtPercentagem = New Gizmox.WebGUI.Forms.RadioButton()
        Me.rbtValor = New Gizmox.WebGUI.Forms.RadioButton()
        Me.pnlGroupCash = New Gizmox.WebGUI.Forms.Panel()
        Me.pnlGroupPercent = New Gizmox.WebGUI.Forms.Panel()
        CType(Me.upDe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.upAte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlGroupCash.SuspendLayout()
        Me.pnlGroupPercent.SuspendLayout()
        Me.SuspendLayout()
        '
        'De
        '
        Me.De.AutoSize = True
        Me.De.Location = New System.Drawing.Point(16, 17)
        Me.De.Name = "De"
        Me.De.Size = New System.Drawing.Size(38, 13)
        Me.De.TabIndex = 0
        Me.De.Text = "De (dias após data de vencimento/cobrança)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Até (dias após data de vencimento/cobrança)"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(17, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Multa (%)"
        '
        'txtMultaPercentagem
        '
        Me.txtMultaPercentagem.AllowDrag = False
        Me.txtMultaPercentagem.Location = New System.Drawing.Point(77, 4)
        Me.txtMultaPercentagem.Name = "txtMultaPercentagem"
        Me.txtMultaPercentagem.Size = New System.Drawing.Size(120, 20)
        Me.txtMultaPercentagem.TabIndex = 2
        Me.txtMultaPercentagem.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Right
        '
        'BtGravarMulta
        '
        Me.BtGravarMulta.BackColor = System.Drawing.Color.White
        Me.BtGravarMulta.CustomTemplate = "BtGravar_Style"
        Me.BtGravarMulta.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtGravarMulta.ForeColor = System.Drawing.Color.Blue
        Me.BtGravarMulta.Location = New System.Drawing.Point(332, 106)
        Me.BtGravarMulta.Name = "BtGravarMulta"
        Me.BtGravarMulta.Size = New System.Drawing.Size(26, 25)
        Me.BtGravarMulta.TabIndex = 6
        Me.BtGravarMulta.Text = "G"
        '
        'upDe
        '
        Me.upDe.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.upDe.CurrentValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.upDe.CurrentValueChanged = False
        Me.upDe.Location = New System.Drawing.Point(237, 15)
        Me.upDe.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.upDe.Name = "upDe"
        Me.upDe.Size = New System.Drawing.Size(120, 20)
        Me.upDe.TabIndex = 7
        Me.upDe.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Left
        '
        'upAte
        '
        Me.upAte.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.upAte.CurrentValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.upAte.CurrentValueChanged = False
        Me.upAte.Location = New System.Drawing.Point(238, 44)
        Me.upAte.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.upAte.Name = "upAte"
        Me.upAte.Size = New System.Drawing.Size(120, 20)
        Me.upAte.TabIndex = 7
        Me.upAte.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Left
        '
        'txtMultaCash
        '
        Me.txtMultaCash.AllowDrag = False
        Me.txtMultaCash.Location = New System.Drawing.Point(75, 4)
        Me.txtMultaCash.Name = "txtMultaCash"
        Me.txtMultaCash.Size = New System.Drawing.Size(120, 20)
        Me.txtMultaCash.TabIndex = 2
        Me.txtMultaCash.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Multa (€)"
        '
        'rbtPercentagem
        '
        Me.rbtPercentagem.AutoSize = True
        Me.rbtPercentagem.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rbtPercentagem.Location = New System.Drawing.Point(19, 72)
        Me.rbtPercentagem.Name = "rbtPercentagem"
        Me.rbtPercentagem.Size = New System.Drawing.Size(44, 17)
        Me.rbtPercentagem.TabIndex = 8
        Me.rbtPercentagem.Text = "(%)"
        '
        'rbtValor
        '
        Me.rbtValor.AutoSize = True
        Me.rbtValor.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rbtValor.Location = New System.Drawing.Point(78, 72)
        Me.rbtValor.Name = "rbtValor"
        Me.rbtValor.Size = New System.Drawing.Size(39, 17)
        Me.rbtValor.TabIndex = 8
        Me.rbtValor.Text = "(€)"
        '
        'pnlGroupCash
        '
        Me.pnlGroupCash.Controls.Add(Me.txtMultaCash)
        Me.pnlGroupCash.Controls.Add(Me.Label1)
        Me.pnlGroupCash.Location = New System.Drawing.Point(161, 67)
        Me.pnlGroupCash.Name = "pnlGroupCash"
        Me.pnlGroupCash.Size = New System.Drawing.Size(200, 27)
        Me.pnlGroupCash.TabIndex = 9
        Me.pnlGroupCash.Visible = False
        '
        'pnlGroupPercent
        '
        Me.pnlGroupPercent.Controls.Add(Me.txtMultaPercentagem)
        Me.pnlGroupPercent.Controls.Add(Me.Label3)
        Me.pnlGroupPercent.Location = New System.Drawing.Point(161, 67)
        Me.pnlGroupPercent.Name = "pnlGroupPercent"
        Me.pnlGroupPercent.Size = New System.Drawing.Size(200, 27)
        Me.pnlGroupPercent.TabIndex = 9
        '
        'JMulta
        '
        Me.Controls.Add(Me.pnlGroupPercent)
        Me.Controls.Add(Me.pnlGroupCash)
        Me.Controls.Add(Me.rbtValor)
        Me.Controls.Add(Me.rbtPercentagem)
        Me.Controls.Add(Me.upAte)
        Me.Controls.Add(Me.upDe)
        Me.Controls.Add(Me.BtGravarMulta)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.De)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.Sizable
        Me.Size = New System.Drawing.Size(371, 140)
        CType(Me.upDe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.upAte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlGroupCash.ResumeLayout(False)
        Me.pnlGroupPercent.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents De As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtMultaPercentagem As Gizmox.WebGUI.Forms.TextBox
    Private WithEvents BtGravarMulta As Gizmox.WebGUI.Forms.Button
    Friend WithEvents upDe As Gizmox.WebGUI.Forms.NumericUpDown
    Friend WithEvents upAte As Gizmox.WebGUI.Forms.NumericUpDown
    Friend WithEvents txtMultaCash As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents rbtPercentagem As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents rbtValor As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents pnlGroupCash As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents pnlGroupPercent As Gizmox.WebGUI.Forms.Panel
End Class
