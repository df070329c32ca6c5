' Stand-in for Visual WebGUI (Gizmox) on System.Windows.Forms.
' The WebGUI grid, its columns, rows and styles, and the events with WebGUI arguments (raised from the
' WinForms On... methods, so that Handles clauses run on a real click).
Imports System.Drawing
Imports Gizmox.WebGUI.Common.Resources
Imports WF = System.Windows.Forms

Namespace Gizmox.WebGUI.Forms

    ''' <summary>Grid. New rows are of the WebGUI DataGridViewRow type (the row template).</summary>
    Partial Public Class DataGridView
        Inherits WF.DataGridView

        Public Sub New()
            MyBase.New()
            RowTemplate = New DataGridViewRow()
        End Sub

        ''' <summary>Rows per page in the browser. On the desktop the grid shows all rows with a scroll bar.</summary>
        Public Property ItemsPerPage As Integer
        ''' <summary>Browser paging (no effect on the desktop).</summary>
        Public Property UseInternalPaging As Boolean

        ''' <summary>Scroll bars. As the browser's grid, one with the vertical bar also scrolls sideways when its columns overflow.</summary>
        Public Shadows Property ScrollBars As ScrollBars
            Get
                ' The getter reports the WinForms grid's own setting, so after ScrollBars is set
                ' to Vertical it reads back as Both, not as the Vertical that was given.
                Return CType(CInt(MyBase.ScrollBars), ScrollBars)
            End Get
            Set(value As ScrollBars)
                MyBase.ScrollBars = If(value = ScrollBars.Vertical, WF.ScrollBars.Both, CType(CInt(value), WF.ScrollBars))
            End Set
        End Property

        Protected Overrides Function CreateRowsInstance() As WF.DataGridViewRowCollection
            Return New DataGridViewRowCollection(Me)
        End Function

        ''' <summary>The grid rows (WebGUI rows).</summary>
        Public Shadows ReadOnly Property Rows As DataGridViewRowCollection
            Get
                Return DirectCast(MyBase.Rows, DataGridViewRowCollection)
            End Get
        End Property

        Public Shadows ReadOnly Property CurrentRow As DataGridViewRow
            Get
                Return TryCast(MyBase.CurrentRow, DataGridViewRow)
            End Get
        End Property

        ''' <summary>Selection mode. WebGUI's column selection selects the whole row (in that mode the WinForms grid does not sort by column).</summary>
        Public Shadows Property SelectionMode As DataGridViewSelectionMode
            Get
                ' The getter reports the WinForms mode, so a grid given FullColumnSelect reads
                ' back FullRowSelect here, not the mode that was set.
                Return CType(CInt(MyBase.SelectionMode), DataGridViewSelectionMode)
            End Get
            Set(value As DataGridViewSelectionMode)
                If value = DataGridViewSelectionMode.FullColumnSelect Then value = DataGridViewSelectionMode.FullRowSelect
                MyBase.SelectionMode = CType(CInt(value), WF.DataGridViewSelectionMode)
            End Set
        End Property

        Public Shadows Event CellClick As DataGridViewCellEventHandler
        Public Shadows Event CellContentClick As DataGridViewCellEventHandler
        Public Shadows Event CellContentDoubleClick As DataGridViewCellEventHandler
        Public Shadows Event CellDoubleClick As DataGridViewCellEventHandler
        Public Shadows Event CellEndEdit As DataGridViewCellEventHandler
        Public Shadows Event CellValidated As DataGridViewCellEventHandler
        Public Shadows Event CellValueChanged As DataGridViewCellEventHandler
        Public Shadows Event CellBeginEdit As DataGridViewCellCancelEventHandler
        Public Shadows Event ColumnHeaderMouseClick As DataGridViewCellMouseEventHandler
        Public Shadows Event DataError As DataGridViewDataErrorEventHandler
        Public Shadows Event KeyPress As KeyPressEventHandler

        Private Shared Function Args(e As WF.DataGridViewCellEventArgs) As DataGridViewCellEventArgs
            Return New DataGridViewCellEventArgs(e.ColumnIndex, e.RowIndex)
        End Function

        Protected Overrides Sub OnCellClick(e As WF.DataGridViewCellEventArgs)
            MyBase.OnCellClick(e)
            RaiseEvent CellClick(Me, Args(e))
        End Sub

        Protected Overrides Sub OnCellContentClick(e As WF.DataGridViewCellEventArgs)
            MyBase.OnCellContentClick(e)
            ' As in WebGUI, a ticked check box holds its new value when the click is handled.
            If IsCurrentCellInEditMode AndAlso TypeOf CurrentCell Is WF.DataGridViewCheckBoxCell Then NotifyCurrentCellDirty(True) : CommitEdit(WF.DataGridViewDataErrorContexts.Commit)
            RaiseEvent CellContentClick(Me, Args(e))
        End Sub

        Protected Overrides Sub OnCellContentDoubleClick(e As WF.DataGridViewCellEventArgs)
            MyBase.OnCellContentDoubleClick(e)
            RaiseEvent CellContentDoubleClick(Me, Args(e))
        End Sub

        Protected Overrides Sub OnCellDoubleClick(e As WF.DataGridViewCellEventArgs)
            MyBase.OnCellDoubleClick(e)
            RaiseEvent CellDoubleClick(Me, Args(e))
        End Sub

        Protected Overrides Sub OnCellEndEdit(e As WF.DataGridViewCellEventArgs)
            MyBase.OnCellEndEdit(e)
            RaiseEvent CellEndEdit(Me, Args(e))
        End Sub

        Protected Overrides Sub OnCellValidated(e As WF.DataGridViewCellEventArgs)
            MyBase.OnCellValidated(e)
            RaiseEvent CellValidated(Me, Args(e))
        End Sub

        ''' <summary>Values the code sets on a whole row (Rows.Add, SetValues). As in WebGUI, no CellValueChanged.</summary>
        Friend ValoresDaLinha As Boolean

        Protected Overrides Sub OnCellValueChanged(e As WF.DataGridViewCellEventArgs)
            MyBase.OnCellValueChanged(e)
            If Not ValoresDaLinha Then RaiseEvent CellValueChanged(Me, Args(e))
        End Sub

        Protected Overrides Sub OnCellBeginEdit(e As WF.DataGridViewCellCancelEventArgs)
            MyBase.OnCellBeginEdit(e)
            Dim a As New DataGridViewCellCancelEventArgs(e.ColumnIndex, e.RowIndex) With {.Cancel = e.Cancel}
            RaiseEvent CellBeginEdit(Me, a)
            e.Cancel = a.Cancel
        End Sub

        Protected Overrides Sub OnColumnHeaderMouseClick(e As WF.DataGridViewCellMouseEventArgs)
            MyBase.OnColumnHeaderMouseClick(e)
            RaiseEvent ColumnHeaderMouseClick(Me, New DataGridViewCellMouseEventArgs(e.ColumnIndex, e.RowIndex, e.X, e.Y,
                New WF.MouseEventArgs(e.Button, e.Clicks, e.X, e.Y, e.Delta)))
        End Sub

        Protected Overrides Sub OnDataError(displayErrorDialogIfNoHandler As Boolean, e As WF.DataGridViewDataErrorEventArgs)
            Dim a As New DataGridViewDataErrorEventArgs(e.Exception, e.ColumnIndex, e.RowIndex, e.Context)
            RaiseEvent DataError(Me, a)
            e.Cancel = a.Cancel
            e.ThrowException = a.ThrowException
            MyBase.OnDataError(displayErrorDialogIfNoHandler AndAlso DataErrorEvent Is Nothing, e)
        End Sub

        Protected Overrides Sub OnKeyPress(e As WF.KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            Dim a As New KeyPressEventArgs(e.KeyChar)
            RaiseEvent KeyPress(Me, a)
            If a.Handled Then e.Handled = True
        End Sub
    End Class

    ''' <summary>Grid column. All WebGUI columns derive from it.</summary>
    Public Class DataGridViewColumn
        Inherits WF.DataGridViewColumn
        Implements DataGridViewBand

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(modelo As WF.DataGridViewCell)
            MyBase.New(modelo)
        End Sub

        Private Property Band_DefaultHeaderCellType As Type Implements DataGridViewBand.DefaultHeaderCellType
            Get
                Return DefaultHeaderCellType
            End Get
            Set(value As Type)
                DefaultHeaderCellType = value
            End Set
        End Property
    End Class

    ''' <summary>Text column (text box cells, sortable).</summary>
    Public Class DataGridViewTextBoxColumn
        Inherits DataGridViewColumn

        Public Sub New()
            MyBase.New(New WF.DataGridViewTextBoxCell())
            SortMode = WF.DataGridViewColumnSortMode.Automatic
        End Sub

        Public Property MaxInputLength As Integer
            Get
                Return DirectCast(CellTemplate, WF.DataGridViewTextBoxCell).MaxInputLength
            End Get
            Set(value As Integer)
                DirectCast(CellTemplate, WF.DataGridViewTextBoxCell).MaxInputLength = value
            End Set
        End Property
    End Class

    ''' <summary>Check box column.</summary>
    Public Class DataGridViewCheckBoxColumn
        Inherits DataGridViewColumn

        Public Sub New()
            MyBase.New(New WF.DataGridViewCheckBoxCell())
        End Sub
    End Class

    ''' <summary>Image column. Cells without a value show the column's Image.</summary>
    Public Class DataGridViewImageColumn
        Inherits DataGridViewColumn

        Private _imagem As ResourceHandle

        Public Sub New()
            MyBase.New(New CelulaImagem())
            DefaultCellStyle.NullValue = Nothing
        End Sub

        ''' <summary>Image cell that also shows a value given as a resource reference.</summary>
        Private Class CelulaImagem
            Inherits WF.DataGridViewImageCell

            Protected Overrides Function GetFormattedValue(value As Object, rowIndex As Integer, ByRef cellStyle As WF.DataGridViewCellStyle,
                                                           valueTypeConverter As ComponentModel.TypeConverter, formattedValueTypeConverter As ComponentModel.TypeConverter,
                                                           context As WF.DataGridViewDataErrorContexts) As Object
                Dim r = TryCast(value, ResourceHandle)
                If r IsNot Nothing Then Return r.Image
                Return MyBase.GetFormattedValue(value, rowIndex, cellStyle, valueTypeConverter, formattedValueTypeConverter, context)
            End Function

            ''' <summary>As in the browser, a click anywhere in the cell is a click on its image (WinForms counts only the image's own bounds).</summary>
            Protected Overrides Function GetContentBounds(graphics As Graphics, cellStyle As WF.DataGridViewCellStyle, rowIndex As Integer) As Rectangle
                Return New Rectangle(Point.Empty, Me.Size)
            End Function
        End Class

        Public Property Image As ResourceHandle
            Get
                Return _imagem
            End Get
            Set(value As ResourceHandle)
                _imagem = value
                DefaultCellStyle.NullValue = If(value Is Nothing, Nothing, value.Image)
            End Set
        End Property

        Public Property Description As String
    End Class

    ''' <summary>Combo box column.</summary>
    Public Class DataGridViewComboBoxColumn
        Inherits DataGridViewColumn

        Public Sub New()
            MyBase.New(New WF.DataGridViewComboBoxCell())
        End Sub

        Private ReadOnly Property Modelo As WF.DataGridViewComboBoxCell
            Get
                Return DirectCast(CellTemplate, WF.DataGridViewComboBoxCell)
            End Get
        End Property

        Public Property AutoComplete As Boolean
            Get
                Return Modelo.AutoComplete
            End Get
            Set(value As Boolean)
                Modelo.AutoComplete = value
            End Set
        End Property

        ''' <summary>Applies the change to the template and to existing cells.</summary>
        Private Sub Aplica(alteracao As Action(Of WF.DataGridViewComboBoxCell))
            alteracao(Modelo)
            If DataGridView Is Nothing OrElse Index < 0 Then Exit Sub
            For Each r As WF.DataGridViewRow In DataGridView.Rows
                Dim c = TryCast(r.Cells(Index), WF.DataGridViewComboBoxCell)
                If c IsNot Nothing Then alteracao(c)
            Next
        End Sub

        Public Property DataSource As Object
            Get
                Return Modelo.DataSource
            End Get
            Set(value As Object)
                Aplica(Sub(c) c.DataSource = value)
            End Set
        End Property

        Public Property DisplayMember As String
            Get
                Return Modelo.DisplayMember
            End Get
            Set(value As String)
                Aplica(Sub(c) c.DisplayMember = value)
            End Set
        End Property

        Public Property ValueMember As String
            Get
                Return Modelo.ValueMember
            End Get
            Set(value As String)
                Aplica(Sub(c) c.ValueMember = value)
            End Set
        End Property

        Public Property DropDownWidth As Integer
            Get
                Return Modelo.DropDownWidth
            End Get
            Set(value As Integer)
                Aplica(Sub(c) c.DropDownWidth = value)
            End Set
        End Property

        Public Property DisplayStyleForCurrentCellOnly As Boolean
            Get
                Return Modelo.DisplayStyleForCurrentCellOnly
            End Get
            Set(value As Boolean)
                Modelo.DisplayStyleForCurrentCellOnly = value
            End Set
        End Property
    End Class

    Public Class DataGridViewColumnHeaderCell
        Inherits WF.DataGridViewColumnHeaderCell
    End Class

    ''' <summary>Grid row (the row template of WebGUI grids).</summary>
    Public Class DataGridViewRow
        Inherits WF.DataGridViewRow
        Implements DataGridViewBand

        Public Overrides Function Clone() As Object
            Dim r = DirectCast(MyBase.Clone(), WF.DataGridViewRow)
            ' Mono hands every clone the template's style object; .NET gives each its own copy.
            r.DefaultCellStyle = New WF.DataGridViewCellStyle(r.DefaultCellStyle)
            If TypeOf r Is DataGridViewRow Then Return r
            ' The WinForms clone did not keep the type, so copy into a WebGUI row.
            Dim n As New DataGridViewRow() With {.Height = r.Height, .MinimumHeight = r.MinimumHeight, .Resizable = r.Resizable, .ReadOnly = r.ReadOnly, .DefaultCellStyle = r.DefaultCellStyle, .Tag = r.Tag}
            For Each c As WF.DataGridViewCell In r.Cells
                n.Cells.Add(DirectCast(c.Clone(), WF.DataGridViewCell))
            Next
            Return n
        End Function

        Public Shadows Function SetValues(ParamArray valores() As Object) As Boolean
            Dim g = TryCast(DataGridView, DataGridView)
            If g IsNot Nothing Then g.ValoresDaLinha = True
            Try
                Return MyBase.SetValues(valores)
            Finally
                If g IsNot Nothing Then g.ValoresDaLinha = False
            End Try
        End Function

        Private Property Band_DefaultHeaderCellType As Type Implements DataGridViewBand.DefaultHeaderCellType
            Get
                Return DefaultHeaderCellType
            End Get
            Set(value As Type)
                DefaultHeaderCellType = value
            End Set
        End Property
    End Class

    ''' <summary>The rows of a WebGUI grid. Each row is a WebGUI DataGridViewRow.</summary>
    Public Class DataGridViewRowCollection
        Inherits WF.DataGridViewRowCollection

        Private ReadOnly _grelha As WF.DataGridView

        Public Sub New(grelha As WF.DataGridView)
            MyBase.New(grelha)
            _grelha = grelha
        End Sub

        ''' <summary>New row with the values in column order. As in WebGUI, values beyond the columns are ignored.</summary>
        Public Overloads Function Add(ParamArray valores() As Object) As Integer
            If valores IsNot Nothing AndAlso _grelha IsNot Nothing AndAlso valores.Length > _grelha.Columns.Count Then
                ReDim Preserve valores(_grelha.Columns.Count - 1)
            End If
            Dim g = TryCast(_grelha, DataGridView)
            If g IsNot Nothing Then g.ValoresDaLinha = True
            Try
                Return MyBase.Add(valores)
            Finally
                If g IsNot Nothing Then g.ValoresDaLinha = False
            End Try
        End Function

        Default Public Shadows ReadOnly Property Item(indice As Integer) As DataGridViewRow
            Get
                Return DirectCast(MyBase.Item(indice), DataGridViewRow)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator
            Return DirectCast(Me, IEnumerable).GetEnumerator()
        End Function
    End Class

    Public Class DataGridViewCellStyle
        Inherits WF.DataGridViewCellStyle
    End Class

    Public Class DataGridViewCellEventArgs
        Inherits WF.DataGridViewCellEventArgs
        Public Sub New(coluna As Integer, linha As Integer)
            MyBase.New(coluna, linha)
        End Sub
    End Class

    Public Class DataGridViewCellCancelEventArgs
        Inherits WF.DataGridViewCellCancelEventArgs
        Public Sub New(coluna As Integer, linha As Integer)
            MyBase.New(coluna, linha)
        End Sub
    End Class

    Public Class DataGridViewCellMouseEventArgs
        Inherits WF.DataGridViewCellMouseEventArgs
        Public Sub New(coluna As Integer, linha As Integer, x As Integer, y As Integer, e As WF.MouseEventArgs)
            MyBase.New(coluna, linha, x, y, e)
        End Sub
    End Class

    Public Class DataGridViewDataErrorEventArgs
        Inherits WF.DataGridViewDataErrorEventArgs
        Public Sub New(excecao As Exception, coluna As Integer, linha As Integer, contexto As WF.DataGridViewDataErrorContexts)
            MyBase.New(excecao, coluna, linha, contexto)
        End Sub
    End Class

    Public Delegate Sub DataGridViewCellEventHandler(sender As Object, e As DataGridViewCellEventArgs)
    Public Delegate Sub DataGridViewCellCancelEventHandler(sender As Object, e As DataGridViewCellCancelEventArgs)
    Public Delegate Sub DataGridViewCellMouseEventHandler(sender As Object, e As DataGridViewCellMouseEventArgs)
    Public Delegate Sub DataGridViewDataErrorEventHandler(sender As Object, e As DataGridViewDataErrorEventArgs)

End Namespace
