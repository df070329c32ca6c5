<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JLinhasPlano
    Inherits MilaLia.Core.Web.FormBase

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
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.LinhasPlanoControl1 = New Faturacao.Web.LinhasPlanoControl()
        Me.SuspendLayout()
        '
        'LinhasPlanoControl1
        '
        Me.LinhasPlanoControl1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.LinhasPlanoControl1.BackColor = System.Drawing.Color.White
        Me.LinhasPlanoControl1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.LinhasPlanoControl1.DockPadding.All = 5
        Me.LinhasPlanoControl1.Location = New System.Drawing.Point(0, 0)
        Me.LinhasPlanoControl1.Name = "LinhasPlanoControl1"
        Me.LinhasPlanoControl1.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.LinhasPlanoControl1.Size = New System.Drawing.Size(780, 420)
        Me.LinhasPlanoControl1.TabIndex = 0
        '
        'JLinhasPlano
        '
        Me.Controls.Add(Me.LinhasPlanoControl1)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(780, 420)
        Me.Text = "EDITAR PLANO DE PAGAMENTOS"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents LinhasPlanoControl1 As Faturacao.Web.LinhasPlanoControl
End Class
