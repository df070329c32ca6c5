' Substituto do Visual WebGUI (Gizmox) sobre System.Windows.Forms.
' Os controlos do WebGUI: cada um herda o do WinForms com o mesmo nome e acrescenta só o que o WebGUI
' tem a mais e o programa usa (os membros comuns estão em Comum.vb).
Imports System.ComponentModel
Imports System.Drawing
Imports System.Text.RegularExpressions
Imports Gizmox.WebGUI.Common.Resources
Imports WF = System.Windows.Forms

Namespace Gizmox.WebGUI.Forms

#Region "Janelas"

    ''' <summary>Janela. Uma janela mostrada com ShowDialog é modal; a função de retorno corre depois de fechar.</summary>
    Partial Public Class Form
        Inherits WF.Form

        Private _borderStyle As BorderStyle = BorderStyle.None

        ''' <summary>Borda desenhada à volta da área da janela (só do WebGUI).</summary>
        Public Property BorderStyle As BorderStyle
            Get
                Return _borderStyle
            End Get
            Set(value As BorderStyle)
                _borderStyle = value
                Invalidate()
            End Set
        End Property

        Public Shadows Event FormClosing As FormClosingEventHandler
        Public Shadows Event FormClosed As FormClosedEventHandler

        Protected Overrides Sub OnFormClosing(e As WF.FormClosingEventArgs)
            MyBase.OnFormClosing(e)
            Dim a As New FormClosingEventArgs(e.CloseReason, e.Cancel)
            RaiseEvent FormClosing(Me, a)
            e.Cancel = a.Cancel
        End Sub

        Protected Overrides Sub OnFormClosed(e As WF.FormClosedEventArgs)
            MyBase.OnFormClosed(e)
            RaiseEvent FormClosed(Me, New FormClosedEventArgs(e.CloseReason))
        End Sub

        Private _emDialogo As Boolean
        Private _libertarNoFim As Boolean

        ''' <summary>
        ''' Mostra a janela modal. No WebGUI uma janela pode fechar-se e libertar-se (Close + Dispose) dentro do seu
        ''' próprio clique; no WinForms isso deixaria o ciclo modal à espera, por isso a libertação fica para o fim do ciclo.
        ''' </summary>
        Public Overloads Function ShowDialog() As WF.DialogResult
            _emDialogo = True
            Try
                Return MyBase.ShowDialog()
            Finally
                _emDialogo = False
                If _libertarNoFim Then Dispose()
            End Try
        End Function

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso _emDialogo Then
                _libertarNoFim = True
                If Visible Then Close()
                Exit Sub
            End If
            MyBase.Dispose(disposing)
        End Sub

        ''' <summary>Mostra a janela modal e, ao fechar, chama a função de retorno (com a janela como sender).</summary>
        Public Overloads Function ShowDialog(aoFechar As EventHandler) As WF.DialogResult
            Dim r = ShowDialog()
            If aoFechar IsNot Nothing Then aoFechar(Me, EventArgs.Empty)
            Return r
        End Function

        Protected Overrides Sub OnPaint(e As WF.PaintEventArgs)
            MyBase.OnPaint(e)
            Bordas.Desenha(e.Graphics, ClientRectangle, BorderColor, BorderWidth, ParaWinForms(_borderStyle))
        End Sub
    End Class

    Public Class FormClosingEventArgs
        Inherits WF.FormClosingEventArgs
        Public Sub New(motivo As WF.CloseReason, cancelar As Boolean)
            MyBase.New(motivo, cancelar)
        End Sub
    End Class

    Public Class FormClosedEventArgs
        Inherits WF.FormClosedEventArgs
        Public Sub New(motivo As WF.CloseReason)
            MyBase.New(motivo)
        End Sub
    End Class

    Public Delegate Sub FormClosingEventHandler(sender As Object, e As FormClosingEventArgs)
    Public Delegate Sub FormClosedEventHandler(sender As Object, e As FormClosedEventArgs)

    ''' <summary>Controlo composto.</summary>
    Partial Public Class UserControl
        Inherits WF.UserControl

        Protected Overrides Sub OnPaint(e As WF.PaintEventArgs)
            MyBase.OnPaint(e)
            Bordas.Desenha(e.Graphics, ClientRectangle, BorderColor, BorderWidth, MyBase.BorderStyle)
        End Sub
    End Class

#End Region

