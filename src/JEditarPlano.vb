''' <summary>
''' Edits one payment plan in a popup. PopulateForm must be called first: it copies the plan's name,
''' school year and per-document series into the controls while dirty warnings are switched off. The
''' series grid is rebuilt from the plan's LstTiposSeries whenever a series changes. Clicking the
''' pencil cell opens a JSeries dialog, and its EscolheuSerie handler writes the chosen series into
''' the row's SeriesDocs object, held in TipoDocSerieEscolhido. Gravar validates the input, copies
''' the control values into the shared Plano, saves it, closes the form and then raises GravouDados.
''' </summary>
Public Class JEditarPlano
    Private CnnIdent As String = ""
    Private ListaAnos As New List(Of Integer)
    Private Plano As New PlanoPagamento
    Private dirtyWarning As New WarningOnDirty

    ''' <summary>
    ''' Holds the SeriesDocs of the row last clicked; it is the same object as the row Tag and the
    ''' plan's list entry, so edits made through it change the plan directly.
    ''' </summary>
    Private TipoDocSerieEscolhido As Faturacao.ExternalServices.Domain.SeriesDocs

    Public Event GravouDados()

    Public Sub PopulateForm(ByVal Plano As PlanoPagamento, ByVal ListaAnos As List(Of Integer), ByVal AnoLetivo As Integer)

        ' Warnings stay off while the controls are filled so these programmatic assignments are
        ' not taken as user edits; they are switched back on once filling is done.
        dirtyWarning.SetWarningsToEnableTo(False)
        dirtyWarning.SetOriginalWarningControlTemplate()

        CnnIdent = System.Configuration.ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString
        Me.Plano = Plano
        Me.ListaAnos = ListaAnos

        TxtDescricao.Text = Plano.Nome
        PreencheGridSerie()

        PreencheComboAnoLetivo()

        CmbAnoLetivo.SelectedValue = Plano.AnoLetivo
        ' A new plan (Id 0) has no saved year, so the caller's AnoLetivo replaces it; the combo is
        ' disabled, so the year cannot be changed on this form.
        If Plano.Id = 0 Then
            CmbAnoLetivo.SelectedValue = AnoLetivo
        End If

        dirtyWarning.SetWarningsToEnableTo(True)

        GroupBoxFat.Visible = True

        ' The checkbox is the inverse of UsarOutrasSeries; when its value changes, CheckedChanged
        ' shows or hides the series panel.
        chkUsarSeriePorDefeito.Checked = Not Plano.UsarOutrasSeries

    End Sub

    Private Sub PreencheComboAnoLetivo()
        Utils.PreencheComboAnoLetivo(CmbAnoLetivo, ListaAnos, SessionHelper.NIFEscola)
        CmbAnoLetivo.Enabled = False
    End Sub

    Private Sub PreencheGridSerie()

        DGSeries.Rows.Clear()
        dgImgEscolherSerie.Image = MyResources.GetIcon(MyResourcesIcons.lapis)
        ' An empty list gets default series in memory, so a plan that had none is saved with them
        ' on Gravar.
        If Plano.LstTiposSeries.Count = 0 Then
            Plano.SetTiposSeriesDefault(ApplicationHelper.GetCnnStrIdent, Nothing)
        End If
        Dim api = New API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent())
        Dim oAcesso = api.Get(1)

        Dim listadoc As HashSet(Of String) = oAcesso.GetTiposDocsFaturasRecibo()

        For Each TipoDoc In Plano.LstTiposSeries
            ' For Mozambique schools, document types in this set get no grid row, though they stay
            ' in the plan's list.
            If ApplicationHelper.IsNIFMocambique(SessionHelper.NIFEscola) Then
                If listadoc.Contains(TipoDoc.TipoDoc) Then
                    Continue For
                End If
            End If
            Dim IndexRow = DGSeries.Rows.Add(TipoDoc.TipoDoc, TipoDoc.Descricao, TipoDoc.Serie)
            ' The Tag keeps a reference to the plan's own entry, which the click handler reads
            ' back.
            DGSeries.Rows(IndexRow).Tag = TipoDoc
        Next
    End Sub

    Private Sub Gravar()

        Dim PlanoPagamentoCn = New API.V1.PlanosDePagamento(CnnIdent)
        Dim AnoLetivo = CInt(CmbAnoLetivo.SelectedValue)
        ' Checks run in order: trial plan limit, non-blank name, then a name unique within the
        ' chosen year for plans other than this Id; any failure warns and leaves the form open
        ' unsaved.
        If Not Utils.TemPermissaoParaAdicionarPlanos() Then
            MyMsg.W("Devido a estar a usar uma versão de teste já atingiu o número máximo de planos.")
            Exit Sub
        End If

        If String.IsNullOrWhiteSpace(TxtDescricao.Text) Then
            MyMsg.W("Indique a descrição do plano")
            Exit Sub
        End If

        If PlanoPagamentoCn.ExisteNomePlano(Plano.Id, TxtDescricao.Text, AnoLetivo) Then
            MyMsg.W("Já existe um plano com este nome no ano letivo selecionado")
            Exit Sub
        End If

        'se "Usar Série por Defeito" estiver checked então é porque não usa outras séries
        Plano.UsarOutrasSeries = Not chkUsarSeriePorDefeito.Checked
        Plano.Nome = TxtDescricao.Text
        Plano.AnoLetivo = AnoLetivo

        If Plano.Id = 0 Then
            ' CriadoEm is set only on creation, so an edited plan keeps its original creation
            ' time.
            Plano.CriadoEm = DateTime.Now
        End If
        PlanoPagamentoCn.Save(Plano)

        Me.Close()
        Me.Dispose()

        ' The event fires after Close and Dispose, so handlers must not use this form's controls.
        RaiseEvent GravouDados()

    End Sub

    Private Sub BtGravar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtGravar.Click
        Gravar()
    End Sub

    Private Sub JEditarPlano_FormClosing(ByVal sender As Object, ByVal e As Gizmox.WebGUI.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub JEditarPlano_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        'sempre que está aberto este POPUP é porque estamos em modo de edição
        dirtyWarning.SetWarningControl(BtGravar)
        dirtyWarning.SetControlsToHandlerWhenDirty(CmbAnoLetivo, TxtDescricao)
    End Sub

    Private Sub chkUsarSeriePorDefeito_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUsarSeriePorDefeito.CheckedChanged
        PnlSeries.Visible = Not chkUsarSeriePorDefeito.Checked

    End Sub

    Private Sub DGSeries_CellContentClick(ByVal sender As Object, ByVal e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DGSeries.CellContentClick
        ' Clicks on the header row (index -1) are ignored.
        If e.RowIndex < 0 Then
            Exit Sub
        End If
        If e.ColumnIndex = dgImgEscolherSerie.Index Then
            Dim row = DGSeries.Rows(e.RowIndex)
            TipoDocSerieEscolhido = TryCast(row.Tag, Faturacao.ExternalServices.Domain.SeriesDocs)
            If TipoDocSerieEscolhido Is Nothing Then
                Exit Sub
            End If
            Dim api = New API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent())
            Dim oAcesso = api.Get(1)

            Dim ConfigTipoDoc = oAcesso.TipoDocs.Find(Function(x) x.CodTipoDoc = TipoDocSerieEscolhido.TipoDoc)
            ' A type with no configuration in the service access data opens no dialog.
            If ConfigTipoDoc Is Nothing Then
                Exit Sub
            End If

            Dim Dlg As New JSeries()
            Dlg.PopulateForm(TipoDocSerieEscolhido.TipoDoc, TipoDocSerieEscolhido.TipoDoc, False, ConfigTipoDoc)
            AddHandler Dlg.EscolheuSerie, AddressOf EscolheuSerie
            Dlg.ShowDialog()
        End If
    End Sub

    Private Sub EscolheuSerie(ByVal Info As Faturacao.ExternalServices.Domain.SeriesDocs)
        ' The callback is ignored if no row was chosen; otherwise the dialog's fields overwrite
        ' the selected entry, and the grid is rebuilt so the new series shows.
        If TipoDocSerieEscolhido Is Nothing Then
            Exit Sub
        End If
        TipoDocSerieEscolhido.DataFinal = Info.DataFinal
        TipoDocSerieEscolhido.DataInicial = Info.DataInicial
        TipoDocSerieEscolhido.Descricao = Info.Descricao
        TipoDocSerieEscolhido.DescricaoFiscal = Info.DescricaoFiscal
        TipoDocSerieEscolhido.DescricaoSerie = Info.DescricaoSerie
        TipoDocSerieEscolhido.Serie = Info.Serie
        PreencheGridSerie()
    End Sub
End Class
