<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JEditarProduto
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
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.TxtDescricao = New Gizmox.WebGUI.Forms.TextBox()
        Me.TxtPreco = New Gizmox.WebGUI.Forms.TextBox()
        Me.CmbIVA = New Gizmox.WebGUI.Forms.ComboBox()
        Me.TxtReferencia = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.Label5 = New Gizmox.WebGUI.Forms.Label()
        Me.CmbUnidade = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label6 = New Gizmox.WebGUI.Forms.Label()
        Me.PnlMotivo = New Gizmox.WebGUI.Forms.Panel()
        Me.CmbMotivoISE = New Gizmox.WebGUI.Forms.ComboBox()
        Me.cmbFamilia = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label7 = New Gizmox.WebGUI.Forms.Label()
        Me.cmbSubFamilia = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label8 = New Gizmox.WebGUI.Forms.Label()
        Me.chkAnulado = New Gizmox.WebGUI.Forms.CheckBox()
        Dim gbDisciplinasTurma As Gizmox.WebGUI.Forms.GroupBox = New Gizmox.WebGUI.Forms.GroupBox()
        Me.PnlMotivo.SuspendLayout()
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
        Me.BtGravar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtGravar.BackColor = System.Drawing.Color.White
        Me.BtGravar.CustomTemplate = "BtGravar_Style"
        Me.BtGravar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtGravar.ForeColor = System.Drawing.Color.Blue
        Me.BtGravar.Location = New System.Drawing.Point(484, 251)
        Me.BtGravar.Name = "BtGravar"
        Me.BtGravar.Size = New System.Drawing.Size(26, 25)
        Me.BtGravar.TabIndex = 6
        Me.BtGravar.Text = "G"
        Me.ToolTip1.SetToolTip(Me.BtGravar, "Guardar")
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(56, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Descrição"
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(82, 146)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "IVA"
        '
        'Label4
        '
        Me.Label4.CustomTemplate = "TemporarioLegendas"
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(42, 118)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(78, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Preço c/IVA"
        '
        'TxtDescricao
        '
        Me.TxtDescricao.AllowDrag = False
        Me.TxtDescricao.CustomTemplate = "TemporarioTextBox"
        Me.TxtDescricao.Location = New System.Drawing.Point(124, 31)
        Me.TxtDescricao.MaxLength = 50
        Me.TxtDescricao.Name = "TxtDescricao"
        Me.TxtDescricao.Size = New System.Drawing.Size(386, 20)
        Me.TxtDescricao.TabIndex = 1
        '
        'TxtPreco
        '
        Me.TxtPreco.AllowDrag = False
        Me.TxtPreco.CustomTemplate = "TemporarioTextBox"
        Me.TxtPreco.Location = New System.Drawing.Point(124, 115)
        Me.TxtPreco.MaxLength = 10
        Me.TxtPreco.Name = "TxtPreco"
        Me.TxtPreco.Size = New System.Drawing.Size(129, 20)
        Me.TxtPreco.TabIndex = 3
        '
        'CmbIVA
        '
        Me.CmbIVA.AllowDrag = False
        Me.CmbIVA.CustomTemplate = "TemporarioComboBox"
        Me.CmbIVA.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbIVA.FormattingEnabled = True
        Me.CmbIVA.Location = New System.Drawing.Point(124, 143)
        Me.CmbIVA.Name = "CmbIVA"
        Me.CmbIVA.Size = New System.Drawing.Size(129, 21)
        Me.CmbIVA.TabIndex = 4
        '
        'TxtReferencia
        '
        Me.TxtReferencia.AllowDrag = False
        Me.TxtReferencia.CustomTemplate = "TemporarioTextBox"
        Me.TxtReferencia.Location = New System.Drawing.Point(124, 62)
        Me.TxtReferencia.MaxLength = 48
        Me.TxtReferencia.Name = "TxtReferencia"
        Me.TxtReferencia.Size = New System.Drawing.Size(129, 20)
        Me.TxtReferencia.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.CustomTemplate = "TemporarioLegendas"
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(50, 65)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Referência"
        '
        'Label5
        '
        Me.Label5.CustomTemplate = "TemporarioLegendas"
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(1, 6)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(113, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Motivo de isenção"
        '
        'CmbUnidade
        '
        Me.CmbUnidade.AllowDrag = False
        Me.CmbUnidade.CustomTemplate = "TemporarioComboBox"
        Me.CmbUnidade.FormattingEnabled = True
        Me.CmbUnidade.Location = New System.Drawing.Point(124, 173)
        Me.CmbUnidade.Name = "CmbUnidade"
        Me.CmbUnidade.Size = New System.Drawing.Size(129, 21)
        Me.CmbUnidade.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.CustomTemplate = "TemporarioLegendas"
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(64, 176)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Unidade"
        '
        'PnlMotivo
        '
        Me.PnlMotivo.Controls.Add(Me.CmbMotivoISE)
        Me.PnlMotivo.Controls.Add(Me.Label5)
        Me.PnlMotivo.Location = New System.Drawing.Point(6, 205)
        Me.PnlMotivo.Name = "PnlMotivo"
        Me.PnlMotivo.Size = New System.Drawing.Size(514, 31)
        Me.PnlMotivo.TabIndex = 7
        Me.PnlMotivo.Visible = False
        '
        'CmbMotivoISE
        '
        Me.CmbMotivoISE.AllowDrag = False
        Me.CmbMotivoISE.CustomTemplate = "TemporarioComboBox"
        Me.CmbMotivoISE.FormattingEnabled = True
        Me.CmbMotivoISE.Location = New System.Drawing.Point(118, 6)
        Me.CmbMotivoISE.Name = "CmbMotivoISE"
        Me.CmbMotivoISE.Size = New System.Drawing.Size(386, 21)
        Me.CmbMotivoISE.TabIndex = 4
        '
        'cmbFamilia
        '
        Me.cmbFamilia.AllowDrag = False
        Me.cmbFamilia.CustomTemplate = "TemporarioComboBox"
        Me.cmbFamilia.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbFamilia.FormattingEnabled = True
        Me.cmbFamilia.Location = New System.Drawing.Point(124, 90)
        Me.cmbFamilia.Name = "cmbFamilia"
        Me.cmbFamilia.Size = New System.Drawing.Size(129, 21)
        Me.cmbFamilia.TabIndex = 4
        '
        'Label7
        '
        Me.Label7.CustomTemplate = "TemporarioLegendas"
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(53, 93)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(67, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Família"
        '
        'cmbSubFamilia
        '
        Me.cmbSubFamilia.AllowDrag = False
        Me.cmbSubFamilia.CustomTemplate = "TemporarioComboBox"
        Me.cmbSubFamilia.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbSubFamilia.FormattingEnabled = True
        Me.cmbSubFamilia.Location = New System.Drawing.Point(351, 90)
        Me.cmbSubFamilia.Name = "cmbSubFamilia"
        Me.cmbSubFamilia.Size = New System.Drawing.Size(159, 21)
        Me.cmbSubFamilia.TabIndex = 4
        '
        'Label8
        '
        Me.Label8.CustomTemplate = "TemporarioLegendas"
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(272, 93)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(79, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Sub Família"
        '
        'chkAnulado
        '
        Me.chkAnulado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAnulado.ForeColor = System.Drawing.Color.Blue
        Me.chkAnulado.Location = New System.Drawing.Point(351, 173)
        Me.chkAnulado.Name = "chkAnulado"
        Me.chkAnulado.Size = New System.Drawing.Size(168, 21)
        Me.chkAnulado.TabIndex = 16
        Me.chkAnulado.Text = "Produto Anulado"
        '
        'JEditarProduto
        '
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.chkAnulado)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.cmbSubFamilia)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cmbFamilia)
        Me.Controls.Add(Me.PnlMotivo)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.CmbUnidade)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TxtReferencia)
        Me.Controls.Add(Me.CmbIVA)
        Me.Controls.Add(Me.TxtPreco)
        Me.Controls.Add(Me.TxtDescricao)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.BtGravar)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(528, 294)
        Me.Text = "INSERIR / EDITAR PRODUTOS"
        Me.PnlMotivo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Private WithEvents BtGravar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents TxtDescricao As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents TxtPreco As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents CmbIVA As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents TxtReferencia As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label5 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents CmbUnidade As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label6 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents PnlMotivo As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents CmbMotivoISE As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents cmbFamilia As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label7 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cmbSubFamilia As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label8 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents chkAnulado As Gizmox.WebGUI.Forms.CheckBox
End Class
