<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrMovimentosTesouraria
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
        Dim DataGridViewCellStyle31 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle32 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle33 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle34 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle35 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle36 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle37 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle38 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle39 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle40 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle41 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle42 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle43 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.OpenFileDialog1 = New Gizmox.WebGUI.Forms.OpenFileDialog()
        Me.btFicheiro = New Gizmox.WebGUI.Forms.Button()
        Me.btGerar = New Gizmox.WebGUI.Forms.Button()
        Me.txtFicheiro = New Gizmox.WebGUI.Forms.TextBox()
        Me.DGDados = New Gizmox.WebGUI.Forms.DataGridView()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel2 = New Gizmox.WebGUI.Forms.Panel()
        Me.dgtTipoDoc = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtSerie = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtNumero = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtData = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtTotal = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtModoPag = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtConta = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgChkSel = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.chkMarcar = New Gizmox.WebGUI.Forms.CheckBox()
        CType(Me.DGDados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Theme = ""
        '
        'btFicheiro
        '
        Me.btFicheiro.BackColor = System.Drawing.Color.White
        Me.btFicheiro.CustomTemplate = "BtSoTexto"
        Me.btFicheiro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btFicheiro.ForeColor = System.Drawing.Color.Blue
        Me.btFicheiro.Location = New System.Drawing.Point(15, 7)
        Me.btFicheiro.Name = "btFicheiro"
        Me.btFicheiro.Size = New System.Drawing.Size(63, 25)
        Me.btFicheiro.TabIndex = 12
        Me.btFicheiro.Text = "Ficheiro"
        '
        'btGerar
        '
        Me.btGerar.Anchor = CType(((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right)), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btGerar.BackColor = System.Drawing.Color.White
        Me.btGerar.CustomTemplate = "BtSoTexto"
        Me.btGerar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btGerar.ForeColor = System.Drawing.Color.Blue
        Me.btGerar.Location = New System.Drawing.Point(466, 8)
        Me.btGerar.Name = "btGerar"
        Me.btGerar.Size = New System.Drawing.Size(120, 25)
        Me.btGerar.TabIndex = 12
        Me.btGerar.Text = "Criar documentos"
        '
        'txtFicheiro
        '
        Me.txtFicheiro.AllowDrag = False
        Me.txtFicheiro.CustomTemplate = "TemporarioTextBox"
        Me.txtFicheiro.Location = New System.Drawing.Point(111, 10)
        Me.txtFicheiro.Name = "txtFicheiro"
        Me.txtFicheiro.ReadOnly = True
        Me.txtFicheiro.Size = New System.Drawing.Size(386, 20)
        Me.txtFicheiro.TabIndex = 1
        '
        'DGDados
        '
        Me.DGDados.AllowDrag = False
        Me.DGDados.AllowUserToAddRows = False
        Me.DGDados.AllowUserToDeleteRows = False
        Me.DGDados.AllowUserToResizeColumns = False
        Me.DGDados.AllowUserToResizeRows = False
        DataGridViewCellStyle31.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle31.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGDados.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle31
        Me.DGDados.AutoSizeColumnsMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGDados.BackgroundColor = System.Drawing.Color.White
        Me.DGDados.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGDados.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Fixed3D
        Me.DGDados.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle32.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle32.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle32.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle32.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle32.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle32.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle32.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGDados.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle32
        Me.DGDados.ColumnHeadersHeight = 26
        Me.DGDados.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtTipoDoc, Me.dgtSerie, Me.dgtNumero, Me.dgtData, Me.dgtTotal, Me.dgtModoPag, Me.dgtConta, Me.dgChkSel, Me.DataGridViewTextBoxColumn1})
        Me.DGDados.CustomTemplate = "TemporarioNovoStyle"
        Me.DGDados.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.DGDados.ItemsPerPage = 30
        Me.DGDados.Location = New System.Drawing.Point(0, 41)
        Me.DGDados.Name = "DGDados"
        DataGridViewCellStyle33.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle33.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle33.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle33.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle33.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(181, Byte), Integer))
        DataGridViewCellStyle33.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle33.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGDados.RowHeadersDefaultCellStyle = DataGridViewCellStyle33
        Me.DGDados.RowHeadersVisible = False
        Me.DGDados.RowHeadersWidth = 50
        DataGridViewCellStyle34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle34.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle34.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle34.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle34.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGDados.RowsDefaultCellStyle = DataGridViewCellStyle34
        Me.DGDados.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGDados.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGDados.SelectionMode = Gizmox.WebGUI.Forms.DataGridViewSelectionMode.FullColumnSelect
        Me.DGDados.Size = New System.Drawing.Size(604, 316)
        Me.DGDados.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btFicheiro)
        Me.Panel1.Controls.Add(Me.txtFicheiro)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(604, 41)
        Me.Panel1.TabIndex = 13
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btGerar)
        Me.Panel2.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 357)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(604, 41)
        Me.Panel2.TabIndex = 13
        '
        'dgtTipoDoc
        '
        Me.dgtTipoDoc.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtTipoDoc.DefaultCellStyle = DataGridViewCellStyle35
        Me.dgtTipoDoc.HeaderText = "Tipo Doc"
        Me.dgtTipoDoc.MinimumWidth = 50
        Me.dgtTipoDoc.Name = "dgtTipoDoc"
        Me.dgtTipoDoc.ReadOnly = True
        Me.dgtTipoDoc.Width = 60
        '
        'dgtSerie
        '
        Me.dgtSerie.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtSerie.DefaultCellStyle = DataGridViewCellStyle36
        Me.dgtSerie.HeaderText = "Serie"
        Me.dgtSerie.MinimumWidth = 50
        Me.dgtSerie.Name = "dgtSerie"
        Me.dgtSerie.ReadOnly = True
        Me.dgtSerie.Width = 60
        '
        'dgtNumero
        '
        Me.dgtNumero.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle37.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle37.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtNumero.DefaultCellStyle = DataGridViewCellStyle37
        Me.dgtNumero.HeaderText = "Numero"
        Me.dgtNumero.MinimumWidth = 50
        Me.dgtNumero.Name = "dgtNumero"
        Me.dgtNumero.ReadOnly = True
        Me.dgtNumero.Width = 60
        '
        'dgtData
        '
        Me.dgtData.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle38.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle38.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtData.DefaultCellStyle = DataGridViewCellStyle38
        Me.dgtData.HeaderText = "Data"
        Me.dgtData.MinimumWidth = 50
        Me.dgtData.Name = "dgtData"
        Me.dgtData.ReadOnly = True
        Me.dgtData.Width = 80
        '
        'dgtTotal
        '
        Me.dgtTotal.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle39.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle39.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtTotal.DefaultCellStyle = DataGridViewCellStyle39
        Me.dgtTotal.HeaderText = "Total"
        Me.dgtTotal.MinimumWidth = 50
        Me.dgtTotal.Name = "dgtTotal"
        Me.dgtTotal.ReadOnly = True
        Me.dgtTotal.Width = 60
        '
        'dgtModoPag
        '
        Me.dgtModoPag.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle40.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle40.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtModoPag.DefaultCellStyle = DataGridViewCellStyle40
        Me.dgtModoPag.HeaderText = "Modo Pag."
        Me.dgtModoPag.MinimumWidth = 50
        Me.dgtModoPag.Name = "dgtModoPag"
        Me.dgtModoPag.ReadOnly = True
        Me.dgtModoPag.Width = 90
        '
        'dgtConta
        '
        Me.dgtConta.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dgtConta.DefaultCellStyle = DataGridViewCellStyle41
        Me.dgtConta.HeaderText = "Conta"
        Me.dgtConta.MinimumWidth = 50
        Me.dgtConta.Name = "dgtConta"
        Me.dgtConta.ReadOnly = True
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle42
        Me.DataGridViewTextBoxColumn1.HeaderText = " "
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'dgChkSel
        '
        Me.dgChkSel.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle43.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle43.NullValue = False
        Me.dgChkSel.DefaultCellStyle = DataGridViewCellStyle43
        Me.dgChkSel.HeaderText = " "
        Me.dgChkSel.MinimumWidth = 25
        Me.dgChkSel.Name = "dgChkSel"
        Me.dgChkSel.ToolTipText = "Selecionar"
        Me.dgChkSel.Width = 25
        '
        'chkMarcar
        '
        Me.chkMarcar.Anchor = CType(((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right)), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.chkMarcar.AutoSize = True
        Me.chkMarcar.CustomTemplate = "TemporarioCheckBox"
        Me.chkMarcar.ForeColor = System.Drawing.Color.Blue
        Me.chkMarcar.Location = New System.Drawing.Point(581, 43)
        Me.chkMarcar.Name = "chkMarcar"
        Me.chkMarcar.Size = New System.Drawing.Size(15, 14)
        Me.chkMarcar.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.chkMarcar, "Marcar/Desmarcar todos")
        '
        'CtrMovimentosTesouraria
        '
        Me.Controls.Add(Me.chkMarcar)
        Me.Controls.Add(Me.DGDados)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Size = New System.Drawing.Size(604, 398)
        CType(Me.DGDados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents OpenFileDialog1 As Gizmox.WebGUI.Forms.OpenFileDialog
    Private WithEvents btFicheiro As Gizmox.WebGUI.Forms.Button
    Private WithEvents btGerar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents txtFicheiro As Gizmox.WebGUI.Forms.TextBox
    Private WithEvents DGDados As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel2 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents dgtTipoDoc As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtSerie As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtNumero As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtData As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtTotal As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtModoPag As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtConta As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgChkSel As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents chkMarcar As Gizmox.WebGUI.Forms.CheckBox
End Class
