' Stand-in for Visual WebGUI (Gizmox) on System.Windows.Forms.
' The WebGUI controls. Each inherits the WinForms control of the same name and adds only what WebGUI
' has beyond it and the program uses. The common members are in Comum.vb.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Text.RegularExpressions
Imports Gizmox.WebGUI.Common.Resources
Imports WF = System.Windows.Forms

Namespace Gizmox.WebGUI.Forms

#Region "Janelas"

    ''' <summary>Form. A form shown with ShowDialog is modal, and the callback runs after it closes.</summary>
    Partial Public Class Form
        Inherits WF.Form

        Private _borderStyle As BorderStyle = BorderStyle.None

        ''' <summary>Size of the form's area, as WebGUI gives it: the window's caption and borders lie outside it.</summary>
        Public Shadows Property Size As Size
            Get
                Return ClientSize
            End Get
            Set(value As Size)
                ClientSize = value
            End Set
        End Property

        ''' <summary>Width of the form's area (see Size).</summary>
        Public Shadows Property Width As Integer
            Get
                Return ClientSize.Width
            End Get
            Set(value As Integer)
                ClientSize = New Size(value, ClientSize.Height)
            End Set
        End Property

        ''' <summary>Height of the form's area (see Size).</summary>
        Public Shadows Property Height As Integer
            Get
                Return ClientSize.Height
            End Get
            Set(value As Integer)
                ClientSize = New Size(ClientSize.Width, value)
            End Set
        End Property

        ''' <summary>Border drawn around the form's area (WebGUI only).</summary>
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
        ''' Shows the form as modal. In WebGUI a form may close and dispose itself (Close + Dispose) inside its own
        ''' click. In WinForms that would leave the modal loop waiting, so disposal waits until the loop ends.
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

        ''' <summary>Shows the form as modal and, when it closes, calls the callback with the form as sender.</summary>
        Public Overloads Function ShowDialog(aoFechar As EventHandler) As WF.DialogResult
            Dim r = ShowDialog()
            If aoFechar IsNot Nothing Then aoFechar(Me, EventArgs.Empty)
            Return r
        End Function

        Protected Overrides Sub OnPaint(e As WF.PaintEventArgs)
            MyBase.OnPaint(e)
            Bordas.Desenha(e.Graphics, ClientRectangle, BorderColor, BorderWidth, ParaWinForms(_borderStyle))
        End Sub

        Protected Overrides Sub OnLoad(e As EventArgs)
            AjustaAcostados(Me)
            MyBase.OnLoad(e)
        End Sub

        ''' <summary>
        ''' A control docked to the left or right and wider than half its container takes, as in the browser, the
        ''' room the container's other docked controls leave; WinForms would give it the whole width and leave them none.
        ''' So does a filling control added after other docked ones (WinForms would lay them over it).
        ''' </summary>
        Friend Shared Sub AjustaAcostados(c As WF.Control)
            Dim filhos = c.Controls.Cast(Of WF.Control)().ToList()
            For Each f In filhos
                If (f.Dock = WF.DockStyle.Left OrElse f.Dock = WF.DockStyle.Right) AndAlso f.Width * 2 > c.Width AndAlso
                   filhos.Any(Function(o) o IsNot f AndAlso (o.Dock = WF.DockStyle.Top OrElse o.Dock = WF.DockStyle.Bottom)) Then
                    f.Dock = WF.DockStyle.Fill
                    c.Controls.SetChildIndex(f, PrimeiroAcostado(c))
                ElseIf f.Dock = WF.DockStyle.Fill AndAlso f.GetType().Assembly IsNot GetType(WF.Control).Assembly AndAlso
                       filhos.Take(filhos.IndexOf(f)).Any(Function(o) o.Dock <> WF.DockStyle.None AndAlso o.Dock <> WF.DockStyle.Fill) Then
                    c.Controls.SetChildIndex(f, PrimeiroAcostado(c))
                End If
                AjustaAcostados(f)
            Next
        End Sub

        ''' <summary>Place in front of the docked controls but behind the free ones laid over them (a button over a grid stays visible).</summary>
        Private Shared Function PrimeiroAcostado(c As WF.Control) As Integer
            Return c.Controls.GetChildIndex(c.Controls.Cast(Of WF.Control)().First(Function(o) o.Dock <> WF.DockStyle.None))
        End Function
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

    ''' <summary>Composite control.</summary>
    Partial Public Class UserControl
        Inherits WF.UserControl

        Protected Overrides Sub OnLoad(e As EventArgs)
            Form.AjustaAcostados(Me)
            MyBase.OnLoad(e)
        End Sub

        Protected Overrides Sub OnPaint(e As WF.PaintEventArgs)
            MyBase.OnPaint(e)
            Bordas.Desenha(e.Graphics, ClientRectangle, BorderColor, BorderWidth, MyBase.BorderStyle)
        End Sub
    End Class

#End Region

#Region "Contentores"

    Partial Public Class Panel
        Inherits WF.Panel

        ''' <summary>Background image given as a resource reference.</summary>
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

        ''' <summary>The WebGUI designers initialize the tab control as an initializable component. Nothing to do here.</summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>The selected tab.</summary>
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
    ''' Tab page. In WebGUI a hidden tab (Visible = False, Hide) disappears from the tab bar. Here it is
    ''' removed from the TabControl and put back in its place when shown.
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

        ''' <summary>Button image given as a resource reference.</summary>
        Public Shadows Property Image As ResourceHandle
            Get
                Return _imagem
            End Get
            Set(value As ResourceHandle)
                _imagem = value
                MyBase.Image = If(value Is Nothing, Nothing, value.Image)
            End Set
        End Property

        ''' <summary>Background image given as a resource reference.</summary>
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

        ''' <summary>Button border (WebGUI only). Without a border, a flat button has no outline.</summary>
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
            ' Mono draws no line taller than the label; the browser lets the text overflow (13 px labels of 8.25 pt text).
            If Not AutoSize AndAlso Text <> "" AndAlso WF.TextRenderer.MeasureText(Text, Font).Height > ClientSize.Height Then
                Dim a = CInt(TextAlign), f = WF.TextFormatFlags.NoClipping
                If (a And &H444) <> 0 Then f = f Or WF.TextFormatFlags.Right Else If (a And &H222) <> 0 Then f = f Or WF.TextFormatFlags.HorizontalCenter
                WF.TextRenderer.DrawText(e.Graphics, Text, Font, ClientRectangle, If(Enabled, ForeColor, SystemColors.GrayText), f)
            End If
            Bordas.Desenha(e.Graphics, ClientRectangle, BorderColor, BorderWidth, MyBase.BorderStyle)
        End Sub
    End Class

    Partial Public Class CheckBox
        Inherits WF.CheckBox

        ''' <summary>As in the browser, pressing the box gives it the focus (Mono does not after a dialog closes).</summary>
        Protected Overrides Sub OnMouseDown(e As WF.MouseEventArgs)
            Focus()
            MyBase.OnMouseDown(e)
        End Sub
    End Class

    Partial Public Class RadioButton
        Inherits WF.RadioButton
    End Class

    ''' <summary>Regular expression check of a text box (the WebGUI Validator).</summary>
    Public Class TextBoxValidation
        Public Sub New(nome As String, expressao As String, mensagem As String)
            Me.Name = nome
            Me.Expression = expressao
            Me.Message = mensagem
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property Expression As String
        Public ReadOnly Property Message As String

        ''' <summary>Whether the text is valid.</summary>
        Public Function IsValid(texto As String) As Boolean
            Return String.IsNullOrEmpty(Expression) OrElse Regex.IsMatch(If(texto, ""), Expression)
        End Function
    End Class

    ''' <summary>Text box. EnterKeyDown fires on the Enter key, and the Validator marks invalid text.</summary>
    Partial Public Class TextBox
        Inherits WF.TextBox

        Private _validator As TextBoxValidation
        Private _erro As WF.ErrorProvider

        Public Event EnterKeyDown As KeyEventHandler

        ''' <summary>Text check: on leaving the box, invalid text is marked with the message.</summary>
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

        ''' <summary>The typed text. As in WebGUI, a box where nothing was typed has empty text (without the mask literals).</summary>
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

        ''' <summary>Box border (WebGUI only; no effect on WinForms drawing).</summary>
        Public Property BorderStyle As BorderStyle = BorderStyle.Fixed3D

        ''' <summary>As in the browser, pressing the box or its arrow gives it the focus (Mono does not after a dialog closes).</summary>
        Protected Overrides Sub OnMouseDown(e As WF.MouseEventArgs)
            Focus()
            MyBase.OnMouseDown(e)
        End Sub

        ''' <summary>
        ''' Value of the selected item. As in .NET (DataView.Find converts the key to the column type), the
        ''' value 2018 selects the item whose value is "2018", and an enum value the item holding its number.
        ''' Mono's WinForms only compares with Equals.
        ''' </summary>
        Public Shadows Property SelectedValue As Object
            Get
                Return MyBase.SelectedValue
            End Get
            Set(value As Object)
                MyBase.SelectedValue = value
                If MyBase.SelectedIndex >= 0 OrElse value Is Nothing OrElse String.IsNullOrEmpty(ValueMember) Then Exit Property
                For i = 0 To Items.Count - 1
                    Dim chave = FilterItemOnProperty(Items(i), ValueMember)
                    If chave IsNot Nothing AndAlso chave.Equals(ComoTipoDe(value, chave)) Then
                        MyBase.SelectedIndex = i
                        Exit For
                    End If
                Next
            End Set
        End Property

        ''' <summary>The value converted to the type of the item's value (Nothing when it does not convert).</summary>
        Private Shared Function ComoTipoDe(valor As Object, chave As Object) As Object
            Try
                If TypeOf chave Is [Enum] Then Return [Enum].ToObject(chave.GetType(), valor)
                Return Convert.ChangeType(valor, chave.GetType())
            Catch
                Return Nothing
            End Try
        End Function
    End Class

    Partial Public Class CheckedListBox
        Inherits WF.CheckedListBox

        Private _selecao As SelectionMode = SelectionMode.One

        ''' <summary>Selection mode. The WinForms checked list box selects one item at a time (the checks are separate).</summary>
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

    ''' <summary>Date picker. CalendarFirstDayOfWeek is the calendar's first day of the week.</summary>
    Partial Public Class DateTimePicker
        Inherits WF.DateTimePicker

        ''' <summary>As in the browser, the date starts at today (no time).</summary>
        Public Sub New()
            MyBase.New()
            Value = Date.Today
        End Sub

        Public Property BorderStyle As BorderStyle = BorderStyle.Fixed3D
        Public Property CalendarFirstDayOfWeek As Day = Day.Default
    End Class

    ''' <summary>Numeric box. CurrentValue is the value, kept between the minimum and maximum.</summary>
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

        ''' <summary>The value, with a number typed in the box counted at once, as WebGUI sends it with the click
        ''' (Mono's box only takes it when the box is validated).</summary>
        Public Shadows Property Value As Decimal
            Get
                Dim v As Decimal
                If Decimal.TryParse(Text, v) AndAlso v <> MyBase.Value Then MyBase.Value = Math.Min(Math.Max(v, Minimum), Maximum)
                Return MyBase.Value
            End Get
            Set(v As Decimal)
                MyBase.Value = v
            End Set
        End Property

        ''' <summary>Whether the value changed since it was last sent to the server (on the desktop it only keeps the given value).</summary>
        Public Property CurrentValueChanged As Boolean
    End Class

    Public Class ToolTip
        Inherits WF.ToolTip
    End Class

    ''' <summary>Timer. Tick fires on the UI thread.</summary>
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

    ''' <summary>Menu item. In WebGUI it is the base of ToolStripMenuItem, so here it is already a WinForms menu item.</summary>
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
