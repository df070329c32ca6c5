Imports Gizmox.WebGUI.Forms
Imports MilaLia.Core.Web
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JGrelhaAnaliseVendasLiquidacao
    Inherits FormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GrelhaAnaliseVendasLiquidacao1 = New GrelhaAnaliseVendasLiquidacao
        Me.SuspendLayout()
        '
        'GrelhaAnaliseVendasLiquidacao1
        '
        Me.GrelhaAnaliseVendasLiquidacao1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.GrelhaAnaliseVendasLiquidacao1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.GrelhaAnaliseVendasLiquidacao1.DockPadding.All = 5
        Me.GrelhaAnaliseVendasLiquidacao1.Location = New System.Drawing.Point(0, 0)
        Me.GrelhaAnaliseVendasLiquidacao1.Name = "GrelhaAnaliseVendasLiquidacao1"
        Me.GrelhaAnaliseVendasLiquidacao1.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.GrelhaAnaliseVendasLiquidacao1.Size = New System.Drawing.Size(800, 406)
        Me.GrelhaAnaliseVendasLiquidacao1.TabIndex = 0
        Me.Controls.Add(Me.GrelhaAnaliseVendasLiquidacao1)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.Sizable
        Me.Size = New System.Drawing.Size(970, 410)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GrelhaAnaliseVendasLiquidacao1 As GrelhaAnaliseVendasLiquidacao
End Class
