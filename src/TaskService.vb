' Runs a named action on a background task and reports back through a WebGUI timer. RunTask
' registers the name in a shared list under a shared lock, starts the timer and launches the work.
' The worker raises an instance flag while the action runs. Each tick forwards the latest
' ReportProgress values to the progress callback, and whenever a tick finds the flag down,
' FecharTask runs the finish action, tears down the timer and unregisters the name. IsRunning and
' the shared GetCurentProgress look up tasks by name.
Imports System.Threading
Imports Gizmox.WebGUI.Forms


Public Class TaskService

    Private _Timer As New Gizmox.WebGUI.Forms.Timer
    Private _ExecutarTarefa As Boolean = False
    Private _AcTerminar As System.Action
    Private _NomeTarefa As String
    ''' <summary>
    ''' Shared by all instances, so a task name is unique process-wide; every access goes through
    ''' the _semaforo lock.
    ''' </summary>
    Private Shared _LstTarefas As List(Of Tarefas)
    Private _Taref As Tarefas
    ''' <summary>
    ''' Set on each RunTask call; when no callback is given it stays Nothing, and ReportProgress
    ''' then never raises _SendProgress.
    ''' </summary>
    Public _ProgressValueChanged As System.Action(Of Integer, String) = Nothing

    Private _SendProgress As Boolean
    Private tkSrc As CancellationTokenSource = Nothing
    Public ct As CancellationToken
    Private TimerInterval As Integer = 500


    Private Shared _semaforo As New Object

    Public Sub RunTask(ByVal NomeTarefa As String, ByVal Executar As System.Action, ByVal Terminar As System.Action, Optional ProgressValueChanged As System.Action(Of Integer, String) = Nothing)


        ' IsRunning takes the same lock again; Monitor locks are re-entrant on one thread, so the
        ' name check and the Add happen as one step and two callers cannot register the same name.
        SyncLock _semaforo
            If _LstTarefas Is Nothing Then _LstTarefas = New List(Of Tarefas)()

            'Confirmar se a tarefa já esta a decorrer.
            If IsRunning(NomeTarefa) Then Throw New Exception("A tarefa está a correr")
            _ProgressValueChanged = ProgressValueChanged

            _NomeTarefa = NomeTarefa
            _Taref = New Tarefas(_NomeTarefa)
            ' The back-reference lets code that finds the entry by name reach the service that
            ' runs it.
            _Taref.Task = Me
            _LstTarefas.Add(_Taref)
        End SyncLock

        _AcTerminar = Terminar

        _Timer.Enabled = True
        _Timer.Interval = TimerInterval
        _Timer.Start()
        AddHandler _Timer.Tick, AddressOf TimerTick

        SyncLock _semaforo
            ' The lock covers only starting the task; the action itself runs on a pool thread
            ' after StartNew returns.
            TaskExecuta(Executar)
        End SyncLock

    End Sub

    Public Sub CancelTask()
        ' Only signals the token. The worker checks it once, before the action, so an action
        ' already running goes on unless it watches ct itself.
        tkSrc.Cancel()

    End Sub

    Public Shared Function IsRunning(ByVal NomeTarefa As String) As Boolean

        SyncLock _semaforo
            If _LstTarefas Is Nothing Then
                _LstTarefas = New List(Of Tarefas)()
                Return False
            End If

            Return _LstTarefas.Exists(Function(x) x.GetNome = NomeTarefa)
        End SyncLock

    End Function

    Private Sub TimerTick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' _SendProgress is a one-shot flag: if ReportProgress sends 10 and then 40 between two
        ' ticks, the callback receives only 40, once.
        If Me._SendProgress AndAlso Me._Taref IsNot Nothing Then
            Me._ProgressValueChanged.Invoke(Me._Taref.Progress, Me._Taref.Mensagem)
            Me._SendProgress = False
        End If

        If Me._ExecutarTarefa = False Then FecharTask()

    End Sub

    Private Sub TaskExecuta(ByVal Executar As System.Action)

        ' A fresh source for each run; passing its token to StartNew as well keeps the delegate
        ' from starting at all if cancellation comes first.
        tkSrc = New CancellationTokenSource()
        ct = tkSrc.Token

        Dim tprogress = Task.Factory.StartNew(Sub()
                                                  Try


                                                      ' A cancellation requested before this point throws
                                                      ' OperationCanceledException. The empty Catch
                                                      ' swallows it, along with any exception from the
                                                      ' action, so the sleep and cleanup below still run.
                                                      ct.ThrowIfCancellationRequested()

                                                      'Codigo do processo em background
                                                      Me._ExecutarTarefa = True
                                                      Executar.Invoke()

                                                  Catch ex As Exception

                                                  End Try

                                                  ' Waiting longer than one tick (600 ms with the
                                                  ' default 500) lets a pending progress update reach
                                                  ' the callback before the flag drops.
                                                  Thread.Sleep(Me.TimerInterval + 100)

                                                  Me._ExecutarTarefa = False
                                                  SyncLock _semaforo
                                                      ' The worker removes its own entry so the name is
                                                      ' freed even if no tick runs; List.Remove on an
                                                      ' entry already gone just returns False.
                                                      If Me._Taref IsNot Nothing Then _LstTarefas.Remove(Me._Taref)
                                                  End SyncLock

                                              End Sub, ct)

    End Sub


    Public Function GetCurentProgress() As Tarefas
        ' This instance's entry, or Nothing before RunTask has been called.
        Return _Taref
    End Function

    Public Shared Function GetCurentProgress(ByVal NomeTarefa As String) As Tarefas
        Dim t As Tarefas
        ' IsRunning and Find take the lock separately, so the entry can disappear in between, and
        ' Find then returns Nothing.
        If IsRunning(NomeTarefa) = False Then Return Nothing
        SyncLock _semaforo
            t = _LstTarefas.Find(Function(x) (x.GetNome() = NomeTarefa))
        End SyncLock
        Return t
    End Function

    ''' <summary>
    ''' Meant to be called from inside the action; _Taref exists only after RunTask has run.
    ''' </summary>
    Public Sub ReportProgress(ByVal ProgressVal As Integer, ByVal Mensagem As String)
        _Taref.Progress = ProgressVal
        _Taref.Mensagem = Mensagem
        If Me._ProgressValueChanged IsNot Nothing Then Me._SendProgress = True
    End Sub


    ''' <summary>
    ''' Order matters: the finish callback runs first, then the timer is stopped and unhooked, and
    ''' last the name is unregistered and the token source disposed.
    ''' </summary>
    Public Sub FecharTask()
        Me._ExecutarTarefa = False
        _AcTerminar.Invoke()
        _Timer.Stop()
        _Timer.Enabled = False
        RemoveHandler _Timer.Tick, AddressOf TimerTick
        _Timer.Dispose()
        SyncLock _semaforo
            If _Taref IsNot Nothing Then _LstTarefas.Remove(_Taref)
        End SyncLock
        tkSrc.Dispose()
    End Sub


    ''' <summary>
    ''' Per-task record of the name and the latest progress value and message; ReportProgress writes
    ''' it, and the timer and name lookups read it.
    ''' </summary>
    Public Class Tarefas

        Private Nome As String
        Public Property Progress As Integer
        Public Property Mensagem As String

        Public Function GetNome() As String
            Return Nome
        End Function

        Public Sub New(Nome As String)
            Me.Nome = Nome
            Me.Progress = 0
            Me.Mensagem = ""
        End Sub
        Public Task As TaskService

    End Class

End Class
