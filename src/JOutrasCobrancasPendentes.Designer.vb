<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JOutrasCobrancasPendentes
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
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.BtGravar = New Gizmox.WebGUI.Forms.Button()
        Me.cValor = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cDataRemessa = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.DataGridViewImageColumn1 = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.OpenFileDialog1 = New Gizmox.WebGUI.Forms.OpenFileDialog()
        Me.cData = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cDocumento = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cDataCobranca = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cEstado = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cTotal = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cReferencia = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.cReExportar = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.LVRemessa = New Gizmox.WebGUI.Forms.ListView()
        Me.TxtTotalRemessas = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.SuspendLayout()
        '
        'BtGravar
        '
        Me.BtGravar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtGravar.BackColor = System.Drawing.Color.White
        Me.BtGravar.CustomTemplate = "BtGravar_Style"
        Me.BtGravar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtGravar.ForeColor = System.Drawing.Color.Blue
        Me.BtGravar.Location = New System.Drawing.Point(745, 343)
        Me.BtGravar.Name = "BtGravar"
        Me.BtGravar.Size = New System.Drawing.Size(26, 25)
        Me.BtGravar.TabIndex = 12
        Me.BtGravar.Text = "G"
        Me.ToolTip1.SetToolTip(Me.BtGravar, "Criar documento(s)")
        '
        'cValor
        '
        Me.cValor.ContentAlign = Gizmox.WebGUI.Forms.ExtendedHorizontalAlignment.Left
        Me.cValor.Image = Nothing
        Me.cValor.Text = "Valor"
        Me.cValor.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        Me.cValor.Width = 80
        '
        'cDataRemessa
        '
        Me.cDataRemessa.ContentAlign = Gizmox.WebGUI.Forms.ExtendedHorizontalAlignment.Left
        Me.cDataRemessa.Image = Nothing
        Me.cDataRemessa.Text = "Data"
        Me.cDataRemessa.Width = 120
        '
        'DataGridViewImageColumn1
        '
        Me.DataGridViewImageColumn1.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewImageColumn1.HeaderText = " "
        Me.DataGridViewImageColumn1.MinimumWidth = 25
        Me.DataGridViewImageColumn1.Name = "DataGridViewImageColumn1"
        Me.DataGridViewImageColumn1.Width = 25
        '
        'cData
        '
        Me.cData.ContentAlign = Gizmox.WebGUI.Forms.ExtendedHorizontalAlignment.Left
        Me.cData.Image = Nothing
        Me.cData.Text = "Data"
        Me.cData.Width = 78
        '
        'cDocumento
        '
        Me.cDocumento.ContentAlign = Gizmox.WebGUI.Forms.ExtendedHorizontalAlignment.Left
        Me.cDocumento.Image = Nothing
        Me.cDocumento.Text = "Documento"
        Me.cDocumento.Width = 77
        '
        'cDataCobranca
        '
        Me.cDataCobranca.Image = Nothing
        Me.cDataCobranca.Text = "Data Cobrança"
        Me.cDataCobranca.Width = 93
        '
        'cEstado
        '
        Me.cEstado.Image = Nothing
        Me.cEstado.Text = "Estado"
        Me.cEstado.Width = 150
        '
        'cTotal
        '
        Me.cTotal.ContentAlign = Gizmox.WebGUI.Forms.ExtendedHorizontalAlignment.Left
        Me.cTotal.Image = Nothing
        Me.cTotal.Text = "Valor"
        Me.cTotal.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        Me.cTotal.Width = 64
        '
        'cReferencia
        '
        Me.cReferencia.Image = Nothing
        Me.cReferencia.Text = "Referência"
        Me.cReferencia.Width = 150
        '
        'cReExportar
        '
        Me.cReExportar.Image = Nothing
        Me.cReExportar.Text = ""
        Me.cReExportar.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        Me.cReExportar.Type = Gizmox.WebGUI.Forms.ListViewColumnType.CheckBox
        Me.cReExportar.Width = 25
        '
        'LVRemessa
        '
        Me.LVRemessa.AutoGenerateColumns = True
        Me.LVRemessa.Columns.AddRange(New Gizmox.WebGUI.Forms.ColumnHeader() {Me.cData, Me.cDocumento, Me.cDataCobranca, Me.cEstado, Me.cTotal, Me.cReferencia, Me.cReExportar})
        Me.LVRemessa.CustomTemplate = "LVHeaderStyle"
        Me.LVRemessa.DataMember = Nothing
        Me.LVRemessa.FullRowSelect = True
        Me.LVRemessa.HeaderStyle = Gizmox.WebGUI.Forms.ColumnHeaderStyle.Nonclickable
        Me.LVRemessa.ItemsPerPage = 20
        Me.LVRemessa.Location = New System.Drawing.Point(5, 30)
        Me.LVRemessa.Name = "LVRemessa"
        Me.LVRemessa.ShowItemToolTips = False
        Me.LVRemessa.Size = New System.Drawing.Size(768, 257)
        Me.LVRemessa.TabIndex = 8
        '
        'TxtTotalRemessas
        '
        Me.TxtTotalRemessas.AllowDrag = False
        Me.TxtTotalRemessas.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.TxtTotalRemessas.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.TxtTotalRemessas.CustomTemplate = "TemporarioTextBox TextoCorPreto"
        Me.TxtTotalRemessas.Location = New System.Drawing.Point(670, 300)
        Me.TxtTotalRemessas.Name = "TxtTotalRemessas"
        Me.TxtTotalRemessas.ReadOnly = True
        Me.TxtTotalRemessas.Size = New System.Drawing.Size(103, 20)
        Me.TxtTotalRemessas.TabIndex = 1
        Me.TxtTotalRemessas.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.Label3.CustomTemplate = "TemporarioLegendas LegendasCorPreto"
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(600, 300)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 20)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Total"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'JOutrasCobrancasPendentes
        '
        Me.Controls.Add(Me.BtGravar)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TxtTotalRemessas)
        Me.Controls.Add(Me.LVRemessa)
        Me.CustomTemplate = "PopUpMove"
        Me.DockPadding.All = 5
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.Size = New System.Drawing.Size(786, 378)
        Me.Text = "Cobranças Pendentes / Débitos Diretos"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents cValor As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cDataRemessa As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents DataGridViewImageColumn1 As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents OpenFileDialog1 As Gizmox.WebGUI.Forms.OpenFileDialog
    Friend WithEvents cData As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cDocumento As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cDataCobranca As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cEstado As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cTotal As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cReferencia As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents cReExportar As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents LVRemessa As Gizmox.WebGUI.Forms.ListView
    Friend WithEvents TxtTotalRemessas As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Private WithEvents BtGravar As Gizmox.WebGUI.Forms.Button
End Class
