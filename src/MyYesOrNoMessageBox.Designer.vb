' The project's own screen, missing from src (Faturacao.Web.MyYesOrNoMessageBox): layout of the Yes / No
' question (message and Sim, Não and Fechar buttons), looking like MyOwnMessageBox.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MyYesOrNoMessageBox
    Inherits MilaLia.Core.Web.FormBase

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtMsg = New Gizmox.WebGUI.Forms.TextBox()
        Me.btnSim = New Gizmox.WebGUI.Forms.Button()
        Me.btnNao = New Gizmox.WebGUI.Forms.Button()
        Me.btnFechar = New Gizmox.WebGUI.Forms.Button()
        Me.SuspendLayout()
        '
        'txtMsg
        '
        Me.txtMsg.Anchor = CType((((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.txtMsg.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMsg.Location = New System.Drawing.Point(14, 12)
        Me.txtMsg.Multiline = True
        Me.txtMsg.Name = "txtMsg"
        Me.txtMsg.ReadOnly = True
        Me.txtMsg.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.txtMsg.Size = New System.Drawing.Size(294, 146)
        Me.txtMsg.TabIndex = 3
        '
        'btnSim
        '
        Me.btnSim.Anchor = Gizmox.WebGUI.Forms.AnchorStyles.Bottom
        Me.btnSim.BackColor = System.Drawing.Color.White
        Me.btnSim.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSim.ForeColor = System.Drawing.Color.Blue
        Me.btnSim.Location = New System.Drawing.Point(108, 171)
        Me.btnSim.Name = "btnSim"
        Me.btnSim.Size = New System.Drawing.Size(45, 23)
        Me.btnSim.TabIndex = 0
        Me.btnSim.Text = "Sim"
        '
        'btnNao
        '
        Me.btnNao.Anchor = Gizmox.WebGUI.Forms.AnchorStyles.Bottom
        Me.btnNao.BackColor = System.Drawing.Color.White
        Me.btnNao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNao.ForeColor = System.Drawing.Color.Blue
        Me.btnNao.Location = New System.Drawing.Point(167, 171)
        Me.btnNao.Name = "btnNao"
        Me.btnNao.Size = New System.Drawing.Size(45, 23)
        Me.btnNao.TabIndex = 1
        Me.btnNao.Text = "Não"
        '
        'btnFechar
        '
        Me.btnFechar.Anchor = Gizmox.WebGUI.Forms.AnchorStyles.Bottom
        Me.btnFechar.BackColor = System.Drawing.Color.White
        Me.btnFechar.Location = New System.Drawing.Point(250, 171)
        Me.btnFechar.Name = "btnFechar"
        Me.btnFechar.Size = New System.Drawing.Size(58, 23)
        Me.btnFechar.TabIndex = 2
        Me.btnFechar.Text = "Fechar"
        Me.btnFechar.Visible = False
        '
        'MyYesOrNoMessageBox
        '
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Controls.Add(Me.txtMsg)
        Me.Controls.Add(Me.btnSim)
        Me.Controls.Add(Me.btnNao)
        Me.Controls.Add(Me.btnFechar)
        Me.CustomTemplate = "PopUpMove"
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Size = New System.Drawing.Size(320, 205)
        Me.StartPosition = Gizmox.WebGUI.Forms.FormStartPosition.CenterScreen
        Me.Text = "AVISO"
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents txtMsg As Gizmox.WebGUI.Forms.TextBox
    Private WithEvents btnSim As Gizmox.WebGUI.Forms.Button
    Private WithEvents btnNao As Gizmox.WebGUI.Forms.Button
    Private WithEvents btnFechar As Gizmox.WebGUI.Forms.Button
End Class
