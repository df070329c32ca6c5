' The project's own screen, missing from src (Faturacao.Web.JRelacaoDocumentosDuplicados): layout of the
' list of documents that look duplicated.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JRelacaoDocumentosDuplicados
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
        Me.lblTitulo = New Gizmox.WebGUI.Forms.Label()
        Me.DGDocumentos = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtGrupo = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtDocumento = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtDataDoc = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtNome = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtContribuinte = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtTotal = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        CType(Me.DGDocumentos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitulo
        '
        Me.lblTitulo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo.ForeColor = System.Drawing.Color.Blue
        Me.lblTitulo.Location = New System.Drawing.Point(10, 10)
        Me.lblTitulo.Name = "lblTitulo"
        Me.lblTitulo.Size = New System.Drawing.Size(700, 16)
        Me.lblTitulo.TabIndex = 0
        Me.lblTitulo.Text = "Documentos com o mesmo cliente, tipo, data e total"
        '
        'DGDocumentos
        '
        Me.DGDocumentos.AllowUserToAddRows = False
        Me.DGDocumentos.AllowUserToDeleteRows = False
        Me.DGDocumentos.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtGrupo, Me.dgtDocumento, Me.dgtDataDoc, Me.dgtNome, Me.dgtContribuinte, Me.dgtTotal})
        Me.DGDocumentos.Location = New System.Drawing.Point(10, 32)
        Me.DGDocumentos.Name = "DGDocumentos"
        Me.DGDocumentos.ReadOnly = True
        Me.DGDocumentos.RowHeadersVisible = False
        Me.DGDocumentos.Size = New System.Drawing.Size(700, 360)
        Me.DGDocumentos.TabIndex = 1
        '
        'dgtGrupo
        '
        Me.dgtGrupo.HeaderText = "Grupo"
        Me.dgtGrupo.Name = "dgtGrupo"
        Me.dgtGrupo.Width = 50
        '
        'dgtDocumento
        '
        Me.dgtDocumento.HeaderText = "Documento"
        Me.dgtDocumento.Name = "dgtDocumento"
        Me.dgtDocumento.Width = 150
        '
        'dgtDataDoc
        '
        Me.dgtDataDoc.HeaderText = "Data"
        Me.dgtDataDoc.Name = "dgtDataDoc"
        Me.dgtDataDoc.Width = 80
        '
        'dgtNome
        '
        Me.dgtNome.HeaderText = "Cliente"
        Me.dgtNome.Name = "dgtNome"
        Me.dgtNome.Width = 230
        '
        'dgtContribuinte
        '
        Me.dgtContribuinte.HeaderText = "NIF"
        Me.dgtContribuinte.Name = "dgtContribuinte"
        Me.dgtContribuinte.Width = 90
        '
        'dgtTotal
        '
        Me.dgtTotal.HeaderText = "Total"
        Me.dgtTotal.Name = "dgtTotal"
        Me.dgtTotal.Width = 80
        '
        'JRelacaoDocumentosDuplicados
        '
        Me.Controls.Add(Me.lblTitulo)
        Me.Controls.Add(Me.DGDocumentos)
        Me.Size = New System.Drawing.Size(725, 405)
        Me.Text = "Documentos duplicados"
        CType(Me.DGDocumentos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitulo As Gizmox.WebGUI.Forms.Label
    Friend WithEvents DGDocumentos As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgtGrupo As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtDocumento As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtDataDoc As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtNome As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtContribuinte As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtTotal As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
End Class
