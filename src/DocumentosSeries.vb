' A user control for editing the document-type settings held in the service access record with id
' 1. The grid shows type, default series and description, and saving copies those cells back into
' the record. PopulateForm must run before any handler, because it loads the record and the plans
' API that the other methods use. After saving, the user chooses whether to overwrite the series
' on existing plans, and either answer raises GravouDados.
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.API.V1
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Faturacao.ExternalServices
Imports MilaLia.Core
Imports Gizmox.WebGUI.Forms

Public Class DocumentosSeries
    Inherits MilaLia.Core.Web.UserControlBase
    ''' <summary>
    ''' Tracks edits made in DGTipoDocs and uses btGravar as the control that signals unsaved
    ''' changes.
    ''' </summary>
    Dim dirtyWarning As New WarningOnDirty()
    Dim APIAcesso As Faturacao.API.V1.AcessoAoServico
    Dim Ac As AcessoServico
    Dim UtInovar As Boolean
    Dim EmailDaEscola As String = ""
    ''' <summary>
    ''' EscolheuSerie exits without changes while this is Nothing.
    ''' </summary>
    Dim TipoDocSerieEscolhido As ConfigTipoDoc
    Private APIPlanos As PlanosDePagamento

    Public Sub New()

        ' Esta chamada do método é necessária para o Web Form Designer.
        InitializeComponent()

        dirtyWarning.SetWarningControl(Me.btGravar)
        dirtyWarning.SetControlsToHandlerWhenDirty(Me.DGTipoDocs)
        ' Adicione todas as inicializações necessárias após a chamada a InitializeComponent().

        AddHandler DGTipoDocs.CellContentClick, AddressOf DGTipoDocs_CellContentClick
    End Sub

    Public Sub PopulateForm(UtInovar As Boolean)
        Me.UtInovar = UtInovar

        APIAcesso = New API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent())
        ' The record is always loaded with id 1, and later saves write this same instance back.
        Ac = APIAcesso.Get(1)

        dirtyWarning.SetOriginalWarningControlTemplate()
        ' Warnings stay off while FillTipos runs, so loading the grid is not treated as a user
        ' edit.
        dirtyWarning.SetWarningsToEnableTo(False)

        APIPlanos = New API.V1.PlanosDePagamento(ApplicationHelper.GetCnnStrIdent())

        FillTipos()

        dirtyWarning.SetWarningsToEnableTo(True)

        ' Every UtInovar-only control is shown or hidden here, so a new restricted control must be
        ' added to this list.
        Me.btVerificarAUL.Visible = UtInovar
        Me.chkOcultarTipoFAC_RGC.Visible = UtInovar
        Me.chkOcultarTipoFAC_RGC.Checked = Ac.OcultarTipoFAC_RGC

        Me.btNovoTipoDoc.Visible = UtInovar
        Me.dgImgEditarTipo.Visible = UtInovar
        Me.dgImgRemover.Visible = UtInovar
        Me.dgImgConfig.Visible = UtInovar
    End Sub

    ''' <summary>
    ''' The record is saved before the grid row is removed, so the grid changes only after the save
    ''' call returns.
    ''' </summary>
    Private Sub EliminarTipoDoc(info As ConfigTipoDoc, row As DataGridViewRow)
        Ac.TipoDocs.Remove(info)
        APIAcesso.Save(Ac)
        Me.DGTipoDocs.Rows.Remove(row)
    End Sub

    Private Sub DGTipoDocs_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles DGTipoDocs.CellBeginEdit
    End Sub

    Private Sub btGravar_Click(sender As Object, e As EventArgs) Handles btGravar.Click
        GravarTiposDoc()
    End Sub

    ''' <summary>
    ''' Finds each row whose tag equals the chosen type and writes the series into it, setting
    ''' IsInEditMode so the change shows as unsaved.
    ''' </summary>
    Private Sub EscolheuSerie(Info As SeriesDocs)
        If TipoDocSerieEscolhido Is Nothing Then Exit Sub
        For Each row As DataGridViewRow In DGTipoDocs.Rows
            Dim Info2 As ConfigTipoDoc = TryCast(row.Tag, ConfigTipoDoc)
            If Info2.Equals(TipoDocSerieEscolhido) Then
                row.Cells(dgtSerie.Index).Value = Info.Serie
                Me.dirtyWarning.IsInEditMode = True
            End If
        Next
        DGTipoDocs.Update()
    End Sub

    Private Sub GravarTiposDoc()
        For Each row As DataGridViewRow In DGTipoDocs.Rows
            Dim Info As ConfigTipoDoc = TryCast(row.Tag, ConfigTipoDoc)
            ' Rows without a ConfigTipoDoc tag are skipped, so only configured rows are written
            ' back.
            If Info Is Nothing Then Continue For
            Info.Tipo = CStr(row.Cells(Me.dgtTipo.Index).Value)
            Info.SeriePorDefeito = CStr(row.Cells(Me.dgtSerie.Index).Value)
            Info.Descr = CStr(row.Cells(Me.dgtDescricao.Index).Value)
        Next
        Ac.OcultarTipoFAC_RGC = Me.chkOcultarTipoFAC_RGC.Checked
        APIAcesso.Save(Ac)
        ' This runs after the record is saved and changes only plans that have no series yet.
        APIPlanos.AplicarSeriesPlanosSemSeries()

        ' The user's answer decides whether the existing plan series are recalculated, and both
        ' callbacks show the same closing message.
        MyMsg.YN("Aplicar estas séries nos planos existentes? Ao confirmar as definições existentes de séries do plano serão sobrepostas.",
                 AddressOf RecalcularSeriePlanos, AddressOf NaoRecalcularSeriesPlanos)

    End Sub

    Private Sub RecalcularSeriePlanos()
        APIPlanos.RecalcularSeriesPlanos()
        MyMsg.W("Concluido")
        RaiseEvent GravouDados()
    End Sub

    Private Sub NaoRecalcularSeriesPlanos()
        MyMsg.W("Concluido")
        RaiseEvent GravouDados()
    End Sub
    Public Event GravouDados()

    Private Sub DGTipoDocs_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DGTipoDocs.CellEndEdit
        ' A negative row index means a header cell, which has no row to read.
        If e.RowIndex < 0 Then Exit Sub
        If e.ColumnIndex = dgtTipo.Index Then
            Dim row As DataGridViewRow = DGTipoDocs.Rows(e.RowIndex)
            Dim Info As ConfigTipoDoc = TryCast(row.Tag, ConfigTipoDoc)
            If Info Is Nothing Then Exit Sub
            Dim t As String = CStr(row.Cells(Me.dgtTipo.Index).Value)
            ' Only the Tipo column is copied into the tag immediately, while series and
            ' description wait for GravarTiposDoc.
            If Info.Tipo <> t Then
                Info.Tipo = t
            End If
        End If
    End Sub

    Private Sub btVerificarAUL_Click(sender As Object, e As EventArgs) Handles btVerificarAUL.Click
        Dim WSDocs As New WsFaturacaoDocumentosV2(Ac)
        ' The check uses the first Recibo type code in the record. A failed call shows its
        ' message, and a result is shown only when Dados is not Nothing.
        Dim Tipo As String = Ac.GetPrimeiroTipoDoc(Faturacao.ExternalServices.TipoDoc.Recibo)
        Dim r = WSDocs.DataTipoDocumentoAUL(Tipo)
        If r.Success = False Then
            MyMsg.W(r.Message)
            Exit Sub
        End If
        If r.Dados IsNot Nothing Then
            MyMsg.W("Tipo de documento de auto-liquidação para a Fatura/Recibo: " & r.Dados)
        End If
    End Sub

    Private Sub btNovoTipoDoc_Click(sender As Object, e As EventArgs) Handles btNovoTipoDoc.Click
        Dim f As New JEditarTipoDocumentos()
        ' A blank ConfigTipoDoc is opened in the editor, and when the editor saves, the grid is
        ' refilled.
        f.PopulateForm(Ac, New ConfigTipoDoc("", "", "", "", ModuloFaturacao.Nenhum, TipoDoc.Nenhum, "D", True))
        AddHandler f.GravouDados, AddressOf gravouTipoDocumento
        f.ShowDialog()
    End Sub

    Private Sub gravouTipoDocumento(dados As ConfigTipoDoc)
        FillTipos()
    End Sub
End Class
