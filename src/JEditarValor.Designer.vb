<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class JEditarValor
    Inherits MilaLia.Core.Web.FormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      If disposing AndAlso components IsNot Nothing Then
        components.Dispose()
      End If
      MyBase.Dispose(disposing)
    End Sub

    'Required by the Gizmox WebGUI Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Gizmox WebGUI Form Designer
    'It can be modified using the Gizmox WebGUI Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
      Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip
      Me.BtGravar = New Gizmox.WebGUI.Forms.Button
      Me.Label4 = New Gizmox.WebGUI.Forms.Label
      Me.TxtValor = New Gizmox.WebGUI.Forms.TextBox
      Dim GroupBox2000 As Gizmox.WebGUI.Forms.GroupBox
      GroupBox2000 = New Gizmox.WebGUI.Forms.GroupBox
      Me.SuspendLayout()
      '
      'GroupBox2000
      '
      GroupBox2000.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
      GroupBox2000.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
      GroupBox2000.ForeColor = System.Drawing.Color.Blue
      GroupBox2000.Location = New System.Drawing.Point(3, 3)
      GroupBox2000.Name = "gbDisciplinasTurma"
      GroupBox2000.Size = New System.Drawing.Size(616, 151)
      GroupBox2000.TabIndex = 0
      GroupBox2000.TabStop = False
      GroupBox2000.Text = "Disciplinas da Turma"
      '
      'BtGravar
      '
      Me.BtGravar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
      Me.BtGravar.BackColor = System.Drawing.Color.White
      Me.BtGravar.CustomTemplate = "BtGravar_Style"
      Me.BtGravar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.BtGravar.ForeColor = System.Drawing.Color.Blue
      Me.BtGravar.Location = New System.Drawing.Point(168, 51)
      Me.BtGravar.Name = "BtGravar"
      Me.BtGravar.Size = New System.Drawing.Size(26, 25)
      Me.BtGravar.TabIndex = 6
      Me.BtGravar.Text = "G"
      Me.ToolTip1.SetToolTip(Me.BtGravar, "Guardar")
      '
      'Label4
      '
      Me.Label4.CustomTemplate = "TemporarioLegendas"
      Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.Label4.ForeColor = System.Drawing.Color.Blue
      Me.Label4.Location = New System.Drawing.Point(22, 23)
      Me.Label4.Name = "Label4"
      Me.Label4.Size = New System.Drawing.Size(38, 13)
      Me.Label4.TabIndex = 0
      Me.Label4.Text = "Valor"
      '
      'TxtValor
      '
      Me.TxtValor.AllowDrag = False
      Me.TxtValor.CustomTemplate = "TemporarioTextBox"
      Me.TxtValor.Location = New System.Drawing.Point(63, 20)
      Me.TxtValor.MaxLength = 10
      Me.TxtValor.Name = "TxtValor"
      Me.TxtValor.Size = New System.Drawing.Size(131, 20)
      Me.TxtValor.TabIndex = 4
      '
      'JEditarValor
      '
      Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
      Me.Controls.Add(Me.TxtValor)
      Me.Controls.Add(Me.Label4)
      Me.Controls.Add(Me.BtGravar)
      Me.CustomTemplate = "PopUpMove"
      Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
      Me.Size = New System.Drawing.Size(223, 85)
      Me.Text = "VALOR A PAGAR"
      Me.ResumeLayout(False)

    End Sub

    Private WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip

  Private WithEvents BtGravar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents TxtValor As Gizmox.WebGUI.Forms.TextBox

End Class
