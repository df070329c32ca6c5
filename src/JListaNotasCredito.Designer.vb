Imports Gizmox.WebGUI.Common.Resources
Imports Gizmox.WebGUI.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JListaNotasCredito
    Inherits MilaLia.Core.Web.FormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    
    'Required by the Gizmox WebGUI Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Gizmox WebGUI Form Designer
    'It can be modified using the Gizmox WebGUI Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim dgtDocumento As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
        Dim DataGridViewCellStyle6 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.DGNotasCredito = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtDataDoc = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtNome = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtContribuinte = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtTotal = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgImgImprimir = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.TxtTotal = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.BtRefrescar = New Gizmox.WebGUI.Forms.Button()
        dgtDocumento = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        CType(Me.DGNotasCredito, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgtDocumento
        '
        DataGridViewCellStyle6.Alignment = CType(32, Gizmox.WebGUI.Forms.DataGridViewContentAlignment)
        DataGridViewCellStyle6.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        dgtDocumento.DefaultCellStyle = DataGridViewCellStyle6
        dgtDocumento.HeaderText = "Documento"
        dgtDocumento.MinimumWidth = 100
        dgtDocumento.Name = "dgtDocumento"
        dgtDocumento.ReadOnly = True
        '
        'DGNotasCredito
        '
        Me.DGNotasCredito.AllowDrag = False
        Me.DGNotasCredito.AllowUserToAddRows = False
        Me.DGNotasCredito.AllowUserToDeleteRows = False
        Me.DGNotasCredito.AllowUserToResizeColumns = False
        Me.DGNotasCredito.AllowUserToResizeRows = False
        DataGridViewCellStyle21.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle21.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGNotasCredito.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle21
        Me.DGNotasCredito.Anchor = CType(((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right, Gizmox.WebGUI.Forms.AnchorStyles)
        Me.DGNotasCredito.AutoSizeColumnsMode = CType(6, Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnsMode)
        Me.DGNotasCredito.BackgroundColor = System.Drawing.Color.White
        Me.DGNotasCredito.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DGNotasCredito.BorderStyle = CType(2, Gizmox.WebGUI.Forms.BorderStyle)
        Me.DGNotasCredito.CellBorderStyle = CType(4, Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle)
        DataGridViewCellStyle1.Alignment = CType(32, Gizmox.WebGUI.Forms.DataGridViewContentAlignment)
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle1.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGNotasCredito.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DGNotasCredito.ColumnHeadersHeight = 26
        Me.DGNotasCredito.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {dgtDocumento, Me.dgtDataDoc, Me.dgtNome, Me.dgtContribuinte, Me.dgtTotal, Me.dgImgImprimir})
        Me.DGNotasCredito.CustomTemplate = "TemporarioNovoStyle"
        Me.DGNotasCredito.ItemsPerPage = 30
        Me.DGNotasCredito.Location = New System.Drawing.Point(10, 9)
        Me.DGNotasCredito.Name = "DGNotasCredito"
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle2.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(181, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DGNotasCredito.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DGNotasCredito.RowHeadersVisible = False
        Me.DGNotasCredito.RowHeadersWidth = 50
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle3.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DGNotasCredito.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.DGNotasCredito.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DGNotasCredito.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGNotasCredito.SelectionMode = CType(2, Gizmox.WebGUI.Forms.DataGridViewSelectionMode)
        Me.DGNotasCredito.Size = New System.Drawing.Size(636, 279)
        Me.DGNotasCredito.TabIndex = 0
        Me.DGNotasCredito.UseInternalPaging = False
        '
        'dgtDataDoc
        '
        Me.dgtDataDoc.AutoSizeMode = CType(1, Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode)
        DataGridViewCellStyle4.Alignment = CType(32, Gizmox.WebGUI.Forms.DataGridViewContentAlignment)
        DataGridViewCellStyle4.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtDataDoc.DefaultCellStyle = DataGridViewCellStyle4
        Me.dgtDataDoc.HeaderText = "Data Doc."
        Me.dgtDataDoc.MinimumWidth = 100
        Me.dgtDataDoc.Name = "dgtDataDoc"
        '
        'dgtNome
        '
        Me.dgtNome.AutoSizeMode = CType(1, Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode)
        DataGridViewCellStyle7.Alignment = CType(16, Gizmox.WebGUI.Forms.DataGridViewContentAlignment)
        DataGridViewCellStyle7.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtNome.DefaultCellStyle = DataGridViewCellStyle7
        Me.dgtNome.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtNome.HeaderText = "Nome"
        Me.dgtNome.MinimumWidth = 100
        Me.dgtNome.Name = "dgtNome"
        Me.dgtNome.ReadOnly = True
        Me.dgtNome.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtNome.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        Me.dgtNome.Width = 229
        '
        'dgtContribuinte
        '
        Me.dgtContribuinte.AutoSizeMode = CType(1, Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode)
        DataGridViewCellStyle8.Alignment = CType(32, Gizmox.WebGUI.Forms.DataGridViewContentAlignment)
        DataGridViewCellStyle8.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgtContribuinte.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgtContribuinte.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtContribuinte.HeaderText = "Contribuinte"
        Me.dgtContribuinte.MinimumWidth = 100
        Me.dgtContribuinte.Name = "dgtContribuinte"
        Me.dgtContribuinte.ReadOnly = True
        Me.dgtContribuinte.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtContribuinte.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dgtTotal
        '
        Me.dgtTotal.AutoSizeMode = CType(1, Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode)
        DataGridViewCellStyle5.Alignment = CType(32, Gizmox.WebGUI.Forms.DataGridViewContentAlignment)
        DataGridViewCellStyle5.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle5.Padding = New Gizmox.WebGUI.Forms.Padding(5, 0, 5, 0)
        Me.dgtTotal.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgtTotal.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtTotal.HeaderText = "Total"
        Me.dgtTotal.MinimumWidth = 80
        Me.dgtTotal.Name = "dgtTotal"
        Me.dgtTotal.ReadOnly = True
        Me.dgtTotal.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtTotal.Width = 80
        '
        'dgImgImprimir
        '
        Me.dgImgImprimir.AutoSizeMode = CType(1, Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode)
        Me.dgImgImprimir.HeaderText = " "
        Me.dgImgImprimir.MinimumWidth = 25
        Me.dgImgImprimir.Name = "dgImgImprimir"
        Me.dgImgImprimir.Width = 25
        '
        'TxtTotal
        '
        Me.TxtTotal.AllowDrag = False
        Me.TxtTotal.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.TxtTotal.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.TxtTotal.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.TxtTotal.Location = New System.Drawing.Point(539, 296)
        Me.TxtTotal.Name = "TxtTotal"
        Me.TxtTotal.ReadOnly = True
        Me.TxtTotal.Size = New System.Drawing.Size(107, 20)
        Me.TxtTotal.TabIndex = 1
        Me.TxtTotal.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.CustomTemplate = "LegendasFonteECor LegendasCorPreto"
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(500, 299)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Total"
        '
        'BtRefrescar
        '
        Me.BtRefrescar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtRefrescar.BackColor = System.Drawing.Color.White
        Me.BtRefrescar.CustomTemplate = "BtGravar_Style"
        Me.BtRefrescar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtRefrescar.ForeColor = System.Drawing.Color.Blue
        Me.BtRefrescar.Location = New System.Drawing.Point(620, 9)
        Me.BtRefrescar.Name = "BtRefrescar"
        Me.BtRefrescar.Size = New System.Drawing.Size(26, 25)
        Me.BtRefrescar.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.BtRefrescar, "Atualizar")
        '
        'JListaNotasCredito
        '
        Me.Controls.Add(Me.BtRefrescar)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtTotal)
        Me.Controls.Add(Me.DGNotasCredito)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = CType(5, Gizmox.WebGUI.Forms.FormBorderStyle)
        Me.Size = New System.Drawing.Size(656, 333)
        Me.Text = "NOTAS DE CRÉDITO EMITIDOS"
        CType(Me.DGNotasCredito, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Private WithEvents DGNotasCredito As DataGridView
    Friend WithEvents dgtDataDoc As DataGridViewTextBoxColumn
    Private WithEvents dgtTotal As DataGridViewTextBoxColumn
    Private WithEvents dgtNome As DataGridViewTextBoxColumn
    Private WithEvents dgtContribuinte As DataGridViewTextBoxColumn
    Friend WithEvents TxtTotal As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents dgImgImprimir As DataGridViewImageColumn
    Private WithEvents BtRefrescar As Button
End Class
