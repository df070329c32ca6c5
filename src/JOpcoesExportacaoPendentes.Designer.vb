<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JOpcoesExportacaoPendentes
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
    '. Ele pode ser modificado usando o Windows Form Designer.  
    '. Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtOk = New Gizmox.WebGUI.Forms.Button()
        Me.chkAgrupar = New Gizmox.WebGUI.Forms.CheckBox()
        Me.gbox = New Gizmox.WebGUI.Forms.GroupBox()
        Me.gbox.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtOk
        '
        Me.BtOk.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtOk.BackColor = System.Drawing.Color.White
        Me.BtOk.CustomTemplate = "BtOk_Style"
        Me.BtOk.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtOk.ForeColor = System.Drawing.Color.Blue
        Me.BtOk.Location = New System.Drawing.Point(395, 144)
        Me.BtOk.Name = "BtOk"
        Me.BtOk.Size = New System.Drawing.Size(26, 25)
        Me.BtOk.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.BtOk, "Confirmar")
        '
        'chkAgrupar
        '
        Me.chkAgrupar.CustomTemplate = "TemporarioCheckBox"
        Me.chkAgrupar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAgrupar.ForeColor = System.Drawing.Color.Blue
        Me.chkAgrupar.Location = New System.Drawing.Point(21, 28)
        Me.chkAgrupar.Name = "chkAgrupar"
        Me.chkAgrupar.Size = New System.Drawing.Size(318, 17)
        Me.chkAgrupar.TabIndex = 7
        Me.chkAgrupar.Text = "Agrupar cliente e por natureza do documento"
        '
        'gbox
        '
        Me.gbox.Controls.Add(Me.chkAgrupar)
        Me.gbox.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.gbox.Location = New System.Drawing.Point(9, 18)
        Me.gbox.Name = "gbox"
        Me.gbox.Size = New System.Drawing.Size(412, 68)
        Me.gbox.TabIndex = 10
        Me.gbox.TabStop = False
        Me.gbox.Text = "Opções"
        '
        'JOpcoesExportacaoPendentes
        '
        Me.Controls.Add(Me.gbox)
        Me.Controls.Add(Me.BtOk)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(440, 178)
        Me.Text = "OPÇÕES"
        Me.gbox.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Private WithEvents BtOk As Gizmox.WebGUI.Forms.Button
    Friend WithEvents gbox As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents chkAgrupar As Gizmox.WebGUI.Forms.CheckBox
End Class
