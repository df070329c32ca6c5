<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JMostraLogsEmails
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
      Me.ConsultaDeLogsEmail1 = New Faturacao.Web.ConsultaDeLogsEmail()
      Me.SuspendLayout()
      '
      'ConsultaDeLogsEmail1
      '
      Me.ConsultaDeLogsEmail1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
      Me.ConsultaDeLogsEmail1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
      Me.ConsultaDeLogsEmail1.Location = New System.Drawing.Point(5, 5)
      Me.ConsultaDeLogsEmail1.Name = "ConsultaDeLogsEmail1"
      Me.ConsultaDeLogsEmail1.Size = New System.Drawing.Size(835, 390)
      Me.ConsultaDeLogsEmail1.TabIndex = 0
      '
      'JMostraLogsEmails
      '
      Me.Controls.Add(Me.ConsultaDeLogsEmail1)
      Me.CustomTemplate = "PopUpMove"
      Me.DockPadding.All = 5
      Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
      Me.Padding = New Gizmox.WebGUI.Forms.Padding(5)
      Me.Size = New System.Drawing.Size(845, 400)
      Me.Text = "LOG DE ENVIOS"
      Me.ResumeLayout(False)

   End Sub

   Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
   Friend WithEvents ConsultaDeLogsEmail1 As ConsultaDeLogsEmail
End Class