#Region "Contentores"

    Partial Public Class Panel
        Inherits WF.Panel

        ''' <summary>Imagem de fundo dada por referência a recurso.</summary>
        Public Shadows Property BackgroundImage As ResourceHandle
            Get
                Return _fundo
            End Get
            Set(value As ResourceHandle)
                _fundo = value
                MyBase.BackgroundImage = If(value Is Nothing, Nothing, value.Image)
            End Set
        End Property
        Private _fundo As ResourceHandle

        Protected Overrides Sub OnPaint(e As WF.PaintEventArgs)
            MyBase.OnPaint(e)
            Bordas.Desenha(e.Graphics, ClientRectangle, BorderColor, BorderWidth, MyBase.BorderStyle)
        End Sub
    End Class

    Partial Public Class FlowLayoutPanel
        Inherits WF.FlowLayoutPanel
    End Class

    Partial Public Class GroupBox
        Inherits WF.GroupBox
    End Class

    Partial Public Class SplitContainer
        Inherits WF.SplitContainer
    End Class

    Partial Public Class TabControl
        Inherits WF.TabControl
        Implements ISupportInitialize

        ''' <summary>Os desenhadores do WebGUI iniciam o separador como componente inicializável; aqui não há nada a fazer.</summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>O separador escolhido.</summary>
        Public Property SelectedItem As WF.TabPage
            Get
                Return SelectedTab
            End Get
            Set(value As WF.TabPage)
                SelectedTab = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Separador. No WebGUI um separador escondido (Visible = False, Hide) deixa de aparecer na barra
    ''' de separadores; aqui é retirado do TabControl e volta a ser posto no seu lugar ao mostrar.
    ''' </summary>
    Partial Public Class TabPage
        Inherits WF.TabPage

        Private _oculto As Boolean
        Private _dono As WF.TabControl
        Private Shared ReadOnly _ordem As New Dictionary(Of WF.TabControl, List(Of WF.TabPage))

        Public Shadows Property Visible As Boolean
            Get
                Return Not _oculto
            End Get
            Set(value As Boolean)
                If value Then
                    Show()
                Else
                    Hide()
                End If
            End Set
        End Property

        Public Shadows Sub Hide()
            _oculto = True
            Dim dono = TryCast(Parent, WF.TabControl)
            If dono Is Nothing Then Exit Sub
            If Not _ordem.ContainsKey(dono) Then _ordem(dono) = dono.TabPages.Cast(Of WF.TabPage)().ToList()
            _dono = dono
            dono.TabPages.Remove(Me)
        End Sub

        Public Shadows Sub Show()
            _oculto = False
            If _dono Is Nothing OrElse _dono.TabPages.Contains(Me) Then Exit Sub
            Dim ordem = _ordem(_dono)
            Dim posicao = ordem.TakeWhile(Function(p) p IsNot Me).Count(Function(p) _dono.TabPages.Contains(p))
            _dono.TabPages.Insert(posicao, Me)
        End Sub
    End Class

#End Region

