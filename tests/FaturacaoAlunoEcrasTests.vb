' Tests of the dialogs opened by the screens of the Faturação tab (LAgenda) of a student's menu: the menu is opened through
' the start's entry and the screens are driven as a user would; the test checks what ends up in the PostgreSQL database.
Imports Xunit
Imports WF = System.Windows.Forms

Partial Public Class FaturacaoAlunoTests

    ' "Documentos" > JGestaoDocumentos: the internal notes icon of an agenda document opens
    ' JObservacoesInternas, and the note is saved in the invoicing program.
    <Fact>
    Public Sub C11_GravaObservacaoInternaDeUmDocumento()
        ' Student 3, as in C5: student 1's lines stay uninvoiced.
        Const Aluno3 As Integer = 3
        SeriesComunicadas()
        ' The random suffix makes the description unique, so LinhasComDescricao(...).Single()
        ' finds only the line this run creates.
        Dim descr = "Transporte " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim obs = "Pago ao balcão " & descr
        Using resp As New Respondedor()
            ' A handler is keyed by the dialog's name and registered before the click that opens
            ' the dialog; a later assignment to the same key replaces it.
            resp.Acoes("JDadosFaturar") = Sub(f)
                                              ' The dialog is filled in the order a user would:
                                              ' first the document type, then the first series,
                                              ' then the first payment method when there is one.
                                              CType(Ctl(f, "CmbTipoDoc"), WF.ComboBox).SelectedValue = "FR"
                                              Dim cmb = CType(Ctl(f, "cmbSerie"), WF.ComboBox)
                                              cmb.Focus()
                                              cmb.SelectedIndex = 0
                                              Dim modo = CType(Ctl(f, "cmbModoPag"), WF.ComboBox)
                                              ' The payment-method list can be empty, so an index
                                              ' is chosen only when it has items.
                                              If modo.Items.Count > 0 Then modo.SelectedIndex = 0
                                              Clica(Ctl(f, "BtFaturar"))
                                          End Sub
            ' The student's menu is opened through the start's entry, and the separator at index 1
            ' is the Faturação tab, which hosts the LAgenda1 control.
            Dim lg = Ctl(AbreSeparador(AbreMenu(idAluno:=Aluno3), 1), "LAgenda1")
            CriaLinha(resp, lg, descr)
            Clica(Ctl(lg, "BtSelecionar"))
            Clica(Ctl(lg, "BtFaturar"))
            Espera()
            ' Single fails unless exactly one line has this description. An empty IDdoc means the
            ' line was not invoiced, and the failure message then shows everything the responder
            ' recorded.
            Dim idDoc = LinhasComDescricao(descr, Aluno3).Single().IDdoc
            Assert.True(idDoc <> "", String.Join(" / ", resp.Registo))
            ' The reloaded list shows only its own groups: the invoiced line's open group is gone.
            Dim lv = CType(Ctl(CType(lg, WF.Control), "LVAgenda"), WF.ListView)
            ' Each GrupoLinhaAgenda panel left under the list's parent must be the panel of one of
            ' the list's items. A panel left over from a group that was dropped on reload fails
            ' the check.
            Assert.All(lv.Parent.Controls.OfType(Of Faturacao.Web.GrupoLinhaAgenda)(), Sub(g) Assert.Contains(lv.Items.OfType(Of Gizmox.WebGUI.Forms.ListViewPanelItem)(), Function(i) i.Panel Is g))
            ' A pending invoice too: its row must not take the paid FR's green.
            CriaLinha(resp, lg, descr & " FA")
            ' The default type FA is used here, so this second document stays pending.
            FaturaLinhasLAgenda(resp, lg)
            Dim idFa = LinhasComDescricao(descr & " FA", Aluno3).Single().IDdoc
            ' corFa is set inside the JGestaoDocumentos handler and checked only after the dialog
            ' has closed.
            Dim corFa As Drawing.Color
            resp.Acoes("JObservacoesInternas") = Sub(f)
                                                     Ctl(f, "txtObservacao").Text = obs
                                                     Clica(Ctl(f, "BtGravar"))
                                                 End Sub
            resp.Acoes("JGestaoDocumentos") = Sub(f)
                                                  Dim g = CType(Ctl(f, "DGDocumentos"), WF.DataGridView)
                                                  ' The row's Tag is read late-bound. Its
                                                  ' ExternalIDdoc matches the id of the invoicing
                                                  ' program's document.
                                                  Dim linha = g.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) r.Tag.ExternalIDdoc = idDoc)
                                                  ' InheritedStyle gives the colour the cell actually
                                                  ' uses, whether it comes from the cell, the row or
                                                  ' the grid.
                                                  corFa = g.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) r.Tag.ExternalIDdoc = idFa).Cells(0).InheritedStyle.BackColor
                                                  Dim ci = g.Columns("colObsInt").Index
                                                  ' OnCellClick is raised on the internal-notes column
                                                  ' of the chosen row, as a click would. This opens
                                                  ' JObservacoesInternas, whose handler types the note
                                                  ' and saves it.
                                                  Dispara(g, "OnCellClick", New WF.DataGridViewCellEventArgs(ci, linha.Index))
                                                  Espera()
                                              End Sub
            Clica(Ctl(lg, "BtDocumentos"))
            Espera()
            ' When ws_observacoes has no row for the document, FirstOrDefault gives Nothing, CStr
            ' turns it into an empty string, and the comparison fails.
            Assert.True(obs = CStr(MilaLia.Core.SQL.Q(Cnn, "SELECT observacao FROM ws_observacoes WHERE id_doc = @id",
                                                      MilaLia.Core.SQL.Parameter("id", idDoc)).Rows.Cast(Of System.Data.DataRow)().Select(Function(r) r(0)).FirstOrDefault()),
                        String.Join(" / ", resp.Registo))
            Assert.NotEqual(Drawing.Color.FromArgb(51, 204, 51), corFa)
        End Using
    End Sub

    ' "Nota de crédito" > JNotasCredito: "+" > "Comentário" opens JEditarLinhaDocumentoComentario, and the comment
    ' goes into the credit note as a comment line.
    <Fact>
    Public Sub C8_AcrescentaComentarioANotaDeCredito()
        ' MudaNifAluno returns the previous NIF. The Finally block restores it even when the test
        ' fails.
        Dim antes = MudaNifAluno(NifValido)
        Try
            SeriesComunicadas()
            Dim plano = PlanoDeTeste()
            Dim acesso = New Faturacao.API.V1.AcessoAoServico(Cnn).Get(1)
            ' The plan is applied to the student for the whole school year, so the agenda has
            ' lines for JEscolherLinhas to offer.
            Call New Faturacao.DBASE.Services.Agendas.AgendaService().AplicarPlano(plano.Id, IdAluno, Faturacao.Web.SessionHelper.AnoLetivoInteiro, Date.Now, NifValido, False, True, Cnn, "testes", acesso)
            Dim comentario = "Desconto de irmãos " & Guid.NewGuid().ToString("N").Substring(0, 6)
            Using resp As New Respondedor()
                resp.Acoes("JEscolherLinhas") = Sub(f)
                                                    ' Every offered line is ticked before the copy.
                                                    For Each r As WF.DataGridViewRow In CType(Ctl(f, "DGLinhas"), WF.DataGridView).Rows
                                                        r.Cells("dgChkProcessar").Value = True
                                                    Next
                                                    Clica(Ctl(f, "BtCopiar"))
                                                End Sub
                resp.Acoes("JEditarLinhaDocumentoComentario") = Sub(f)
                                                                    Ctl(f, "txtComentario").Text = comentario
                                                                    Clica(Ctl(f, "BtGravar"))
                                                                End Sub
                resp.Acoes("JNotasCredito") = Sub(f)
                                                  CType(Ctl(f, "CmbClientes"), WF.ComboBox).SelectedValue = NifValido
                                                  Clica(Ctl(f, "BtCopiaLinhas"))
                                                  Clica(Ctl(f, "btAdicionar"))
                                                  ' The Comentário menu item is a private field of the
                                                  ' form. It is reached by reflection and clicked, and
                                                  ' Espera lets the comment dialog finish before the
                                                  ' document is created.
                                                  CType(f.GetType().GetField("ToolStripMenuItemComent", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f), WF.ToolStripMenuItem).PerformClick()
                                                  Espera()
                                                  Clica(Ctl(f, "BtCriarDoc"))
                                              End Sub
                Dim lg = Ctl(AbreSeparador(AbreMenu(), 1), "LAgenda1")
                Clica(Ctl(lg, "BtNotaCredito"))
                Espera()
                ' Exactly one credit-note line must carry the comment and be flagged as a comment
                ' line. The random suffix keeps lines from other runs out of the count.
                Assert.True(1 = CInt(MilaLia.Core.SQL.Q(Cnn, "SELECT count(*) FROM ws_linhas_documento l JOIN ws_documentos d ON d.id_doc = l.id_doc " &
                                                          "WHERE d.tipo_doc = 'NC' AND l.descricao = @c AND l.linha_comentario",
                                                          MilaLia.Core.SQL.Parameter("c", comentario)).Rows(0)(0)), String.Join(" / ", resp.Registo))
            End Using
        Finally
            MudaNifAluno(antes)
        End Try
    End Sub

    ' C10: the invoice-receipt issued from the agenda ("F", type FR) is settled at once and shows in the receipts list ("R" > JLiquidacoes).
    <Fact>
    Public Sub C10_ListaAFaturaReciboNosRecibosDaAgenda()
        Dim descr = "Visita de estudo " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim ids As New List(Of String)
        Using resp As New Respondedor()
            ' The id of each receipt row's Tag is collected as a string while the list is open.
            resp.Acoes("JLiquidacoes") = Sub(f) ids.AddRange(CType(Ctl(f, "DGLiquidacoes"), WF.DataGridView).Rows.Cast(Of WF.DataGridViewRow)().Select(Function(r) CStr(r.Tag.Id)))
            Dim lg = Ctl(AbreSeparador(AbreMenu(idAluno:=3), 1), "LAgenda1")
            CriaLinha(resp, lg, descr)
            FaturaLinhasLAgenda(resp, lg, "FR")
            Clica(Ctl(lg, "BtRecibos"))
            Espera()
            ' The FR issued from the agenda must be among the listed receipts, because it is
            ' settled when it is issued.
            Assert.Contains(LinhasComDescricao(descr, 3).Single().IDdoc, ids)
        End Using
    End Sub

End Class
