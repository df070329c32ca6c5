Imports Gizmox.WebGUI.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JPopupExcel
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
        Me.GroupBox1 = New Gizmox.WebGUI.Forms.GroupBox()
        Me.rbImprimirTudo = New Gizmox.WebGUI.Forms.RadioButton()
        Me.rbImprimirSelec = New Gizmox.WebGUI.Forms.RadioButton()
        Me.BtExcel = New Gizmox.WebGUI.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbImprimirTudo)
        Me.GroupBox1.Controls.Add(Me.rbImprimirSelec)
        Me.GroupBox1.CustomTemplate = "TemporarioTitulo"
        Me.GroupBox1.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.GroupBox1.Location = New System.Drawing.Point(9, 9)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(200, 100)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'rbImprimirTudo
        '
        Me.rbImprimirTudo.CustomTemplate = "TemporarioRadioButtonStyler"
        Me.rbImprimirTudo.Location = New System.Drawing.Point(22, 66)
        Me.rbImprimirTudo.Name = "rbImprimirTudo"
        Me.rbImprimirTudo.Size = New System.Drawing.Size(164, 17)
        Me.rbImprimirTudo.TabIndex = 1
        Me.rbImprimirTudo.Text = "Imprimir todos registos"
        '
        'rbImprimirSelec
        '
        Me.rbImprimirSelec.CustomTemplate = "TemporarioRadioButtonStyler"
        Me.rbImprimirSelec.Location = New System.Drawing.Point(22, 28)
        Me.rbImprimirSelec.Name = "rbImprimirSelec"
        Me.rbImprimirSelec.Size = New System.Drawing.Size(164, 17)
        Me.rbImprimirSelec.TabIndex = 0
        Me.rbImprimirSelec.Text = "Imprimir selecionados"
        '
        'BtExcel
        '
        Me.BtExcel.BackColor = System.Drawing.Color.White
        Me.BtExcel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtExcel.ForeColor = System.Drawing.Color.Blue
        Me.BtExcel.Location = New System.Drawing.Point(184, 123)
        Me.BtExcel.Name = "BtExcel"
        Me.BtExcel.Size = New System.Drawing.Size(25, 25)
        Me.BtExcel.TabIndex = 6
        '
        'JPopupExcel
        '
        Me.Controls.Add(Me.BtExcel)
        Me.Controls.Add(Me.GroupBox1)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.Sizable
        Me.Size = New System.Drawing.Size(222, 157)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents rbImprimirTudo As RadioButton
    Friend WithEvents rbImprimirSelec As RadioButton
    Private WithEvents BtExcel As Button
End Class
