<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCMultas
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
        Me.btnAddMulta = New Gizmox.WebGUI.Forms.Button()
        Me.dg = New Gizmox.WebGUI.Forms.DataGridView()
        Me.colDiasDe = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.colDiasAte = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.colTaxa = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.colApagar = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.DataGridViewTextBoxColumn1 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.rbtPercentagem = New Gizmox.WebGUI.Forms.RadioButton()
        Me.rbtValor = New Gizmox.WebGUI.Forms.RadioButton()
        CType(Me.dg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnAddMulta
        '
        Me.btnAddMulta.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btnAddMulta.BackColor = System.Drawing.Color.White
        Me.btnAddMulta.CustomTemplate = "BtAdicionar_Style"
        Me.btnAddMulta.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddMulta.ForeColor = System.Drawing.Color.Blue
        Me.btnAddMulta.Location = New System.Drawing.Point(407, 44)
        Me.btnAddMulta.Name = "btnAddMulta"
        Me.btnAddMulta.Size = New System.Drawing.Size(25, 25)
        Me.btnAddMulta.TabIndex = 6
        Me.btnAddMulta.Text = "+"
        '
        'dg
        '
        Me.dg.AllowDrag = False
        Me.dg.AllowUserToAddRows = False
        Me.dg.AllowUserToDeleteRows = False
        Me.dg.AllowUserToOrderColumns = True
        Me.dg.AllowUserToResizeRows = False
        Me.dg.ColumnHeadersHeightSizeMode = Gizmox.WebGUI.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dg.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.colDiasDe, Me.colDiasAte, Me.colTaxa, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.colApagar, Me.DataGridViewTextBoxColumn1})
        Me.dg.CustomTemplate = "TemporarioNovoStyle"
        Me.dg.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.dg.Location = New System.Drawing.Point(0, 50)
        Me.dg.Name = "dg"
        Me.dg.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dg.Size = New System.Drawing.Size(432, 158)
        Me.dg.TabIndex = 0
        '
        'colDiasDe
        '
        Me.colDiasDe.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colDiasDe.HeaderText = "De"
        Me.colDiasDe.Name = "colDiasDe"
        Me.colDiasDe.ReadOnly = True
        '
        'colDiasAte
        '
        Me.colDiasAte.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colDiasAte.HeaderText = "Até"
        Me.colDiasAte.Name = "colDiasAte"
        Me.colDiasAte.ReadOnly = True
        '
        'colTaxa
        '
        Me.colTaxa.HeaderText = "Taxa(%)"
        Me.colTaxa.Name = "colTaxa"
        Me.colTaxa.ReadOnly = True
        Me.colTaxa.Width = 50
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Montante(€)"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "Tipo multa"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        '
        'colApagar
        '
        Me.colApagar.HeaderText = " "
        Me.colApagar.Name = "colApagar"
        Me.colApagar.Width = 25
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "  "
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Width = 25
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.rbtPercentagem)
        Me.Panel1.Controls.Add(Me.rbtValor)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(432, 50)
        Me.Panel1.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(244, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Tipo de multa"
        '
        'rbtPercentagem
        '
        Me.rbtPercentagem.AutoSize = True
        Me.rbtPercentagem.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rbtPercentagem.Checked = True
        Me.rbtPercentagem.Location = New System.Drawing.Point(329, 13)
        Me.rbtPercentagem.Name = "rbtPercentagem"
        Me.rbtPercentagem.Size = New System.Drawing.Size(44, 17)
        Me.rbtPercentagem.TabIndex = 8
        Me.rbtPercentagem.Text = "(%)"
        '
        'rbtValor
        '
        Me.rbtValor.AutoSize = True
        Me.rbtValor.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rbtValor.Location = New System.Drawing.Point(388, 13)
        Me.rbtValor.Name = "rbtValor"
        Me.rbtValor.Size = New System.Drawing.Size(39, 17)
        Me.rbtValor.TabIndex = 8
        Me.rbtValor.Text = "(€)"
        '
        'UCMultas
        '
        Me.Controls.Add(Me.btnAddMulta)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.dg)
        Me.Size = New System.Drawing.Size(432, 208)
        CType(Me.dg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents btnAddMulta As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dg As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents colDiasDe As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDiasAte As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTaxa As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colApagar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents rbtPercentagem As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents rbtValor As Gizmox.WebGUI.Forms.RadioButton

End Class
