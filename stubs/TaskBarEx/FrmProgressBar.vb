' Substitui TaskBarEx.FrmProgressBar: janela modal com uma barra de progresso que corre o trabalho dado e, no fim, a conclusão.
Imports System.Drawing
Imports System.Windows.Forms

Namespace TaskBarEx

    ''' <summary>
    ''' Janela modal de progresso. Run(trabalho, conclusão) seguido de ShowDialog, ou Terminou(conclusão) e
    ''' RunTask(trabalho), que mostra a janela logo. O trabalho corre no fio da interface enquanto a janela está
    ''' aberta (ReportProgress redesenha a barra); quando acaba, a janela fecha e corre a conclusão.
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

        ''' <summary>Janela com o nome da tarefa (chave) e o título dado.</summary>
        Public Sub New(chave As String, titulo As String)
            Constroi()
            SetTitle(titulo)
        End Sub

        ''' <summary>Janela com o nome da tarefa (chave) e o título por omissão.</summary>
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

        ''' <summary>A barra de progresso (para ler o máximo).</summary>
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

        ''' <summary>Põe a barra no valor dado (limitado ao mínimo e máximo) e mostra o título e a mensagem, se dados.</summary>
        Public Sub ReportProgress(valor As Integer, Optional titulo As String = "", Optional mensagem As String = "")
            _barra.Value = Math.Max(_barra.Minimum, Math.Min(_barra.Maximum, valor))
            If Not String.IsNullOrEmpty(titulo) Then _lblTitulo.Text = titulo
            If Not String.IsNullOrEmpty(mensagem) Then _lblMensagem.Text = mensagem
            Atualiza()
        End Sub

        ''' <summary>A conclusão, que corre quando o trabalho acaba.</summary>
        Public Sub Terminou(conclusao As Action)
            _conclusao = conclusao
        End Sub

        ''' <summary>Prepara o trabalho e a conclusão; ShowDialog corre-os.</summary>
        Public Sub Run(trabalho As Action, Optional conclusao As Action = Nothing)
            _trabalho = trabalho
            If conclusao IsNot Nothing Then _conclusao = conclusao
        End Sub

        ''' <summary>Corre o trabalho com a janela aberta e depois a conclusão dada em Terminou.</summary>
        Public Sub RunTask(trabalho As Action)
            _trabalho = trabalho
            ShowDialog()
        End Sub

        ''' <summary>Mostra a janela, corre o trabalho e, fechada a janela, a conclusão.</summary>
        Public Shadows Function ShowDialog() As DialogResult
            Dim res As DialogResult = DialogResult.OK
            If _trabalho Is Nothing Then
                CorreConclusao()
                Return res
            End If
            _erro = Nothing
            res = MyBase.ShowDialog()
            CorreConclusao()
            ' Um erro do trabalho chega a quem o pediu depois da conclusão.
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
            ' O pedido web (sessão) acompanha o trabalho, que corre depois pela fila de mensagens.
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
