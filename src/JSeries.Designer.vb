' The project's own screen, missing from src (Faturacao.Web.JSeries): layout of the dialog that picks a
' document type's series.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JSeries
    Inherits MilaLia.Core.Web.FormBase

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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.DGSeries = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtSerie = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtDescricao = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtDataInicial = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtDataFinal = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.BtEscolher = New Gizmox.WebGUI.Forms.Button()
        Me.lblTitulo = New Gizmox.WebGUI.Forms.Label()
        CType(Me.DGSeries, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitulo
        '
        Me.lblTitulo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo.ForeColor = System.Drawing.Color.Blue
        Me.lblTitulo.Location = New System.Drawing.Point(10, 10)
        Me.lblTitulo.Name = "lblTitulo"
        Me.lblTitulo.Size = New System.Drawing.Size(420, 16)
        Me.lblTitulo.TabIndex = 0
        Me.lblTitulo.Text = "Séries"
        '
        'DGSeries
        '
        Me.DGSeries.AllowUserToAddRows = False
        Me.DGSeries.AllowUserToDeleteRows = False
        Me.DGSeries.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtSerie, Me.dgtDescricao, Me.dgtDataInicial, Me.dgtDataFinal})
        Me.DGSeries.Location = New System.Drawing.Point(10, 32)
        Me.DGSeries.MultiSelect = False
        Me.DGSeries.Name = "DGSeries"
        Me.DGSeries.ReadOnly = True
        Me.DGSeries.RowHeadersVisible = False
        Me.DGSeries.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGSeries.Size = New System.Drawing.Size(520, 220)
        Me.DGSeries.TabIndex = 1
        '
        'dgtSerie
        '
        Me.dgtSerie.HeaderText = "Série"
        Me.dgtSerie.Name = "dgtSerie"
        Me.dgtSerie.Width = 80
        '
        'dgtDescricao
        '
        Me.dgtDescricao.HeaderText = "Descrição"
        Me.dgtDescricao.Name = "dgtDescricao"
        Me.dgtDescricao.Width = 240
        '
        'dgtDataInicial
        '
        Me.dgtDataInicial.HeaderText = "Início"
        Me.dgtDataInicial.Name = "dgtDataInicial"
        Me.dgtDataInicial.Width = 90
        '
        'dgtDataFinal
        '
        Me.dgtDataFinal.HeaderText = "Fim"
        Me.dgtDataFinal.Name = "dgtDataFinal"
        Me.dgtDataFinal.Width = 90
        '
        'BtEscolher
        '
        Me.BtEscolher.Location = New System.Drawing.Point(455, 260)
        Me.BtEscolher.Name = "BtEscolher"
        Me.BtEscolher.Size = New System.Drawing.Size(75, 25)
        Me.BtEscolher.TabIndex = 2
        Me.BtEscolher.Text = "Escolher"
        '
        'JSeries
        '
        Me.Controls.Add(Me.lblTitulo)
        Me.Controls.Add(Me.DGSeries)
        Me.Controls.Add(Me.BtEscolher)
        Me.Size = New System.Drawing.Size(545, 295)
        Me.Text = "Séries"
        CType(Me.DGSeries, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DGSeries As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgtSerie As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtDescricao As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtDataInicial As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtDataFinal As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BtEscolher As Gizmox.WebGUI.Forms.Button
    Friend WithEvents lblTitulo As Gizmox.WebGUI.Forms.Label
End Class
