' Stand-in for Visual WebGUI (Gizmox) on System.Windows.Forms.
' The WebGUI list view. Besides text, an item may have a panel (ListViewPanelItem, the detail control that
' opens below the item) and subitems with controls (ListViewSubControlItem). On the desktop these
' controls are children of the list, placed over the subitem's cell or below the item.
Imports System.Drawing
Imports Gizmox.WebGUI.Common.Resources
Imports WF = System.Windows.Forms

Namespace Gizmox.WebGUI.Forms

    Partial Public Class ListView
        Inherits WF.ListView

        Private ReadOnly _itens As ListViewItemCollection
        Private _posicionando As Boolean

        Public Sub New()
            MyBase.New()
            View = WF.View.Details
            _itens = New ListViewItemCollection(Me)
        End Sub

        ''' <summary>The list items.</summary>
        Public Shadows ReadOnly Property Items As ListViewItemCollection
            Get
                Return _itens
            End Get
        End Property

        ''' <summary>The first selected item, or Nothing.</summary>
        Public Property SelectedItem As ListViewItem
            Get
                If SelectedItems.Count = 0 Then Return Nothing
                Return TryCast(SelectedItems(0), ListViewItem)
            End Get
            Set(value As ListViewItem)
                SelectedItems.Clear()
                If value IsNot Nothing Then value.Selected = True
            End Set
        End Property

        Public Property AutoGenerateColumns As Boolean
        Public Property DataMember As String
        Public Property ItemsPerPage As Integer
        Public Property UseInternalPaging As Boolean
        Public Property WrapColumnHeaders As Boolean

        Public Shadows Event ItemCheck As ItemCheckEventHandler
        Public Shadows Event ColumnClick As ColumnClickEventHandler

        Protected Overrides Sub OnItemCheck(e As WF.ItemCheckEventArgs)
            MyBase.OnItemCheck(e)
            Dim a As New ItemCheckEventArgs(e.Index, e.NewValue, e.CurrentValue)
            RaiseEvent ItemCheck(Me, a)
            e.NewValue = a.NewValue
        End Sub

        Protected Overrides Sub OnColumnClick(e As WF.ColumnClickEventArgs)
            MyBase.OnColumnClick(e)
            RaiseEvent ColumnClick(Me, New ColumnClickEventArgs(e.Column))
        End Sub

        Protected Overrides Sub OnLayout(e As WF.LayoutEventArgs)
            MyBase.OnLayout(e)
            PosicionaControlos()
        End Sub

        Protected Overrides Sub OnColumnWidthChanged(e As WF.ColumnWidthChangedEventArgs)
            MyBase.OnColumnWidthChanged(e)
            PosicionaControlos()
        End Sub

        ''' <summary>Places each subitem control over its cell and each visible panel below its item.</summary>
        Friend Sub PosicionaControlos()
            If _posicionando OrElse Not IsHandleCreated Then Exit Sub
            _posicionando = True
            Try
                Dim fundo = 0
                For Each it As WF.ListViewItem In MyBase.Items
                    Dim item = TryCast(it, ListViewItem)
                    If item Is Nothing Then Continue For
                    For i = 0 To item.SubItems.Count - 1
                        Dim sc = TryCast(item.SubItems(i), ListViewItem.ListViewSubControlItem)
                        If sc Is Nothing OrElse sc.Control Is Nothing Then Continue For
                        Dim r = If(i = 0, item.Bounds, sc.Bounds)
                        If i < Columns.Count AndAlso i > 0 Then r.Width = Columns(i).Width
                        Coloca(sc.Control, r)
                    Next
                    Dim pi = TryCast(item, ListViewPanelItem)
                    If pi Is Nothing OrElse pi.Panel Is Nothing OrElse Parent Is Nothing Then Continue For
                    ' The panel sits in the list's container, over the list, below its item or below the previous item's panel.
                    ' When a previous panel covers the item's row, open or closed, the item's text is shown below that panel,
                    ' and a click on it is a click on the item.
                    Dim b = item.Bounds, y = Math.Max(Top + b.Top, fundo)
                    If y > Top + b.Top Then
                        If pi.Titulo Is Nothing Then
                            pi.Titulo = New WF.Label With {.Text = item.Text, .BackColor = BackColor}
                            AddHandler pi.Titulo.Click, Sub()
                                                            SelectedItem = pi
                                                            OnClick(EventArgs.Empty)
                                                        End Sub
                        End If
                        If pi.Titulo.Parent IsNot Parent Then Parent.Controls.Add(pi.Titulo)
                        pi.Titulo.Bounds = New Rectangle(Left + b.Left, y, Math.Max(ClientSize.Width - b.Left, 10), b.Height)
                        pi.Titulo.BringToFront()
                        fundo = y + b.Height
                    ElseIf pi.Titulo IsNot Nothing Then
                        Parent.Controls.Remove(pi.Titulo)
                    End If
                    If Not pi.Panel.Visible Then Continue For
                    If pi.Panel.Parent IsNot Parent Then Parent.Controls.Add(pi.Panel)
                    pi.Panel.Bounds = New Rectangle(Left + b.Left, y + b.Height, Math.Max(ClientSize.Width - b.Left, 10), pi.Panel.Height)
                    pi.Panel.BringToFront()
                    fundo = pi.Panel.Bottom
                Next
            Finally
                _posicionando = False
            End Try
        End Sub

        Private Sub Coloca(c As WF.Control, r As Rectangle)
            If c.Parent IsNot Me Then MyBase.Controls.Add(c)
            c.Bounds = r
        End Sub

        Friend Sub Acolhe(c As WF.Control, Optional naLista As Boolean = True)
            If c Is Nothing Then Exit Sub
            If naLista AndAlso c.Parent IsNot Me Then MyBase.Controls.Add(c)
            RemoveHandler c.VisibleChanged, AddressOf ControloMudou
            AddHandler c.VisibleChanged, AddressOf ControloMudou
            PosicionaControlos()
        End Sub

        Private Sub ControloMudou(sender As Object, e As EventArgs)
            PosicionaControlos()
        End Sub

        ''' <summary>The items of a WebGUI list.</summary>
        Public Class ListViewItemCollection
            Implements IEnumerable

            Private ReadOnly _lista As ListView

            Friend Sub New(lista As ListView)
                _lista = lista
            End Sub

            Private ReadOnly Property Base As WF.ListView.ListViewItemCollection
                Get
                    Return DirectCast(_lista, WF.ListView).Items
                End Get
            End Property

            Default Public ReadOnly Property Item(indice As Integer) As ListViewItem
                Get
                    Return DirectCast(Base(indice), ListViewItem)
                End Get
            End Property

            Public ReadOnly Property Count As Integer
                Get
                    Return Base.Count
                End Get
            End Property

            Public Function Add(item As ListViewItem) As ListViewItem
                Base.Add(item)
                item.Acolhe()
                Return item
            End Function

            Public Function Add(texto As String) As ListViewItem
                Return Add(New ListViewItem(texto))
            End Function

            ''' <summary>Adds an item with a panel. The control is the detail that opens below the item.</summary>
            Public Function Add(painel As WF.Control, texto As String) As ListViewPanelItem
                Dim item As New ListViewPanelItem(painel, texto)
                Add(item)
                Return item
            End Function

            Public Sub Remove(item As ListViewItem)
                Base.Remove(item)
                item.Liberta()
            End Sub

            Public Sub RemoveAt(indice As Integer)
                Remove(Item(indice))
            End Sub

            Public Sub Clear()
                ' No placing while the controls leave: a panel leaving the container fires VisibleChanged,
                ' which would put it back over the list while its item is still there.
                _lista._posicionando = True
                Try
                    For Each it As WF.ListViewItem In Base
                        Dim g = TryCast(it, ListViewItem)
                        If g IsNot Nothing Then g.Liberta()
                    Next
                Finally
                    _lista._posicionando = False
                End Try
                Base.Clear()
            End Sub

            Public Function IndexOf(item As ListViewItem) As Integer
                Return Base.IndexOf(item)
            End Function

            Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
                Return Base.GetEnumerator()
            End Function
        End Class
    End Class

    ''' <summary>List item. Its subitems may hold controls.</summary>
    Public Class ListViewItem
        Inherits WF.ListViewItem

        Private _subItens As ListViewSubItemCollection

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(texto As String)
            MyBase.New(texto)
        End Sub

        Public Sub New(textos As String())
            MyBase.New(textos)
            ' In WebGUI an item created without text has no subitems, so the first subitem added is the first column's.
            _semSubItens = textos Is Nothing OrElse textos.Length = 0
        End Sub

        Private _semSubItens As Boolean

        ''' <summary>The item's subitems.</summary>
        Public Shadows ReadOnly Property SubItems As ListViewSubItemCollection
            Get
                If _subItens Is Nothing Then _subItens = New ListViewSubItemCollection(Me)
                Return _subItens
            End Get
        End Property

        ''' <summary>The WebGUI list the item belongs to.</summary>
        Friend ReadOnly Property Lista As ListView
            Get
                Return TryCast(ListView, ListView)
            End Get
        End Property

        ''' <summary>Redraws the item in the list and places its controls again.</summary>
        Public Sub Update()
            Dim l = Lista
            If l Is Nothing Then Exit Sub
            l.Invalidate(Bounds)
            l.PosicionaControlos()
        End Sub

        ''' <summary>Puts the item's controls on the list.</summary>
        Friend Overridable Sub Acolhe()
            Dim l = Lista
            If l Is Nothing Then Exit Sub
            For Each s As WF.ListViewItem.ListViewSubItem In MyBase.SubItems
                Dim sc = TryCast(s, ListViewSubControlItem)
                If sc IsNot Nothing Then l.Acolhe(sc.Control)
            Next
        End Sub

        ''' <summary>Removes the item's controls from the list.</summary>
        Friend Overridable Sub Liberta()
            Dim l = Lista
            If l Is Nothing Then Exit Sub
            For Each s As WF.ListViewItem.ListViewSubItem In MyBase.SubItems
                Dim sc = TryCast(s, ListViewSubControlItem)
                If sc IsNot Nothing AndAlso sc.Control IsNot Nothing Then l.Controls.Remove(sc.Control)
            Next
        End Sub

        ''' <summary>Subitem that shows a control in its cell.</summary>
        Public Class ListViewSubControlItem
            Inherits WF.ListViewItem.ListViewSubItem

            Public Sub New(controlo As WF.Control)
                MyBase.New()
                Me.Control = controlo
            End Sub

            Public ReadOnly Property Control As WF.Control
        End Class

        ''' <summary>The subitems of a WebGUI item.</summary>
        Public Class ListViewSubItemCollection
            Implements IEnumerable

            Private ReadOnly _item As ListViewItem

            Friend Sub New(item As ListViewItem)
                _item = item
            End Sub

            Private ReadOnly Property Base As WF.ListViewItem.ListViewSubItemCollection
                Get
                    Return DirectCast(_item, WF.ListViewItem).SubItems
                End Get
            End Property

            Default Public ReadOnly Property Item(indice As Integer) As WF.ListViewItem.ListViewSubItem
                Get
                    ' As in WebGUI, a column with no subitem in this item gives Nothing (no exception).
                    If indice >= Base.Count Then Return Nothing
                    Return Base(indice)
                End Get
            End Property

            Public ReadOnly Property Count As Integer
                Get
                    Return Base.Count
                End Get
            End Property

            Public Function Add(texto As String) As WF.ListViewItem.ListViewSubItem
                If OcupaPrimeiro() Then
                    Base(0).Text = texto
                    Return Base(0)
                End If
                Return Base.Add(texto)
            End Function

            ''' <summary>The item was created without subitems and this is the first one, so it takes the first column.</summary>
            Private Function OcupaPrimeiro() As Boolean
                If Not _item._semSubItens Then Return False
                _item._semSubItens = False
                Return Base.Count = 1
            End Function

            ''' <summary>Adds a subitem with a control (check box, button, label...).</summary>
            Public Function Add(controlo As WF.Control) As ListViewSubControlItem
                Dim s As New ListViewSubControlItem(controlo)
                If OcupaPrimeiro() Then Base(0) = s Else Base.Add(s)
                Dim l = _item.Lista
                If l IsNot Nothing Then l.Acolhe(controlo)
                Return s
            End Function

            Public Sub AddRange(textos As String())
                If textos IsNot Nothing AndAlso textos.Length > 0 AndAlso OcupaPrimeiro() Then
                    Base(0).Text = textos(0)
                    textos = textos.Skip(1).ToArray()
                End If
                Base.AddRange(textos)
            End Sub

            Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
                Return Base.GetEnumerator()
            End Function
        End Class
    End Class

    ''' <summary>Item with a panel: the detail control, shown below the item when visible.</summary>
    Public Class ListViewPanelItem
        Inherits ListViewItem

        Public Sub New(painel As WF.Control, texto As String)
            MyBase.New(texto)
            Me.Panel = painel
        End Sub

        Public ReadOnly Property Panel As WF.Control
        ''' <summary>The item's text above its panel, when a previous panel covers the item's row.</summary>
        Friend Titulo As WF.Label

        Friend Overrides Sub Acolhe()
            MyBase.Acolhe()
            If Lista IsNot Nothing Then Lista.Acolhe(Panel, False)
        End Sub

        Friend Overrides Sub Liberta()
            MyBase.Liberta()
            If Panel IsNot Nothing AndAlso Panel.Parent IsNot Nothing Then Panel.Parent.Controls.Remove(Panel)
            If Titulo IsNot Nothing AndAlso Titulo.Parent IsNot Nothing Then Titulo.Parent.Controls.Remove(Titulo)
        End Sub
    End Class

    ''' <summary>List column. Type, ContentAlign and Image come from WebGUI.</summary>
    Public Class ColumnHeader
        Inherits WF.ColumnHeader

        Private _larguraVisivel As Integer = -1

        Public Property Type As ListViewColumnType
        Public Property ContentAlign As ExtendedHorizontalAlignment
        Public Property Image As ResourceHandle

        ''' <summary>A hidden column has zero width.</summary>
        Public Property Visible As Boolean
            Get
                Return _larguraVisivel < 0
            End Get
            Set(value As Boolean)
                If value = Visible Then Exit Property
                If value Then
                    Width = _larguraVisivel
                    _larguraVisivel = -1
                Else
                    _larguraVisivel = Width
                    Width = 0
                End If
            End Set
        End Property
    End Class

    Public Class ColumnClickEventArgs
        Inherits WF.ColumnClickEventArgs
        Public Sub New(coluna As Integer)
            MyBase.New(coluna)
        End Sub
    End Class

    Public Delegate Sub ColumnClickEventHandler(sender As Object, e As ColumnClickEventArgs)

End Namespace
