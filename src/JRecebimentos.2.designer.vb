Partial Class JRecebimentos
    Inherits MilaLia.Core.Web.FormBase

    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Private WithEvents DGPendentes As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgChkRegularizar As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents dgtDataDoc As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtTotal As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtPendente As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgtContribuinte As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TxtTotal As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Private WithEvents BtGravar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents CmbCliente As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents dgTValorAPagar As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgImgEditar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents CmbModoPag As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents lblModoPag As Gizmox.WebGUI.Forms.Label
    Private WithEvents btNovoPendente As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dgtDebDireto As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblCli As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtNif As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents dgtObs As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn

    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cbSerie As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents cmbTipoDoc As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label5 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents CmbConta As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label6 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents DpDataDoc As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents lbErrosSeries As Gizmox.WebGUI.Forms.Label
    Private WithEvents btConfigurarSeries As Gizmox.WebGUI.Forms.Button
    Friend WithEvents pnlSeriesInvalidas As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents PnlValorEntregue As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label7 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtValorEntregue As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label8 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtExcesso As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents lbInfoValExcesso As Gizmox.WebGUI.Forms.Label
    Private WithEvents btAdicionarModo As Gizmox.WebGUI.Forms.Button
    Friend WithEvents txtObs As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents lblObs As Gizmox.WebGUI.Forms.Label
    Friend WithEvents dgchkIncobravel As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtCheque As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents pnlCheque As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtBancoCheque As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents lblBancoCheque As Gizmox.WebGUI.Forms.Label

    Public Event GravouDados As GravouDadosEventHandler
    Public Event ErroConcurrencial As ErroConcurrencialEventHandler
    Public Event GravouRecibo As GravouReciboEventHandler
End Class