#Region "Controlos simples"

    Partial Public Class Button
        Inherits WF.Button

        Private _imagem As ResourceHandle
        Private _fundo As ResourceHandle
        Private _borderStyle As BorderStyle = BorderStyle.Fixed3D

        ''' <summary>Imagem do botão dada por referência a recurso.</summary>
        Public Shadows Property Image As ResourceHandle
            Get
                Return _imagem
            End Get
            Set(value As ResourceHandle)
                _imagem = value
                MyBase.Image = If(value Is Nothing, Nothing, value.Image)
            End Set
        End Property

        ''' <summary>Imagem de fundo dada por referência a recurso.</summary>
        Public Shadows Property BackgroundImage As ResourceHandle
            Get
                Return _fundo
            End Get
            Set(value As ResourceHandle)
                _fundo = value
                MyBase.BackgroundImage = If(value Is Nothing, Nothing, value.Image)
            End Set
        End Property

        Public Shadows Property FlatStyle As FlatStyle
            Get
                Return CType(CInt(MyBase.FlatStyle), FlatStyle)
            End Get
            Set(value As FlatStyle)
                MyBase.FlatStyle = CType(CInt(value), WF.FlatStyle)
            End Set
        End Property

        ''' <summary>Borda do botão (só do WebGUI): sem borda, o botão plano não tem contorno.</summary>
        Public Property BorderStyle As BorderStyle
            Get
                Return _borderStyle
            End Get
            Set(value As BorderStyle)
                _borderStyle = value
                FlatAppearance.BorderSize = If(value = BorderStyle.None, 0, 1)
            End Set
        End Property
    End Class

    Partial Public Class Label
        Inherits WF.Label

        Protected Overrides Sub OnPaint(e As WF.PaintEventArgs)
            MyBase.OnPaint(e)
            Bordas.Desenha(e.Graphics, ClientRectangle, BorderColor, BorderWidth, MyBase.BorderStyle)
        End Sub
    End Class

    Partial Public Class CheckBox
        Inherits WF.CheckBox
    End Class

    Partial Public Class RadioButton
        Inherits WF.RadioButton
    End Class

    ''' <summary>Validação de uma caixa de texto por expressão regular (Validator do WebGUI).</summary>
    Public Class TextBoxValidation
        Public Sub New(nome As String, expressao As String, mensagem As String)
            Me.Name = nome
            Me.Expression = expressao
            Me.Message = mensagem
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property Expression As String
        Public ReadOnly Property Message As String

        ''' <summary>Se o texto é válido.</summary>
        Public Function IsValid(texto As String) As Boolean
            Return String.IsNullOrEmpty(Expression) OrElse Regex.IsMatch(If(texto, ""), Expression)
        End Function
    End Class

    ''' <summary>Caixa de texto. EnterKeyDown dispara com a tecla Enter; o Validator assinala o texto inválido.</summary>
    Partial Public Class TextBox
        Inherits WF.TextBox

        Private _validator As TextBoxValidation
        Private _erro As WF.ErrorProvider

        Public Event EnterKeyDown As KeyEventHandler

        ''' <summary>Validação do texto: ao sair da caixa, um texto inválido fica assinalado com a mensagem.</summary>
        Public Property Validator As TextBoxValidation
            Get
                Return _validator
            End Get
            Set(value As TextBoxValidation)
                _validator = value
            End Set
        End Property

        Public Shadows Property Dock As DockStyle
            Get
                Return CType(CInt(MyBase.Dock), DockStyle)
            End Get
            Set(value As DockStyle)
                MyBase.Dock = CType(CInt(value), WF.DockStyle)
            End Set
        End Property

        Public Shadows Property ScrollBars As ScrollBars
            Get
                Return CType(CInt(MyBase.ScrollBars), ScrollBars)
            End Get
            Set(value As ScrollBars)
                MyBase.ScrollBars = CType(CInt(value), WF.ScrollBars)
            End Set
        End Property

        Protected Overrides Sub OnKeyDown(e As WF.KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.KeyCode = WF.Keys.Enter Then
                Dim a As New KeyEventArgs(e.KeyData)
                RaiseEvent EnterKeyDown(Me, a)
                If a.Handled Then e.Handled = True
            End If
        End Sub

        Protected Overrides Sub OnValidating(e As CancelEventArgs)
            MyBase.OnValidating(e)
            If _validator Is Nothing Then Exit Sub
            If _erro Is Nothing Then _erro = New WF.ErrorProvider()
            _erro.SetError(Me, If(_validator.IsValid(Text), "", _validator.Message))
        End Sub
    End Class

    Partial Public Class MaskedTextBox
        Inherits WF.MaskedTextBox

        ''' <summary>O texto escrito; como no WebGUI, uma caixa onde nada foi escrito tem o texto vazio (sem os literais da máscara).</summary>
        Public Overrides Property Text As String
            Get
                If MaskedTextProvider IsNot Nothing AndAlso MaskedTextProvider.AssignedEditPositionCount = 0 Then Return ""
                Return MyBase.Text
            End Get
            Set(value As String)
                MyBase.Text = value
            End Set
        End Property
    End Class

    Partial Public Class ComboBox
        Inherits WF.ComboBox

        ''' <summary>Borda da caixa (só do WebGUI; sem efeito no desenho do WinForms).</summary>
        Public Property BorderStyle As BorderStyle = BorderStyle.Fixed3D

        ''' <summary>
        ''' Valor do item escolhido. Como no .NET (DataView.Find converte a chave para o tipo da coluna),
        ''' o valor 2018 escolhe o item cujo valor é "2018"; o WinForms do Mono só compara com Equals.
        ''' </summary>
        Public Shadows Property SelectedValue As Object
            Get
                Return MyBase.SelectedValue
            End Get
            Set(value As Object)
                MyBase.SelectedValue = value
                If MyBase.SelectedIndex >= 0 OrElse value Is Nothing OrElse String.IsNullOrEmpty(ValueMember) Then Exit Property
                For i = 0 To Items.Count - 1
                    If String.Equals(Convert.ToString(FilterItemOnProperty(Items(i), ValueMember)), Convert.ToString(value)) Then
                        MyBase.SelectedIndex = i
                        Exit For
                    End If
                Next
            End Set
        End Property
    End Class

    Partial Public Class CheckedListBox
        Inherits WF.CheckedListBox

        Private _selecao As SelectionMode = SelectionMode.One

        ''' <summary>Modo de seleção; a lista de verificação do WinForms só escolhe um item de cada vez (as marcas são independentes).</summary>
        Public Shadows Property SelectionMode As SelectionMode
            Get
                Return _selecao
            End Get
            Set(value As SelectionMode)
                _selecao = value
                MyBase.SelectionMode = If(value = SelectionMode.None, WF.SelectionMode.None, WF.SelectionMode.One)
            End Set
        End Property

        Public Shadows Event ItemCheck As ItemCheckEventHandler

        Protected Overrides Sub OnItemCheck(e As WF.ItemCheckEventArgs)
            MyBase.OnItemCheck(e)
            Dim a As New ItemCheckEventArgs(e.Index, e.NewValue, e.CurrentValue)
            RaiseEvent ItemCheck(Me, a)
            e.NewValue = a.NewValue
        End Sub
    End Class

    ''' <summary>Escolha de data; CalendarFirstDayOfWeek é o primeiro dia da semana do calendário.</summary>
    Partial Public Class DateTimePicker
        Inherits WF.DateTimePicker

        ''' <summary>Como no browser, a data começa no dia de hoje (sem horas).</summary>
        Public Sub New()
            MyBase.New()
            Value = Date.Today
        End Sub

        Public Property BorderStyle As BorderStyle = BorderStyle.Fixed3D
        Public Property CalendarFirstDayOfWeek As Day = Day.Default
    End Class

    ''' <summary>Caixa numérica; CurrentValue é o valor (limitado ao mínimo e máximo).</summary>
    Partial Public Class NumericUpDown
        Inherits WF.NumericUpDown

        Public Property CurrentValue As Decimal
            Get
                Return Value
            End Get
            Set(v As Decimal)
                Value = Math.Min(Math.Max(v, Minimum), Maximum)
            End Set
        End Property

        ''' <summary>Se o valor mudou desde o último envio ao servidor (no ambiente de trabalho só guarda o valor dado).</summary>
        Public Property CurrentValueChanged As Boolean
    End Class

    Public Class ToolTip
        Inherits WF.ToolTip
    End Class

    ''' <summary>Temporizador: dispara Tick no fio da interface.</summary>
    Public Class Timer
        Inherits WF.Timer

        Public Sub New()
        End Sub

        Public Sub New(contentor As IContainer)
            MyBase.New(contentor)
        End Sub
    End Class

    Public Class ContextMenuStrip
        Inherits WF.ContextMenuStrip
    End Class

    ''' <summary>Item de menu; no WebGUI é a base de ToolStripMenuItem, por isso aqui já é um item de menu do WinForms.</summary>
    Public Class ToolStripItem
        Inherits WF.ToolStripMenuItem
    End Class

    Public Class ToolStripMenuItem
        Inherits ToolStripItem
    End Class

#End Region

#Region "Argumentos de eventos"

    Public Class KeyEventArgs
        Inherits WF.KeyEventArgs
        Public Sub New(teclas As WF.Keys)
            MyBase.New(teclas)
        End Sub
    End Class

    Public Class KeyPressEventArgs
        Inherits WF.KeyPressEventArgs
        Public Sub New(tecla As Char)
            MyBase.New(tecla)
        End Sub
    End Class

    Public Class ItemCheckEventArgs
        Inherits WF.ItemCheckEventArgs
        Public Sub New(indice As Integer, novo As WF.CheckState, atual As WF.CheckState)
            MyBase.New(indice, novo, atual)
        End Sub
    End Class

    Public Delegate Sub KeyEventHandler(sender As Object, e As KeyEventArgs)
    Public Delegate Sub KeyPressEventHandler(sender As Object, e As KeyPressEventArgs)
    Public Delegate Sub ItemCheckEventHandler(sender As Object, e As ItemCheckEventArgs)

#End Region

End Namespace
