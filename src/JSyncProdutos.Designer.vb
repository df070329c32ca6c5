<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JSyncProdutos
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
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.dg = New Gizmox.WebGUI.Forms.DataGridView()
        Me.colRef = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.colDescricao = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.colPreco = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtAnulado = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.colSel = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.btnGravar = New Gizmox.WebGUI.Forms.Button()
        Me.Label7 = New Gizmox.WebGUI.Forms.Label()
        Me.txtProcurar = New Gizmox.WebGUI.Forms.TextBox()
        Me.chkSelecionar = New Gizmox.WebGUI.Forms.CheckBox()
        Me.btObterProdutos = New Gizmox.WebGUI.Forms.Button()
        CType(Me.dg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dg
        '
        Me.dg.AllowDrag = False
        Me.dg.AllowUserToAddRows = False
        Me.dg.AllowUserToDeleteRows = False
        Me.dg.AllowUserToOrderColumns = True
        Me.dg.AllowUserToResizeColumns = False
        Me.dg.Anchor = CType((((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom)  _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Left)  _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.dg.ColumnHeadersHeightSizeMode = Gizmox.WebGUI.Forms.DataGridViewColumnHeadersHeightSizeMode.[AutoSize]
        Me.dg.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.colRef, Me.colDescricao, Me.colPreco, Me.dgtAnulado, Me.colSel, Me.DataGridViewTextBoxColumn1})
        Me.dg.CustomTemplate = "TemporarioNovoStyle"
        Me.dg.ItemsPerPage = 50
        Me.dg.Location = New System.Drawing.Point(9, 41)
        Me.dg.Name = "dg"
        Me.dg.RowHeadersVisible = False
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle1.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.DimGray
        Me.dg.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dg.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dg.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.dg.Size = New System.Drawing.Size(786, 403)
        Me.dg.TabIndex = 0
        '
        'colRef
        '
        Me.colRef.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colRef.HeaderText = "Ref."
        Me.colRef.MinimumWidth = 100
        Me.colRef.Name = "colRef"
        Me.colRef.ReadOnly = True
        '
        'colDescricao
        '
        Me.colDescricao.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colDescricao.HeaderText = "Descrição"
        Me.colDescricao.MinimumWidth = 429
        Me.colDescricao.Name = "colDescricao"
        Me.colDescricao.ReadOnly = True
        Me.colDescricao.Width = 429
        '
        'colPreco
        '
        Me.colPreco.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colPreco.HeaderText = "Preço"
        Me.colPreco.MinimumWidth = 100
        Me.colPreco.Name = "colPreco"
        Me.colPreco.ReadOnly = True
        '
        'dgtAnulado
        '
        Me.dgtAnulado.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtAnulado.HeaderText = "Anulado"
        Me.dgtAnulado.MinimumWidth = 70
        Me.dgtAnulado.Name = "dgtAnulado"
        Me.dgtAnulado.ReadOnly = True
        Me.dgtAnulado.Width = 70
        '
        'colSel
        '
        Me.colSel.HeaderText = " "
        Me.colSel.Name = "colSel"
        Me.colSel.Width = 25
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.HeaderText = " "
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'btnGravar
        '
        Me.btnGravar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btnGravar.CustomTemplate = "BtGravar_Style"
        Me.btnGravar.DialogResult = Gizmox.WebGUI.Forms.DialogResult.Cancel
        Me.btnGravar.Location = New System.Drawing.Point(770, 453)
        Me.btnGravar.Name = "btnGravar"
        Me.btnGravar.Size = New System.Drawing.Size(25, 25)
        Me.btnGravar.TabIndex = 1
        Me.btnGravar.Text = "G"
        '
        'Label7
        '
        Me.Label7.CustomTemplate = "TemporarioLegendas"
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(10, 15)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(70, 17)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Procurar"
        '
        'txtProcurar
        '
        Me.txtProcurar.AllowDrag = False
        Me.txtProcurar.CustomTemplate = "TemporarioTextBox"
        Me.txtProcurar.Location = New System.Drawing.Point(83, 12)
        Me.txtProcurar.Name = "txtProcurar"
        Me.txtProcurar.Size = New System.Drawing.Size(136, 20)
        Me.txtProcurar.TabIndex = 0
        '
        'chkSelecionar
        '
        Me.chkSelecionar.CustomTemplate = "TemporarioCheckBox"
        Me.chkSelecionar.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSelecionar.ForeColor = System.Drawing.Color.Blue
        Me.chkSelecionar.Location = New System.Drawing.Point(701, 9)
        Me.chkSelecionar.Name = "chkSelecionar"
        Me.chkSelecionar.Size = New System.Drawing.Size(94, 21)
        Me.chkSelecionar.TabIndex = 9
        Me.chkSelecionar.Text = "Selecionar"
        '
        'btObterProdutos
        '
        Me.btObterProdutos.BackColor = System.Drawing.Color.White
        Me.btObterProdutos.CustomTemplate = "BtSoTexto"
        Me.btObterProdutos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btObterProdutos.ForeColor = System.Drawing.Color.Blue
        Me.btObterProdutos.Location = New System.Drawing.Point(278, 9)
        Me.btObterProdutos.Name = "btObterProdutos"
        Me.btObterProdutos.Size = New System.Drawing.Size(125, 25)
        Me.btObterProdutos.TabIndex = 6
        Me.btObterProdutos.Text = "Obter produtos"
        '
        'JSyncProdutos
        '
        Me.Controls.Add(Me.btObterProdutos)
        Me.Controls.Add(Me.chkSelecionar)
        Me.Controls.Add(Me.txtProcurar)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.btnGravar)
        Me.Controls.Add(Me.dg)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.Sizable
        Me.Size = New System.Drawing.Size(804, 487)
        CType(Me.dg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dg As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents colRef As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDescricao As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPreco As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSel As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents btnGravar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dgtAnulado As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label7 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtProcurar As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents chkSelecionar As Gizmox.WebGUI.Forms.CheckBox
    Private WithEvents btObterProdutos As Gizmox.WebGUI.Forms.Button

End Class
