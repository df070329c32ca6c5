<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrAlterarEstadoCobranca
    Inherits MilaLia.Core.Web.UserControlBase

    'UserControl overrides dispose to clean up the component list.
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
        Me.OpenFileDialog1 = New Gizmox.WebGUI.Forms.OpenFileDialog()
        Me.btMudarEstadoCobr = New Gizmox.WebGUI.Forms.Button()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.TxtMandato = New Gizmox.WebGUI.Forms.TextBox()
        Me.SuspendLayout()
        '
        'btMudarEstadoCobr
        '
        Me.btMudarEstadoCobr.BackColor = System.Drawing.Color.White
        Me.btMudarEstadoCobr.CustomTemplate = "BtSoTexto"
        Me.btMudarEstadoCobr.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btMudarEstadoCobr.ForeColor = System.Drawing.Color.Blue
        Me.btMudarEstadoCobr.Location = New System.Drawing.Point(318, 16)
        Me.btMudarEstadoCobr.Name = "btMudarEstadoCobr"
        Me.btMudarEstadoCobr.Size = New System.Drawing.Size(66, 25)
        Me.btMudarEstadoCobr.TabIndex = 6
        Me.btMudarEstadoCobr.Text = "Mudar"
        '
        'Label1
        '
        Me.Label1.CustomTemplate = "TemporarioLegendas"
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(18, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Nº Mandato"
        '
        'TxtMandato
        '
        Me.TxtMandato.AllowDrag = False
        Me.TxtMandato.CustomTemplate = "TemporarioTextBox"
        Me.TxtMandato.Location = New System.Drawing.Point(117, 18)
        Me.TxtMandato.MaxLength = 200
        Me.TxtMandato.Name = "TxtMandato"
        Me.TxtMandato.Size = New System.Drawing.Size(188, 20)
        Me.TxtMandato.TabIndex = 1
        '
        'CtrAlterarEstadoCobranca
        '
        Me.Controls.Add(Me.btMudarEstadoCobr)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtMandato)
        Me.Size = New System.Drawing.Size(514, 181)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents OpenFileDialog1 As Gizmox.WebGUI.Forms.OpenFileDialog
    Private WithEvents btMudarEstadoCobr As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents TxtMandato As Gizmox.WebGUI.Forms.TextBox
End Class
