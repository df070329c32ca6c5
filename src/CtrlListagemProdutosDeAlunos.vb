' Builds a per-student list of agenda products for a chosen school year, shows it in a grid and
' exports it either as an Excel download or into a SQL table. PopulateForm must run first: it
' creates the agenda and financial-guardian services and fills the year combo. Choosing a year
' then runs DaListagem, which stores its result in the shared dados table, and PreencheDG binds
' that table to the grid. Both export buttons read dados and stop with a message when it is
' Nothing or has no rows.
Imports System.IO
Imports Gizmox.WebGUI.Forms
Imports MilaLia.Core
Imports MilaLia.Core.Extensions
Imports MilaLia.Core.Extensions.Data
Imports MilaLia.Core.Shared
Imports Faturacao.API.V1
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.Web.Services
Imports Faturacao.DBASE.Services.Agendas
Imports Faturacao.DBASE.Models.Agenda
Imports System.Collections.Generic

Public Class CtrlListagemProdutosDeAlunos
    Private ApiAgenda As AgendaService
    Private ApiResp As ResponsaveisFinanceiros
    ''' <summary>
    ''' Maps student id to student data; it is replaced on every listing, so it only holds the
    ''' students of the last year loaded.
    ''' </summary>
    Private DcAlunos As New Dictionary(Of Integer, DadosAluno)
    Dim anoLectivo As Integer
    Private dados As DataTable
    ''' <summary>
    ''' Set while the year combo is being filled, so that the selection handler ignores the changes
    ''' the fill itself causes.
    ''' </summary>
    Private _filling As Boolean
    Private _listaAnosLetivos As List(Of Integer)

    Public Sub PopulateForm(AnoLetivo As Integer, ListaAnosLetivos As List(Of Integer))
        ApiAgenda = New AgendaService
        ApiResp = New ResponsaveisFinanceiros(ApplicationHelper.GetCnnStrIdent)
        ' The flag is cleared before SelectedValue is set, so only that final assignment can
        ' trigger a load of the listing.
        _filling = True
        _listaAnosLetivos = ListaAnosLetivos
        PreencheComboAnoLetivo()
        _filling = False
        CmbAnoLetivo.SelectedValue = AnoLetivo
    End Sub

    Private Sub PreencheComboAnoLetivo()
        Utils.PreencheComboAnoLetivo(CmbAnoLetivo, _listaAnosLetivos, SessionHelper.NIFEscola)
    End Sub

    Private Sub CmbAnoLetivo_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbAnoLetivo.SelectedValueChanged
        ' Skips changes made during the fill and changes that leave no item selected.
        If _filling OrElse CmbAnoLetivo.SelectedItem Is Nothing Then Exit Sub

        anoLectivo = CmbAnoLetivo.SelectedValue
        dados = DaListagem()
        PreencheDG()
    End Sub

    ''' <summary>
    ''' The schema is created before any data is read, so an empty result still has every column the
    ''' grid and the exports expect.
    ''' </summary>
    Public Function DaListagem() As DataTable
        Dim srv As New AlunosService

        Dim dt As New DataTable()

        dt.Columns.Add("AnoLectivo", GetType(Integer))
        dt.Columns.Add("FK_Aluno", GetType(Integer))
        dt.Columns.Add("Aluno", GetType(String))
        dt.Columns.Add("NIF_Aluno", GetType(String))
        dt.Columns.Add("NumeroProcesso", GetType(Integer))
        dt.Columns.Add("FK_Responsavel", GetType(Integer))
        dt.Columns.Add("Responsavel", GetType(String))
        dt.Columns.Add("NIF_Responsavel", GetType(String))
        dt.Columns.Add("Parentesco", GetType(String))
        dt.Columns.Add("Produto", GetType(String))
        dt.Columns.Add("Valor", GetType(Double))
        dt.AcceptChanges()

        Dim ListaAgendas = ApiAgenda.GetAgendasAnoLetivo(anoLectivo)
        ' Agendas with an IdAluno of zero or less are dropped; if none remain, the empty table is
        ' returned without calling the other services.
        ListaAgendas = ListaAgendas.FindAll(Function(x) x.IdAluno > 0)

        If Not ListaAgendas.Any Then Return dt

        Dim ListaIDAlunos = ListaAgendas.Select(Function(x) x.IdAluno).Distinct.ToList
        DcAlunos = srv.GetDcIdAlunos(ListaIDAlunos, SessionHelper.NIFEscola)

        Dim ResponsaveisAlunos = ApiResp.GetResponsaveisAlunos(ListaIDAlunos)
        ' Only the first guardian returned for each student is kept. Students without one get Id 0
        ' and empty name, NIF and relationship.
        Dim DcResponsaveis = ResponsaveisAlunos.GroupBy(Function(r) r.IdAluno).ToDictionary(Function(k) k.Key, Function(v) v.First)

        Dim ListaIdAgendas = ListaAgendas.Select(Function(x) x.ID).ToList
        Dim DcLinhasAgendas = ApiAgenda.GetDicIdAgendaLinhasAgenda(ListaIdAgendas)

        Dim lista = ListaAgendas.OrderBy(Function(x) x.IdAluno)

        For Each tmpAg In lista
            ' An agenda with no entry or with an empty line list adds no rows, so a student whose
            ' agendas all lack lines does not appear.
            If Not DcLinhasAgendas.ContainsKey(tmpAg.ID) Then Continue For
            Dim linhasAgenda = DcLinhasAgendas(tmpAg.ID)
            If linhasAgenda.Count = 0 Then Continue For
            Dim idAluno = tmpAg.IdAluno
            ' A student missing from DcAlunos still gets rows, with an empty name and NIF and
            ' process number 0.
            Dim nome = If(DcAlunos.ContainsKey(idAluno), DcAlunos(idAluno).Nome, "")
            Dim nif = If(DcAlunos.ContainsKey(idAluno), DcAlunos(idAluno).Nif, "")
            Dim numProcesso = If(DcAlunos.ContainsKey(idAluno), DcAlunos(idAluno).NumProcesso, 0)

            Dim IdResp = 0
            Dim RespNif As String = ""
            Dim RespNome As String = ""
            Dim RespParent As String = ""

            If DcResponsaveis.ContainsKey(idAluno) Then
                Dim ResponsavelF = DcResponsaveis(idAluno)
                IdResp = ResponsavelF.Id
                RespNif = ResponsavelF.Nif
                RespNome = ResponsavelF.NomeResponsavel
                RespParent = ResponsavelF.Parentesco
            End If

            ' Distinct compares the anonymous type by all four Key fields. Two lines with the same
            ' product, name, Valor and ValorNC become one row. Lines that differ only in ValorNC
            ' stay separate, so the grid shows two rows with the same product and value.
            Dim filtroLinhas = linhasAgenda.Select(Function(linha) New With {Key linha.IdProduto, Key linha.NomeProd, Key linha.Valor, Key linha.ValorNC}).Distinct
            If Not filtroLinhas.Any Then Continue For

            ' Inside each agenda, rows are sorted by product name. Because the agendas are already
            ' sorted by student, each student's rows sit together.
            For Each linha In filtroLinhas.OrderBy(Function(x) x.NomeProd)
                dt.Rows.Add(anoLectivo, idAluno, nome, nif, numProcesso, IdResp, RespNome, RespNif, RespParent, linha.NomeProd, linha.Valor)
            Next
        Next

        Return dt
    End Function

    Public Sub PreencheDG()
        ' Clearing the source first makes the grid rebind. Since AutoGenerateColumns is False,
        ' only the columns already defined on the grid are shown.
        dgLista.DataSource = Nothing
        dgLista.AutoGenerateColumns = False
        dgLista.DataSource = dados
        dgLista.Update()
    End Sub

    Private Sub btnExcel_Click(sender As Object, e As EventArgs) Handles btnExcel.Click
        If Not VerificaSeTemDadosAExportar() Then Exit Sub
        Dim dv As DataView = New DataView(dados)
        ' distinct=False keeps every row. Only these eight columns are kept, in this order, so the
        ' ids and the year are not exported.
        Dim dt As DataTable = dv.ToTable(dados.TableName, False, "Aluno", "NumeroProcesso", "NIF_Aluno", "Responsavel", "NIF_Responsavel", "Parentesco", "Produto", "Valor")

        Dim ms As New MemoryStream()
        dt.ToExcelStream(ms)

        Me.SendFile(ms.ToArray(), "ListagemProdutosAlunos.xls", DownloadContentType.Excel)
    End Sub

    Private Sub btnTabela_Click(sender As Object, e As EventArgs) Handles btnTabela.Click
        ' The table name is fixed, so each export replaces the previous one.
        Dim tab = "tmp_ExpFacturacao"

        If Not VerificaSeTemDadosAExportar() Then Exit Sub

        Dim strSql As String
        Try
            ' The table is dropped and created again each time, so its columns always match the
            ' current dados schema, plus an identity id column.
            strSql = "IF OBJECT_ID('dbo." & tab & "', 'U') IS NOT NULL" & vbCrLf &
                            "BEGIN" & vbCrLf &
                            "DROP TABLE " & tab & ";" & vbCrLf &
                            "END" & vbCrLf & vbCrLf &
                            "CREATE TABLE " & tab & "(" & vbCrLf &
                            "id INT NOT NULL IDENTITY(1,1) PRIMARY KEY,"

            ' Integer maps to int, Double to float and String to varchar(500). Any other type
            ' would become text.
            For Each col As DataColumn In dados.Columns
                strSql &= col.ColumnName
                Select Case col.DataType
                    Case GetType(Integer)
                        strSql &= " int"
                    Case GetType(Double)
                        strSql &= " float"
                    Case GetType(String)
                        strSql &= " varchar(500)"
                    Case Else
                        strSql &= " text"
                End Select
                strSql &= "," & vbCrLf
            Next
            strSql &= ");"

            ' If creating the table fails, the error is shown as "Erro 1" and no inserts are
            ' tried.
            SQL.X(ApplicationHelper.GetCnnStrIdent, strSql, SQL.EmptyParam)
        Catch ex As Exception
            MyMsg.W("Não foi possível exportar!" & vbCrLf & "Erro 1: " & ex.ToString, "Erro")
            Exit Sub
        End Try

        Try
            Dim LstInsert As New List(Of String)
            strSql = "INSERT INTO " & tab & "("
            ' The column list follows the same order as the value loop below, so each value lines
            ' up with its column.
            strSql &= String.Join(", ", dados.Columns.Cast(Of DataColumn).Select(Function(x) x.ColumnName).Distinct)
            strSql &= ") VALUES "
            For Each Row As DataRow In dados.Rows
                Dim tmp As New List(Of String)
                For Each col As DataColumn In dados.Columns
                    Select Case col.DataType
                        Case GetType(Integer)
                            tmp.Add(Row.Try(col.ColumnName, 0).ToString)
                        Case GetType(Double)
                            ' The en-US culture makes the decimal separator a dot, so a value of
                            ' 12.5 is written as 12.5 whatever the session culture is.
                            tmp.Add(Row.Try(col.ColumnName, 0.0R).ToString("G", Globalization.CultureInfo.CreateSpecificCulture("en-US")))
                        Case GetType(String)
                            Dim str = Row.Try(col.ColumnName, "")
                            ' Strings are cut to fit varchar(500) before escaping. A 620-character
                            ' name gives Min 500; a 30-character one stays at 30.
                            tmp.Add(String.Format("'{0}'", str.Substring(0, {500, str.Length}.Min).EscapeToSql))
                        Case Else
                            tmp.Add(String.Format("'{0}'", Row.Try(col.ColumnName, "").EscapeToSql))
                    End Select
                Next
                LstInsert.Add("(" & String.Join(", ", tmp) & ")")
                ' Rows are sent in batches of 1000, the SQL Server limit on rows in one INSERT
                ' VALUES list. For example, 2500 rows give two full batches here and 500 rows
                ' after the loop.
                If LstInsert.Count = 1000 Then
                    SQL.X(ApplicationHelper.GetCnnStrIdent, strSql & String.Join(", ", LstInsert), SQL.EmptyParam)
                    LstInsert = New List(Of String)
                End If
            Next
            If LstInsert.Any Then
                SQL.X(ApplicationHelper.GetCnnStrIdent, strSql & String.Join(", ", LstInsert), SQL.EmptyParam)
            End If
        Catch ex As Exception
            ' If an insert fails, the batches already sent stay in the table; the error is shown
            ' as "Erro 2" and the success message is skipped.
            MyMsg.W("Não foi possível exportar!" & vbCrLf & "Erro 2: " & ex.ToString, "Erro")
            Exit Sub
        End Try

        MyMsg.W("Dados exportados")
    End Sub

    Private Function VerificaSeTemDadosAExportar() As Boolean
        ' Covers both a listing that was never loaded and one that returned no rows.
        If If(IsNothing(dados), True, dados.Rows.Count = 0) Then
            MyMsg.W("Não há dados a exportar")
            Return False
        End If
        Return True
    End Function
End Class
