' Missing members of the DocumentosService class (used by CtrlCorrigeRecibos): the receipts the
' invoicing program has that the school's invoicing did not record, and recording them.
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain

''' <summary>
''' Receipt of the invoicing program not recorded in the school's invoicing.
''' </summary>
Public Class DocumentosARetificar
    Public Property Historico As DocumentosHistorico

    Public Sub New(historico As DocumentosHistorico)
        Me.Historico = historico
    End Sub

    Public ReadOnly Property Data As Date
        Get
            Return Historico.DataDoc
        End Get
    End Property

    Public ReadOnly Property NIF As String
        Get
            Return Historico.NIF
        End Get
    End Property

    Public ReadOnly Property Nome As String
        Get
            Return Historico.NomeEnt
        End Get
    End Property

    Public Function DescDocumento() As String
        Return Historico.GetNomeDoc()
    End Function
End Class

Partial Public Class DocumentosService

    ''' <summary>
    ''' Non-annulled receipts of the invoicing program (receipt module types) that are missing from
    ''' the receipts recorded by the school's invoicing.
    ''' </summary>
    Public Function GetListaRecibosSoPrimavera(nifEscola As String) As List(Of DocumentosARetificar)
        Dim lista As New List(Of DocumentosARetificar)
        Dim acesso = ApplicationHelper.DadosAcesso()
        If acesso Is Nothing OrElse acesso.TipoDocs Is Nothing Then Return lista
        Dim codRecibos = acesso.TipoDocs.FindAll(Function(x) x.Modulo = ModuloFaturacao.Recibo).Select(Function(x) x.CodTipoDoc).Distinct().ToList()
        If codRecibos.Count = 0 Then Return lista

        Dim ws As New Global.Faturacao.ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(acesso)
        Dim msg As String = ""
        Dim historico = ws.GetDocumentosHistorico(msg, New DadosFiltro(New List(Of String), True, codRecibos, New List(Of String)))
        If historico Is Nothing Then
            If Not String.IsNullOrEmpty(msg) Then Throw New Exception(msg)
            Return lista
        End If

        Dim liquidacoes As New Global.Faturacao.DBASE.Services.Documentos.DocumentosLiquidacaoService()
        For Each h In historico.Where(Function(x) x IsNot Nothing AndAlso Not x.Anulado AndAlso codRecibos.Contains(x.TipoDoc)).OrderBy(Function(x) x.DataDoc)
            If liquidacoes.ExisteDoc(h.Iddoc) Then Continue For
            lista.Add(New DocumentosARetificar(h))
        Next
        Return lista
    End Function

    ''' <summary>
    ''' Records the given receipts (with their lines) in the school's invoicing, on the agenda the
    ''' receipt refers to.
    ''' </summary>
    Public Sub GravaReciboDoPrimavera(recibos As List(Of DocumentosARetificar))
        If recibos Is Nothing OrElse recibos.Count = 0 Then Exit Sub
        Dim acesso = ApplicationHelper.DadosAcesso()
        Dim utilizador = Utils.DaNomeUtilizador()
        Dim liquidacoes As New Global.Faturacao.DBASE.Services.Documentos.DocumentosLiquidacaoService()
        Dim erros As New List(Of String)
        For Each r In recibos
            If r Is Nothing OrElse r.Historico Is Nothing Then Continue For
            Try
                If liquidacoes.ExisteDoc(r.Historico.Iddoc) Then Continue For
                Dim doc As New Documento(r.Historico)
                liquidacoes.GravaReciboLinhas(doc, doc.RefIdAgenda, False, acesso, utilizador)
            Catch ex As Exception
                erros.Add(r.DescDocumento() & ": " & ex.Message)
            End Try
        Next
        If erros.Count > 0 Then Throw New Exception(String.Join(vbCrLf, erros))
    End Sub

End Class
