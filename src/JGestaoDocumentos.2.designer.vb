Partial Class JGestaoDocumentos
    Inherits MilaLia.Core.Web.FormBase
    Implements ISecure

    Private WithEvents DGDocumentos As Gizmox.WebGUI.Forms.DataGridView
    Private WithEvents BtRefrescar As Gizmox.WebGUI.Forms.Button
    Private WithEvents BtEnviarEmail As Gizmox.WebGUI.Forms.Button
    Private WithEvents DGEmails As Gizmox.WebGUI.Forms.DataGridView
    Private WithEvents BtImprimirTodasVendas As Gizmox.WebGUI.Forms.Button
    Private WithEvents btnAnularDocumento As Gizmox.WebGUI.Forms.Button
    Private WithEvents btGerarRefe As Gizmox.WebGUI.Forms.Button
    Private WithEvents btAnularSelecionados As Gizmox.WebGUI.Forms.Button
    Private WithEvents BtExportarDados As Gizmox.WebGUI.Forms.Button
End Class
