' Shows a list of log entries for a chosen date range and narrows them with a text search. The
' Filtrar button reloads the logs from the service only when the picked dates differ from the last
' loaded range; otherwise it refilters the cached list. The load runs inside a progress dialog,
' and its completion callback refilters and redraws the list view. Pressing Enter in the search
' box refilters without reloading.
Imports Gizmox.WebGUI.Forms
Imports Faturacao.Logs.Models
Imports Faturacao.Logs
Imports Faturacao.API.V1
Public Class ConsultaDeLogs
  Inherits MilaLia.Core.Web.UserControlBase
#Region "Variáveis privadas"
  ''' <summary>
  ''' Cache of the last loaded range; every filter pass starts from it.
  ''' </summary>
  Private LstDados As List(Of LogGeral) = New List(Of LogGeral)
  Private _ErroBarraProgresso As String = ""
  Private IDUtilizador As String = ""
  Private _DadosAcesso As AcessoServico
#End Region

#Region "Variáveis publicas"
  Dim _LstErros As List(Of String) = New List(Of String)
#End Region

#Region "Variavéis locais"
  ''' <summary>
  ''' Holds the last loaded range and is compared against the date pickers to decide whether a
  ''' reload is needed.
  ''' </summary>
  Private _DataInicial As Date
  Private _DataFinal As Date
  Private _Utilizador As String = ""
#End Region

#Region "Métodos"
  Public Sub PopulateForm()

    Dim _ConfServico As API.V1.AcessoAoServico
    _ConfServico = New API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent())
    _DadosAcesso = _ConfServico.Get(1)

  End Sub

  Private Sub PreencheLV(Lst As List(Of LogGeral))

    Me.LVLinhas.Items.Clear()


    For Each linhaodf In Lst
      AddRow(linhaodf)
    Next




  End Sub
  Private Sub AddRow(ByVal Linha As LogGeral)

    ' The item starts with no columns; the add call below supplies the text and subitems.
    Dim ArrDados As String() = New String(-1) {}
    Dim item As New ListViewItem(ArrDados)

    Dim lblLog As TextBox = New TextBox()
    With lblLog
      .Font = New Font("Tahoma", 8.25, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
      .ForeColor = Color.DarkGray
      .Location = New Point(5, 5)
      .Name = "lblLog"
      .Size = New Size(Me.Width - 20, 80)
      .Text = Linha.DETALHESLOG
      .TextAlign = HorizontalAlignment.Left
      .Multiline = True
      .ScrollBars = ScrollBars.Vertical
    End With

    ' The detail text box goes into the row, with the creation time as the first column; subitems
    ' follow in column order.
    item = LVLinhas.Items.Add(lblLog, Linha.Log.CreatedOn.ToString("dd-MM-yyyy HH:mm:ss"))
    item.SubItems.AddRange({Linha.Log.ActionDetailsDescription, Linha.Log.CreatedBy, Linha.Log.FromMenu})
    item.Font = New Font(Me.Font, FontStyle.Regular)

    item.Update()

    item.Tag = Linha

    item.ToolTipText = Linha.Log.FromMenu

  End Sub
  ''' <summary>
  ''' Terms split on ";" are combined with AND: each pass keeps only rows where some field contains
  ''' that term, ignoring case. An empty term matches everything, so an empty box or a trailing ";"
  ''' keeps all rows.
  ''' </summary>
  Public Function FiltraDados() As List(Of LogGeral)

    Dim snFiltro As String
    Dim ArrFiltros As String()
    Dim lstFiltrada As List(Of LogGeral)

    snFiltro = txtProcurar.Text.ToUpper
    ArrFiltros = snFiltro.Split(";"c)
    ' FindAll builds a new list, so the cache itself is never shrunk.
    lstFiltrada = LstDados

    For Each filtro In ArrFiltros
      Dim Fl As String
      Fl = filtro.Trim
      Dim lst = lstFiltrada
      lstFiltrada = lst.FindAll(Function(x) x.Log.ActionDetailsDescription.ToUpper.Contains(Fl) OrElse
                                  x.Log.FromMenu.ToUpper.Contains(Fl) OrElse
                                  x.DetalhesLog.ToUpper.Contains(Fl) OrElse
                                  x.Log.CreatedBy.ToUpper.Contains(Fl)
      )

    Next

    Return lstFiltrada
  End Function
#End Region

#Region "Barra de Progresso Carregar Dados"

  Private Sub CarregaDados()

    Dim logs As LogsService = New LogsService()
    LstDados = logs.ReadAll(_DataInicial, _DataFinal, ApplicationHelper.CnnUtilizadores).ToList

  End Sub
  Private Sub CallProgressBarCarregarDados()

    _DataInicial = DpDataInicio.Value.Date
    With DpDataFim.Value
      ' The end of the range is set to 23:59:59, so logs from anywhere in the final day are
      ' included.
      _DataFinal = New Date(.Year, .Month, .Day, 23, 59, 59)
    End With

    Dim fHandle As TaskBarEx.FrmProgressBar = New TaskBarEx.FrmProgressBar(Guid.NewGuid.ToString, "A processar")

    fHandle.Run(Sub() ExecutarCarregarDados(fHandle), Sub() ConcluiuCarregarDados())
    fHandle.ShowDialog()

  End Sub
  Private Sub ExecutarCarregarDados(pbar As TaskBarEx.FrmProgressBar)

    _ErroBarraProgresso = ""
    ' Step 1 is reported before the read. Step 2 is reported in Finally, so the bar completes even
    ' when the read throws.
    Dim qtdsteps As Integer = 2
    pbar.SetMinMaxProgressBar(0, qtdsteps)
    pbar.ReportProgress(1)

    Try

      CarregaDados()

    Catch ex As Exception
      _ErroBarraProgresso = ex.ToString

    Finally
      pbar.ReportProgress(qtdsteps)

    End Try

  End Sub
  Private Sub ConcluiuCarregarDados()


    If _ErroBarraProgresso <> "" Then
      ' Clearing the start date makes the next Filtrar click see changed dates and retry the load.
      _DataInicial = Nothing
      LstDados = New List(Of LogGeral)
      Dim _errosatualizacoes As JAvisos
      _errosatualizacoes = New JAvisos
      _errosatualizacoes.PopulateForm(New List(Of String) From {_ErroBarraProgresso})

      _errosatualizacoes.ShowDialog()
    End If

    ' Runs on the error path too, so the list view is cleared from the emptied cache.
    Dim LstFiltrada = FiltraDados()

    PreencheLV(LstFiltrada)

  End Sub
#End Region

#Region "EventsHandlers"

  Private Sub tbnFiltrar_Click(sender As Object, e As EventArgs) Handles tbnFiltrar.Click

    ' On the first click the field still holds the default Date, so the logs are always loaded
    ' once.
    If _DataInicial.Date <> DpDataInicio.Value.Date OrElse _DataFinal.Date <> DpDataFim.Value.Date Then
      CallProgressBarCarregarDados()
    Else
      Dim LstFiltrada = FiltraDados()
      PreencheLV(LstFiltrada)
    End If


  End Sub

  Private Sub txtProcurar_EnterKeyDown(objSender As System.Object, objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles txtProcurar.EnterKeyDown
    Dim LstFiltrada = FiltraDados()
    PreencheLV(LstFiltrada)
  End Sub

#End Region


End Class
