' The project's own screen, missing from src (Faturacao.Web.JObservacoesInternas): layout of the window
' with a document's internal notes.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JObservacoesInternas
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
        Me.lblDocumento = New Gizmox.WebGUI.Forms.Label()
        Me.txtObservacao = New Gizmox.WebGUI.Forms.TextBox()
        Me.BtGravar = New Gizmox.WebGUI.Forms.Button()
        Me.SuspendLayout()
        '
        'lblDocumento
        '
        Me.lblDocumento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDocumento.ForeColor = System.Drawing.Color.Blue
        Me.lblDocumento.Location = New System.Drawing.Point(10, 10)
        Me.lblDocumento.Name = "lblDocumento"
        Me.lblDocumento.Size = New System.Drawing.Size(440, 16)
        Me.lblDocumento.TabIndex = 0
        Me.lblDocumento.Text = "Documento"
        '
        'txtObservacao
        '
        Me.txtObservacao.Location = New System.Drawing.Point(10, 32)
        Me.txtObservacao.MaxLength = 2000
        Me.txtObservacao.Multiline = True
        Me.txtObservacao.Name = "txtObservacao"
        Me.txtObservacao.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.txtObservacao.Size = New System.Drawing.Size(440, 150)
        Me.txtObservacao.TabIndex = 1
        '
        'BtGravar
        '
        Me.BtGravar.CustomTemplate = "BtGravar_Style"
        Me.BtGravar.Location = New System.Drawing.Point(424, 190)
        Me.BtGravar.Name = "BtGravar"
        Me.BtGravar.Size = New System.Drawing.Size(26, 25)
        Me.BtGravar.TabIndex = 2
        Me.BtGravar.Text = "G"
        '
        'JObservacoesInternas
        '
        Me.Controls.Add(Me.lblDocumento)
        Me.Controls.Add(Me.txtObservacao)
        Me.Controls.Add(Me.BtGravar)
        Me.Size = New System.Drawing.Size(465, 225)
        Me.Text = "Observações internas"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblDocumento As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtObservacao As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents BtGravar As Gizmox.WebGUI.Forms.Button
End Class
