' The project's own screen, missing from src (Faturacao.Web.JNovoPendente): "Novo Documento Pendente" for the
' chosen client (OperacoesContaCorrente, JRecebimentos). Current account document type, date and lines
' (JEditarLinhaDocumentoPen). The document is created in the invoicing program (CriaPendente) and, when it comes
' from an agenda, recorded in that agenda's pending documents. At the end it tells the caller with GravouPendentes.
Imports System.Data
Imports Gizmox.WebGUI.Forms
Imports Faturacao.DBASE.Models.Documentos
Imports Faturacao.DBASE.Services.Documentos
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos

Public Class JNovoPendente
    Inherits MilaLia.Core.Web.FormBase

    Public Event GravouPendentes()

#Region "Variáveis"

    Private DadosAcesso As AcessoServico
    Private Agenda As DBASE.Models.Agenda.Agenda
    Private DCliente As DadosCliente
    Private LinhasDoc As New List(Of LinhasDocumento)

#End Region

#Region "Construtor e preenchimento"

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' A Nothing Acesso falls back to the application's access data. Nothing name, NIF or entity
    ''' code become empty strings, so the NIF check in BtGravar_Click tests an empty string. Agenda
    ''' may be Nothing, and then the document is not linked to any agenda.
    ''' </summary>
    Public Sub PopulateForm(Acesso As AcessoServico, Agenda As DBASE.Models.Agenda.Agenda, Nome As String, Nif As String, CodEntidade As String)
        DadosAcesso = Acesso
        If DadosAcesso Is Nothing Then DadosAcesso = ApplicationHelper.DadosAcesso()
        Me.Agenda = Agenda
        DCliente = New DadosCliente With {.Nome = If(Nome, ""), .Nif = If(Nif, ""), .CodEntidade = If(CodEntidade, "")}
        lblCliente.Text = DCliente.Nif & " - " & DCliente.Nome
        DpDataDoc.Value = Date.Today
        LinhasDoc = New List(Of LinhasDocumento)
        PreencheComboTipoDoc()
        Preenche()
    End Sub

    Private Sub PreencheComboTipoDoc()
        Dim dt As New DataTable()
        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))
        If DadosAcesso.TipoDocsCC IsNot Nothing Then
            ' Only current-account types with Natureza "D" are offered. The combo value is the
            ' type code, which CriaPendente copies into TipoDocumento.
            For Each Tipo In DadosAcesso.TipoDocsCC.FindAll(Function(x) x.Natureza = "D")
                dt.Rows.Add(Tipo.Documento, Tipo.Documento & " - " & Tipo.Descricao)
            Next
        End If
        dt.AcceptChanges()
        CmbTipoDoc.DataSource = dt
        CmbTipoDoc.DisplayMember = "Descricao"
        CmbTipoDoc.ValueMember = "ID"
    End Sub

#End Region

#Region "Linhas"

    Private Sub btAdicionar_Click(sender As Object, e As EventArgs) Handles btAdicionar.Click
        Dim EditarLinha As New JEditarLinhaDocumentoPen
        EditarLinha.PopulateForm(New LinhasDocumento)
        ' The handler is attached before ShowDialog so that a line saved in the editor reaches
        ' InseriuLinha, which ignores a Nothing line.
        AddHandler EditarLinha.GravouDados, AddressOf InseriuLinha
        EditarLinha.ShowDialog()
    End Sub

    Private Sub InseriuLinha(Linha As LinhasDocumento)
        If Linha Is Nothing Then Exit Sub
        LinhasDoc.Add(Linha)
        Preenche()
    End Sub

    Private Sub btRemover_Click(sender As Object, e As EventArgs) Handles btRemover.Click
        If LVLinhas.SelectedItem Is Nothing Then
            MyMsg.W("Indique a linha.")
            Exit Sub
        End If
        ' Each row's Tag holds the object that Preenche took from LinhasDoc, so Remove takes that
        ' entry out of the list before the grid is rebuilt.
        LinhasDoc.Remove(TryCast(LVLinhas.SelectedItem.Tag, LinhasDocumento))
        Preenche()
    End Sub

    Private Sub Preenche()
        LVLinhas.Items.Clear()
        For Each Linha In LinhasDoc
            ' The row total is Valor × Quantidade without VAT. For example, 2 units at 12.50 show
            ' 25.00. TxtTotal sums these same products, so the VAT column is shown but never
            ' added.
            Dim Item As New ListViewItem(New String() {Linha.Descricao, Linha.Quantidade.ToString("0.##"), Linha.Valor.ToString("0.00"),
                                                       Linha.Iva.ToString("0.##"), (Linha.Valor * Linha.Quantidade).ToString("0.00")})
            Item.Tag = Linha
            LVLinhas.Items.Add(Item)
        Next
        TxtTotal.Text = LinhasDoc.Sum(Function(x) x.Valor * x.Quantidade).ToString("0.00")
    End Sub

#End Region

#Region "Gravar"

    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click
        If DCliente Is Nothing OrElse String.IsNullOrEmpty(DCliente.Nif) Then
            MyMsg.W("Indique o cliente")
            Exit Sub
        End If
        If CmbTipoDoc.SelectedItem Is Nothing Then
            MyMsg.W("Indique o tipo de documento")
            Exit Sub
        End If
        If LinhasDoc.Count = 0 Then
            MyMsg.W("Não existem linhas para criar o documento")
            Exit Sub
        End If
        ' This flag is shared across the application and is set while a document is being issued.
        ' Creation is refused while it is set. CriaPendente sets it and clears it again in
        ' Finally.
        If ApplicationHelper.EstaAGerarDocumentoAgenda Then
            MyMsg.W("Neste momento não é possivel criar documento porque outros documentos estão a ser emitidos por parte de outro utilizador.")
            Exit Sub
        End If
        MyMsg.YN("Deseja criar documento?", AddressOf CriaPendente)
    End Sub

    Private Sub CriaPendente()
        Dim Utilizador As String = Utils.DaNomeUtilizador()
        ' The same GUID goes on the document sent to the invoicing program and on the agenda's
        ' pending record.
        Dim DocGuid As String = Guid.NewGuid().ToString()
        Dim Obs As String = ""
        Dim Novo As Documento = Nothing
        Try
            ApplicationHelper.EstaAGerarDocumentoAgenda = True
            Dim documento As New Documento(DCliente, LinhasDoc)
            documento.TipoDocumento = CStr(CmbTipoDoc.SelectedValue)
            documento.DocGuid = DocGuid
            documento.DataDoc = DpDataDoc.Value.Date
            ' The due date is the document date and the economic year is the document's year, so a
            ' pending document is due on the day it is dated.
            documento.DataVencimento = DpDataDoc.Value.Date
            documento.AnoEconomico = DpDataDoc.Value.Year.ToString
            If Agenda IsNot Nothing Then documento.RefIdAgenda = Agenda.ID
            ' Obs is passed with the request and is shown as the failure text when it is not empty
            ' and no document comes back.
            Novo = New WsFaturacaoDocumentosV2(DadosAcesso).CriaPendente(documento, Obs)

            ' A pending document from an agenda also goes in the agenda's pending documents (the student's current account).
            If Novo IsNot Nothing AndAlso Agenda IsNot Nothing AndAlso Agenda.ID > 0 Then
                ' The record takes number, series, totals and dates from the document returned by
                ' the service rather than from the one built here, and stores the agenda ID.
                Dim Reg As New DocumentoPendenteCC(0, Novo.IDdoc, Novo.Cliente.CodEntidade, DCliente.Nome, DCliente.Nif, Novo.TipoDocumento, Novo.TipoDocExterno,
                                                   Novo.Serie, Novo.Numero, Novo.DataDoc, Novo.DataVencimento, Novo.TotalDocumento, Novo.Anulado, Novo.CAE,
                                                   DocGuid, Novo.ModoPag, Novo.CondicoesPag, Novo.DataGravacao, Novo.DataAtualizacao, Agenda.ID)
                Call New DocumentosPendentesCCService().SaveDocumento(Reg, Utilizador)
            End If
        Catch ex As Exception
            ' Any exception, including one raised while saving the agenda record after the
            ' document was returned, clears Novo. The screen then reports failure and stays open.
            Obs = ex.Message
            Novo = Nothing
        Finally
            ' Clearing the flag in Finally keeps an exception from leaving document creation
            ' blocked for every user.
            ApplicationHelper.EstaAGerarDocumentoAgenda = False
        End Try

        If Novo Is Nothing Then
            Dim Avisos As New JAvisos
            Avisos.PopulateForm(New List(Of String) From {If(String.IsNullOrEmpty(Obs), "Não foi possivel criar o documento pendente", Obs)})
            Avisos.ShowDialog()
            Exit Sub
        End If

        ' On success the user sees the external type, series and number, then the form closes and
        ' GravouPendentes lets the caller refresh.
        MyMsg.W("Documento criado com sucesso: " & Novo.TipoDocExterno & " " & Novo.Serie & "/" & Novo.Numero)
        Me.Close()
        RaiseEvent GravouPendentes()
    End Sub

#End Region

End Class
