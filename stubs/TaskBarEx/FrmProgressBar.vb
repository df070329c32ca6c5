' Replaces TaskBarEx.FrmProgressBar: a modal form with a progress bar that runs the given work and then the completion.
Imports System.Drawing
Imports System.Windows.Forms

Namespace TaskBarEx

    ''' <summary>
    ''' Modal progress form. Run(work, completion) followed by ShowDialog, or Terminou(completion) and
    ''' RunTask(work), which shows the form at once. The work runs on the UI thread while the form is open
    ''' (ReportProgress redraws the bar). When it ends, the form closes and the completion runs.
    ''' </summary>
    Public Class FrmProgressBar
        Inherits Form

        Private ReadOnly _barra As New ProgressBar()
        Private ReadOnly _lblTitulo As New Label()
        Private ReadOnly _lblMensagem As New Label()
        Private _trabalho As Action
        Private _conclusao As Action
        Private _aCorrer As Boolean
        Private _erro As Exception

        ''' <summary>Form with the task name (key) and the given title.</summary>
        Public Sub New(chave As String, titulo As String)
            Constroi()
            SetTitle(titulo)
        End Sub

        ''' <summary>Form with the task name (key) and the default title.</summary>
        Public Sub New(chave As String, mostrarLogo As Boolean)
            Constroi()
            SetTitle("A processar")
        End Sub

        Private Sub Constroi()
            Me.Text = "A processar"
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.ControlBox = False
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.ShowInTaskbar = False
            Me.ClientSize = New Size(420, 110)
            _lblTitulo.SetBounds(12, 10, 396, 20)
            _lblTitulo.Font = New Font(Me.Font, FontStyle.Bold)
            _barra.SetBounds(12, 38, 396, 22)
            _barra.Minimum = 0
            _barra.Maximum = 100
            _lblMensagem.SetBounds(12, 68, 396, 34)
            Me.Controls.AddRange(New Control() {_lblTitulo, _barra, _lblMensagem})
        End Sub

        ''' <summary>The progress bar (to read its maximum).</summary>
        Public Function GetProgressBar() As ProgressBar
            Return _barra
        End Function

        Public Sub SetTitle(titulo As String)
            _lblTitulo.Text = If(titulo, "")
            Me.Text = If(String.IsNullOrEmpty(titulo), "A processar", titulo)
            Atualiza()
        End Sub

        Public Sub SetMinMaxProgressBar(minimo As Integer, maximo As Integer)
            If maximo < minimo Then maximo = minimo
            _barra.Minimum = 0
            _barra.Maximum = Math.Max(maximo, 1)
            _barra.Minimum = minimo
            _barra.Value = minimo
            Atualiza()
        End Sub

        ''' <summary>Sets the bar to the given value (kept between minimum and maximum) and shows the title and message, if given.</summary>
        Public Sub ReportProgress(valor As Integer, Optional titulo As String = "", Optional mensagem As String = "")
            _barra.Value = Math.Max(_barra.Minimum, Math.Min(_barra.Maximum, valor))
            If Not String.IsNullOrEmpty(titulo) Then _lblTitulo.Text = titulo
            If Not String.IsNullOrEmpty(mensagem) Then _lblMensagem.Text = mensagem
            Atualiza()
        End Sub

        ''' <summary>The completion, which runs when the work ends.</summary>
        Public Sub Terminou(conclusao As Action)
            _conclusao = conclusao
        End Sub

        ''' <summary>Prepares the work and the completion. ShowDialog runs them.</summary>
        Public Sub Run(trabalho As Action, Optional conclusao As Action = Nothing)
            _trabalho = trabalho
            If conclusao IsNot Nothing Then _conclusao = conclusao
        End Sub

        ''' <summary>Runs the work with the form open, then the completion given in Terminou.</summary>
        Public Sub RunTask(trabalho As Action)
            _trabalho = trabalho
            ShowDialog()
        End Sub

        ''' <summary>Shows the form, runs the work and, once the form is closed, the completion.</summary>
        Public Shadows Function ShowDialog() As DialogResult
            Dim res As DialogResult = DialogResult.OK
            If _trabalho Is Nothing Then
                CorreConclusao()
                Return res
            End If
            _erro = Nothing
            res = MyBase.ShowDialog()
            CorreConclusao()
            ' An error in the work reaches the caller after the completion.
            If _erro IsNot Nothing Then
                Dim e = _erro
                _erro = Nothing
                Throw New InvalidOperationException(e.Message, e)
            End If
            Return res
        End Function

        Protected Overrides Sub OnShown(e As EventArgs)
            MyBase.OnShown(e)
            If _trabalho Is Nothing OrElse _aCorrer Then Exit Sub
            ' The web request (session) goes along with the work, which runs later through the message queue.
            _contexto = System.Web.HttpContext.Current
            Me.BeginInvoke(New MethodInvoker(AddressOf CorreTrabalho))
        End Sub

        Private _contexto As System.Web.HttpContext

        Private Sub CorreTrabalho()
            If _contexto IsNot Nothing Then System.Web.HttpContext.Current = _contexto
            _aCorrer = True
            Dim trabalho = _trabalho
            _trabalho = Nothing
            Try
                Me.UseWaitCursor = True
                trabalho()
            Catch ex As Exception
                _erro = ex
            Finally
                Me.UseWaitCursor = False
                _aCorrer = False
                Me.DialogResult = DialogResult.OK
                Me.Close()
            End Try
        End Sub

        Private Sub CorreConclusao()
            Dim c = _conclusao
            _conclusao = Nothing
            If c IsNot Nothing Then c()
        End Sub

        Private Sub Atualiza()
            If Me.Visible Then
                Me.Refresh()
                Application.DoEvents()
            End If
        End Sub

    End Class

End Namespace
