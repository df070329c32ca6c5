' Fills a grid with the students of a payment plan and lets the user download that grid as an
' Excel file. PopulateForm fetches current data for each distinct student id and overlays school
' year and class from the supplied dictionary. It colours the rows of students whose plan entries
' are flagged as having only invoices on the agenda, then appends placeholder rows for ids the
' service did not return. The export handler reads the grid back and treats row colour as the only
' marker for its legend column, so both methods must use the same colour field.
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.Web.Services
Imports Gizmox.WebGUI.Forms

Public Class JAlunosPlano

    ''' <summary>
    ''' Used both to colour rows and, when exporting, to recognise them, so changing it keeps the
    ''' marking and the legend in step.
    ''' </summary>
    Dim _corLegenda As Drawing.Color = Drawing.Color.Brown

    Public Sub PopulateForm(ListaIdsAlunosPlano As List(Of AlunoPlanoPagamento), dcIdAlunoDadosAnoLetivo As Dictionary(Of Integer, DadosAluno))

        btExportarExcel.Image = MyResources.GetIcon(MyResourcesIcons.Excel)

        Dim serviceAlunos As New AlunosService

        Dim alunosDadosAnoAtual As List(Of DadosAluno)
        ' Distinct because one student can have several plan entries: entries for ids 5, 5 and 7
        ' request only 5 and 7.
        Dim listIdsAlunos As List(Of Integer) = ((From a In ListaIdsAlunosPlano
                                                  Select a.IdAluno).Distinct().ToList())
        alunosDadosAnoAtual = serviceAlunos.GetAlunos(listIdsAlunos, SessionHelper.NIFEscola)


        DGAlunos.Rows.Clear()

        ' Works as a set of student ids with at least one flagged entry; the ContainsKey check
        ' avoids a duplicate-key exception when a student has several such entries.
        Dim dcIdAlunoComDocumento As New Dictionary(Of Integer, Boolean)
        For Each a In ListaIdsAlunosPlano.FindAll(Function(x) x.PlanoNaAgendaSoComFatura)
            If Not dcIdAlunoComDocumento.ContainsKey(a.IdAluno) Then
                dcIdAlunoComDocumento.Add(a.IdAluno, True)
            End If
        Next

        AlteraNomesControlos()

        For Each alunoAnoAtual In alunosDadosAnoAtual

            ' Students absent from the dictionary keep the year and class the service returned.
            If dcIdAlunoDadosAnoLetivo.ContainsKey(alunoAnoAtual.IdAluno) Then

                Dim alunoDadoAnoLetivo = dcIdAlunoDadosAnoLetivo(alunoAnoAtual.IdAluno)

                alunoAnoAtual.AnoEscolar = alunoDadoAnoLetivo.AnoEscolar
                alunoAnoAtual.AnoEscolarDescricao = alunoDadoAnoLetivo.AnoEscolarDescricao
                alunoAnoAtual.Turma = alunoDadoAnoLetivo.Turma

            End If

            DGAlunos.Rows.Add(alunoAnoAtual.NumProcesso,
                              alunoAnoAtual.Nome,
                              alunoAnoAtual.Nif,
                              alunoAnoAtual.AnoEscolarDescricao)

            ' Styling relies on LastRow being the row just added, so it must follow Add directly.
            Dim lastRow As DataGridViewRow = DGAlunos.LastRow

            If dcIdAlunoComDocumento.ContainsKey(alunoAnoAtual.IdAluno) Then
                lastRow.DefaultCellStyle.ForeColor = _corLegenda
            End If

        Next

        ' If the service returns 2 of 3 requested ids, the missing id gets a placeholder row with
        ' an empty third cell and no fourth value.
        If alunosDadosAnoAtual.Count < listIdsAlunos.Count Then

            Dim listaIdsAlunos = ((From l In alunosDadosAnoAtual
                                   Select l.IdAluno).Distinct().ToList())

            ' Despite its name, this holds the plan ids that have no matching student.
            Dim listValidosDoPlano = listIdsAlunos.FindAll(Function(x) Not listaIdsAlunos.Contains(x))

            For Each idAlunoPlano In listValidosDoPlano
                DGAlunos.Rows.Add("ID: " & idAlunoPlano,
                                  "Aluno Id: " & idAlunoPlano & " não existe",
                                  "")
            Next
        End If

    End Sub

    Private Sub AlteraNomesControlos()
        Dim nome As String = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)
        Me.dgtNIF.HeaderText = nome
    End Sub

    Private Sub btExportarExcel_Click(sender As Object, e As System.EventArgs) Handles btExportarExcel.Click

        Dim dt As New DataTable

        dt.Columns.Add("N. Processo", GetType(String))
        dt.Columns.Add("Nome", GetType(String))
        dt.Columns.Add("NIF", GetType(String))
        dt.Columns.Add("Turma", GetType(String))
        dt.Columns.Add(" ", GetType(String)) 'Legenda

        dt.AcceptChanges()

        For Each r As DataGridViewRow In DGAlunos.Rows

            Dim descSegundoDocumento = ""

            ' Placeholder rows are never coloured, so their legend stays empty.
            If r.DefaultCellStyle.ForeColor = _corLegenda Then
                descSegundoDocumento = "Apenas tem documentos associados"
            End If

            ' Cells are read by column index, so the export does not depend on the grid's column
            ' order.
            dt.Rows.Add(r.Cells(dgtNumProc.Index).Value, _
                        r.Cells(dgtNome.Index).Value, _
                        r.Cells(dgtNIF.Index).Value, _
                        r.Cells(dgtTurma.Index).Value, _
                        descSegundoDocumento)

        Next

        dt.AcceptChanges()

        Dim ms As New IO.MemoryStream

        MilaLia.Core.Extensions.Data.DataTables.ToExcelStream(dt, ms)

        Dim data = ms.ToArray

        SendFile(data, "AlunosPlano.xls", MilaLia.Core.Shared.DownloadContentType.Excel)

    End Sub

End Class
