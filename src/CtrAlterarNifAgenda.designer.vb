<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrAlterarNifAgenda
    Inherits MilaLia.Core.Web.UserControlBase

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
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.CmbAnoLetivo = New Gizmox.WebGUI.Forms.ComboBox()
        Me.btProcurar = New Gizmox.WebGUI.Forms.Button()
        Me.BtGravar = New Gizmox.WebGUI.Forms.Button()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.TxtAluno = New Gizmox.WebGUI.Forms.TextBox()
        Me.OpenFileDialog1 = New Gizmox.WebGUI.Forms.OpenFileDialog()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.txtNIF = New Gizmox.WebGUI.Forms.TextBox()
        Me.lblNIF = New Gizmox.WebGUI.Forms.Label()
        Me.SuspendLayout()
        '
        'CmbAnoLetivo
        '
        Me.CmbAnoLetivo.CustomTemplate = "TemporarioComboBox"
        Me.CmbAnoLetivo.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.CmbAnoLetivo.FormattingEnabled = True
        Me.CmbAnoLetivo.Location = New System.Drawing.Point(112, 10)
        Me.CmbAnoLetivo.Name = "CmbAnoLetivo"
        Me.CmbAnoLetivo.Size = New System.Drawing.Size(128, 21)
        Me.CmbAnoLetivo.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.CmbAnoLetivo, "Turmas")
        '
        'btProcurar
        '
        Me.btProcurar.BackColor = System.Drawing.Color.White
        Me.btProcurar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btProcurar.ForeColor = System.Drawing.Color.Blue
        Me.btProcurar.Location = New System.Drawing.Point(468, 40)
        Me.btProcurar.Name = "btProcurar"
        Me.btProcurar.Size = New System.Drawing.Size(26, 25)
        Me.btProcurar.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.btProcurar, "Procurar")
        '
        'BtGravar
        '
        Me.BtGravar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtGravar.BackColor = System.Drawing.Color.White
        Me.BtGravar.CustomTemplate = "BtGravar_Style"
        Me.BtGravar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtGravar.ForeColor = System.Drawing.Color.Blue
        Me.BtGravar.Location = New System.Drawing.Point(468, 147)
        Me.BtGravar.Name = "BtGravar"
        Me.BtGravar.Size = New System.Drawing.Size(26, 25)
        Me.BtGravar.TabIndex = 12
        Me.BtGravar.Text = "G"
        Me.ToolTip1.SetToolTip(Me.BtGravar, "Gravar")
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(13, 46)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Aluno"
        '
        'TxtAluno
        '
        Me.TxtAluno.AllowDrag = False
        Me.TxtAluno.CustomTemplate = "TemporarioTextBox"
        Me.TxtAluno.Location = New System.Drawing.Point(112, 43)
        Me.TxtAluno.MaxLength = 200
        Me.TxtAluno.Name = "TxtAluno"
        Me.TxtAluno.ReadOnly = True
        Me.TxtAluno.Size = New System.Drawing.Size(353, 20)
        Me.TxtAluno.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(13, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 17)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Ano Letivo"
        '
        'txtNIF
        '
        Me.txtNIF.AllowDrag = False
        Me.txtNIF.CustomTemplate = "TemporarioTextBox"
        Me.txtNIF.Location = New System.Drawing.Point(112, 78)
        Me.txtNIF.MaxLength = 200
        Me.txtNIF.Name = "txtNIF"
        Me.txtNIF.Size = New System.Drawing.Size(146, 20)
        Me.txtNIF.TabIndex = 1
        '
        'lblNIF
        '
        Me.lblNIF.CustomTemplate = "TemporarioLegendas"
        Me.lblNIF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNIF.ForeColor = System.Drawing.Color.Blue
        Me.lblNIF.Location = New System.Drawing.Point(13, 81)
        Me.lblNIF.Name = "lblNIF"
        Me.lblNIF.Size = New System.Drawing.Size(96, 17)
        Me.lblNIF.TabIndex = 0
        Me.lblNIF.Text = "NIF"
        '
        'CtrAlterarNifAgenda
        '
        Me.Controls.Add(Me.BtGravar)
        Me.Controls.Add(Me.lblNIF)
        Me.Controls.Add(Me.txtNIF)
        Me.Controls.Add(Me.btProcurar)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CmbAnoLetivo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtAluno)
        Me.Size = New System.Drawing.Size(514, 181)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents OpenFileDialog1 As Gizmox.WebGUI.Forms.OpenFileDialog
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents TxtAluno As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents CmbAnoLetivo As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Private WithEvents btProcurar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents txtNIF As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents lblNIF As Gizmox.WebGUI.Forms.Label
    Private WithEvents BtGravar As Gizmox.WebGUI.Forms.Button
End Class
