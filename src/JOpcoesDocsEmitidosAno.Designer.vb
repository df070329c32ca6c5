<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JOpcoesDocsEmitidosAno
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtImprimir = New Gizmox.WebGUI.Forms.Button()
        Me.btProcurar = New Gizmox.WebGUI.Forms.Button()
        Me.lblCliente = New Gizmox.WebGUI.Forms.Label()
        Me.txtCliente = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.txtAno = New Gizmox.WebGUI.Forms.TextBox()
        Dim gb As Gizmox.WebGUI.Forms.GroupBox = New Gizmox.WebGUI.Forms.GroupBox()
        Me.SuspendLayout
        '
        'gb
        '
        gb.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        gb.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        gb.ForeColor = System.Drawing.Color.Blue
        gb.Location = New System.Drawing.Point(3, 3)
        gb.Name = "gbDisciplinasTurma"
        gb.Size = New System.Drawing.Size(616, 151)
        gb.TabIndex = 0
        gb.TabStop = false
        gb.Text = "Disciplinas da Turma"
        '
        'BtImprimir
        '
        Me.BtImprimir.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right),Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtImprimir.BackColor = System.Drawing.Color.White
        Me.BtImprimir.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.BtImprimir.ForeColor = System.Drawing.Color.Blue
        Me.BtImprimir.Location = New System.Drawing.Point(416, 138)
        Me.BtImprimir.Name = "BtImprimir"
        Me.BtImprimir.Size = New System.Drawing.Size(26, 25)
        Me.BtImprimir.TabIndex = 12
        Me.BtImprimir.Text = "I"
        Me.ToolTip1.SetToolTip(Me.BtImprimir, "Imprimir")
        '
        'btProcurar
        '
        Me.btProcurar.BackColor = System.Drawing.Color.White
        Me.btProcurar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btProcurar.ForeColor = System.Drawing.Color.Blue
        Me.btProcurar.Location = New System.Drawing.Point(403, 10)
        Me.btProcurar.Name = "btProcurar"
        Me.btProcurar.Size = New System.Drawing.Size(26, 25)
        Me.btProcurar.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.btProcurar, "Procurar")
        '
        'lblCliente
        '
        Me.lblCliente.CustomTemplate = "TemporarioLegendas"
        Me.lblCliente.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblCliente.ForeColor = System.Drawing.Color.Blue
        Me.lblCliente.Location = New System.Drawing.Point(28, 16)
        Me.lblCliente.Name = "lblCliente"
        Me.lblCliente.Size = New System.Drawing.Size(64, 13)
        Me.lblCliente.TabIndex = 0
        Me.lblCliente.Text = "Cliente"
        Me.lblCliente.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCliente
        '
        Me.txtCliente.AllowDrag = false
        Me.txtCliente.CustomTemplate = "TemporarioTextBox"
        Me.txtCliente.Location = New System.Drawing.Point(109, 12)
        Me.txtCliente.MaxLength = 4
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.ReadOnly = true
        Me.txtCliente.Size = New System.Drawing.Size(291, 20)
        Me.txtCliente.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.CustomTemplate = "TemporarioLegendas"
        Me.Label2.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(28, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Ano"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtAno
        '
        Me.txtAno.AllowDrag = false
        Me.txtAno.CustomTemplate = "TemporarioTextBox"
        Me.txtAno.Location = New System.Drawing.Point(109, 38)
        Me.txtAno.MaxLength = 4
        Me.txtAno.Name = "txtAno"
        Me.txtAno.Size = New System.Drawing.Size(76, 20)
        Me.txtAno.TabIndex = 2
        '
        'JOpcoesDocsEmitidosAno
        '
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.txtAno)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btProcurar)
        Me.Controls.Add(Me.BtImprimir)
        Me.Controls.Add(Me.txtCliente)
        Me.Controls.Add(Me.lblCliente)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(451, 172)
        Me.Text = "PROCURE O CLIENTE"
        Me.ResumeLayout(false)

End Sub
    Private WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents lblCliente As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtCliente As Gizmox.WebGUI.Forms.TextBox
    Private WithEvents BtImprimir As Gizmox.WebGUI.Forms.Button
    Private WithEvents btProcurar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtAno As Gizmox.WebGUI.Forms.TextBox
End Class
