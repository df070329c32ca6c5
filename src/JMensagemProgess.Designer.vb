<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JMensagemProgess
    Inherits MilaLia.Core.Web.FormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the WebGUI Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the WebGUI Form Designer
    'It can be modified using the WebGUI Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.txtMensagem = New Gizmox.WebGUI.Forms.Label()
        Me.btMinimizar = New Gizmox.WebGUI.Forms.Button()
        Me.btCancelar = New Gizmox.WebGUI.Forms.Button()
        Dim GroupBox1 As Gizmox.WebGUI.Forms.GroupBox = New Gizmox.WebGUI.Forms.GroupBox()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        GroupBox1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        GroupBox1.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        GroupBox1.ForeColor = System.Drawing.Color.Blue
        GroupBox1.Location = New System.Drawing.Point(3, 3)
        GroupBox1.Name = "gbDisciplinasTurma"
        GroupBox1.Size = New System.Drawing.Size(616, 151)
        GroupBox1.TabIndex = 0
        GroupBox1.TabStop = False
        GroupBox1.Text = "Disciplinas da Turma"
        '
        'txtMensagem
        '
        Me.txtMensagem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMensagem.ForeColor = System.Drawing.Color.DimGray
        Me.txtMensagem.Location = New System.Drawing.Point(9, 9)
        Me.txtMensagem.Name = "txtMensagem"
        Me.txtMensagem.Size = New System.Drawing.Size(481, 49)
        Me.txtMensagem.TabIndex = 0
        Me.txtMensagem.Text = "Msg"
        Me.txtMensagem.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btMinimizar
        '
        Me.btMinimizar.BackColor = System.Drawing.Color.LightGray
        Me.btMinimizar.Location = New System.Drawing.Point(405, 60)
        Me.btMinimizar.Name = "btMinimizar"
        Me.btMinimizar.Size = New System.Drawing.Size(85, 23)
        Me.btMinimizar.TabIndex = 1
        Me.btMinimizar.Text = "Minimizar"
        '
        'btCancelar
        '
        Me.btCancelar.BackColor = System.Drawing.Color.LightGray
        Me.btCancelar.Location = New System.Drawing.Point(292, 60)
        Me.btCancelar.Name = "btCancelar"
        Me.btCancelar.Size = New System.Drawing.Size(85, 23)
        Me.btCancelar.TabIndex = 1
        Me.btCancelar.Text = "Cancelar"
        '
        'JMensagemProgess
        '
        Me.BackColor = System.Drawing.Color.White
        Me.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gray)
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.BorderWidth = New Gizmox.WebGUI.Forms.BorderWidth(2)
        Me.Controls.Add(Me.btCancelar)
        Me.Controls.Add(Me.btMinimizar)
        Me.Controls.Add(Me.txtMensagem)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.None
        Me.Size = New System.Drawing.Size(499, 92)
        Me.StartPosition = Gizmox.WebGUI.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents txtMensagem As Gizmox.WebGUI.Forms.Label
    Friend WithEvents btMinimizar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btCancelar As Gizmox.WebGUI.Forms.Button
End Class
