' Stand-in for Visual WebGUI (Gizmox) on System.Windows.Forms.
' WebGUI members common to all controls, and the Control interface. Each interface member passes to the
' WinForms one: read-only members and calls once in the MembrosControl module, writable ones in each class.
Imports System.Drawing
Imports WF = System.Windows.Forms

Namespace Gizmox.WebGUI.Forms

    Partial Public Interface Control
        Property BorderColor As BorderColor
        Property Name As String
        Property Location As Point
        Property Left As Integer
        Property Size As Size
        Property TabIndex As Integer
    End Interface

    ''' <summary>
    ''' The Control interface members that only read or call the WinForms control. They are the same for all
    ''' controls, so they are here once. Writable properties are in each class below.
    ''' </summary>
    Public Module MembrosControl
        ''' <summary>
        ''' Each member of this module casts the interface to a WinForms control. An object that
        ''' implements Control without deriving from a WinForms control therefore throws
        ''' InvalidCastException here. In Visual WebGUI that cannot happen, because Control is the
        ''' base class itself and these members are its own.
        ''' </summary>
        <System.Runtime.CompilerServices.Extension>
        Public Function Controls(c As Control) As WF.Control.ControlCollection
            Return DirectCast(c, WF.Control).Controls
        End Function
        <System.Runtime.CompilerServices.Extension>
        Public Function HasChildren(c As Control) As Boolean
            Return DirectCast(c, WF.Control).HasChildren
        End Function
        <System.Runtime.CompilerServices.Extension>
        Public Sub SuspendLayout(c As Control)
            DirectCast(c, WF.Control).SuspendLayout()
        End Sub
        <System.Runtime.CompilerServices.Extension>
        Public Sub ResumeLayout(c As Control)
            DirectCast(c, WF.Control).ResumeLayout()
        End Sub
        <System.Runtime.CompilerServices.Extension>
        Public Sub ResumeLayout(c As Control, performLayout As Boolean)
            DirectCast(c, WF.Control).ResumeLayout(performLayout)
        End Sub
        <System.Runtime.CompilerServices.Extension>
        Public Sub Update(c As Control)
            DirectCast(c, WF.Control).Update()
        End Sub
        <System.Runtime.CompilerServices.Extension>
        Public Sub Dispose(c As Control)
            DirectCast(c, WF.Control).Dispose()
        End Sub
        ''' <summary>Removes the client actions in the browser. The desktop has none.</summary>
        <System.Runtime.CompilerServices.Extension>
        Public Sub UnregisterClientAction(c As Control)
        End Sub
    End Module

    Partial Public Class Form
        Implements Control

        ''' <summary>Dragging in the browser (no effect on the desktop).</summary>
        Public Property AllowDrag As Boolean Implements Component.AllowDrag
        ''' <summary>Names of the program's styles to apply to the control.</summary>
        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String

        Private _borderColor As BorderColor
        Private _borderWidth As BorderWidth

        ''' <summary>Border color (drawn by controls that paint themselves).</summary>
        Public Property BorderColor As BorderColor Implements Control.BorderColor
            Get
                Return _borderColor
            End Get
            Set(value As BorderColor)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Border width.</summary>
        Public Property BorderWidth As BorderWidth
            Get
                Return _borderWidth
            End Get
            Set(value As BorderWidth)
                _borderWidth = value
                Invalidate()
            End Set
        End Property

        Private Property Control_Name As String Implements Control.Name
            Get
                Return MyBase.Name
            End Get
            Set(value As String)
                MyBase.Name = value
            End Set
        End Property
        Private Property Control_Location As Point Implements Control.Location
            Get
                Return MyBase.Location
            End Get
            Set(value As Point)
                MyBase.Location = value
            End Set
        End Property
        Private Property Control_Left As Integer Implements Control.Left
            Get
                Return MyBase.Left
            End Get
            Set(value As Integer)
                MyBase.Left = value
            End Set
        End Property
        Private Property Control_Size As Size Implements Control.Size
            Get
                Return MyBase.Size
            End Get
            Set(value As Size)
                MyBase.Size = value
            End Set
        End Property
        Private Property Control_TabIndex As Integer Implements Control.TabIndex
            Get
                Return MyBase.TabIndex
            End Get
            Set(value As Integer)
                MyBase.TabIndex = value
            End Set
        End Property
    End Class

    Partial Public Class UserControl
        Implements Control

        ''' <summary>Dragging in the browser (no effect on the desktop).</summary>
        Public Property AllowDrag As Boolean Implements Component.AllowDrag
        ''' <summary>Names of the program's styles to apply to the control.</summary>
        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String

        Private _borderColor As BorderColor
        Private _borderWidth As BorderWidth

        ''' <summary>Border color (drawn by controls that paint themselves).</summary>
        Public Property BorderColor As BorderColor Implements Control.BorderColor
            Get
                Return _borderColor
            End Get
            Set(value As BorderColor)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Border width.</summary>
        Public Property BorderWidth As BorderWidth
            Get
                Return _borderWidth
            End Get
            Set(value As BorderWidth)
                _borderWidth = value
                Invalidate()
            End Set
        End Property

        Private Property Control_Name As String Implements Control.Name
            Get
                Return MyBase.Name
            End Get
            Set(value As String)
                MyBase.Name = value
            End Set
        End Property
        Private Property Control_Location As Point Implements Control.Location
            Get
                Return MyBase.Location
            End Get
            Set(value As Point)
                MyBase.Location = value
            End Set
        End Property
        Private Property Control_Left As Integer Implements Control.Left
            Get
                Return MyBase.Left
            End Get
            Set(value As Integer)
                MyBase.Left = value
            End Set
        End Property
        Private Property Control_Size As Size Implements Control.Size
            Get
                Return MyBase.Size
            End Get
            Set(value As Size)
                MyBase.Size = value
            End Set
        End Property
        Private Property Control_TabIndex As Integer Implements Control.TabIndex
            Get
                Return MyBase.TabIndex
            End Get
            Set(value As Integer)
                MyBase.TabIndex = value
            End Set
        End Property
    End Class

    Partial Public Class Button
        Implements Control

        ''' <summary>Dragging in the browser (no effect on the desktop).</summary>
        Public Property AllowDrag As Boolean Implements Component.AllowDrag
        ''' <summary>Names of the program's styles to apply to the control.</summary>
        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String

        Private _borderColor As BorderColor
        Private _borderWidth As BorderWidth

        ''' <summary>Border color (drawn by controls that paint themselves).</summary>
        Public Property BorderColor As BorderColor Implements Control.BorderColor
            Get
                Return _borderColor
            End Get
            Set(value As BorderColor)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Border width.</summary>
        Public Property BorderWidth As BorderWidth
            Get
                Return _borderWidth
            End Get
            Set(value As BorderWidth)
                _borderWidth = value
                Invalidate()
            End Set
        End Property

        Private Property Control_Name As String Implements Control.Name
            Get
                Return MyBase.Name
            End Get
            Set(value As String)
                MyBase.Name = value
            End Set
        End Property
        Private Property Control_Location As Point Implements Control.Location
            Get
                Return MyBase.Location
            End Get
            Set(value As Point)
                MyBase.Location = value
            End Set
        End Property
        Private Property Control_Left As Integer Implements Control.Left
            Get
                Return MyBase.Left
            End Get
            Set(value As Integer)
                MyBase.Left = value
            End Set
        End Property
        Private Property Control_Size As Size Implements Control.Size
            Get
                Return MyBase.Size
            End Get
            Set(value As Size)
                MyBase.Size = value
            End Set
        End Property
        Private Property Control_TabIndex As Integer Implements Control.TabIndex
            Get
                Return MyBase.TabIndex
            End Get
            Set(value As Integer)
                MyBase.TabIndex = value
            End Set
        End Property
    End Class

    Partial Public Class Label
        Implements Control

        ''' <summary>Dragging in the browser (no effect on the desktop).</summary>
        Public Property AllowDrag As Boolean Implements Component.AllowDrag
        ''' <summary>Names of the program's styles to apply to the control.</summary>
        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String

        Private _borderColor As BorderColor
        Private _borderWidth As BorderWidth

        ''' <summary>Border color (drawn by controls that paint themselves).</summary>
        Public Property BorderColor As BorderColor Implements Control.BorderColor
            Get
                Return _borderColor
            End Get
            Set(value As BorderColor)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Border width.</summary>
        Public Property BorderWidth As BorderWidth
            Get
                Return _borderWidth
            End Get
            Set(value As BorderWidth)
                _borderWidth = value
                Invalidate()
            End Set
        End Property

        Private Property Control_Name As String Implements Control.Name
            Get
                Return MyBase.Name
            End Get
            Set(value As String)
                MyBase.Name = value
            End Set
        End Property
        Private Property Control_Location As Point Implements Control.Location
            Get
                Return MyBase.Location
            End Get
            Set(value As Point)
                MyBase.Location = value
            End Set
        End Property
        Private Property Control_Left As Integer Implements Control.Left
            Get
                Return MyBase.Left
            End Get
            Set(value As Integer)
                MyBase.Left = value
            End Set
        End Property
        Private Property Control_Size As Size Implements Control.Size
            Get
                Return MyBase.Size
            End Get
            Set(value As Size)
                MyBase.Size = value
            End Set
        End Property
        Private Property Control_TabIndex As Integer Implements Control.TabIndex
            Get
                Return MyBase.TabIndex
            End Get
            Set(value As Integer)
                MyBase.TabIndex = value
            End Set
        End Property
    End Class

    Partial Public Class TextBox
        Implements Control

        ''' <summary>Dragging in the browser (no effect on the desktop).</summary>
        Public Property AllowDrag As Boolean Implements Component.AllowDrag
        ''' <summary>Names of the program's styles to apply to the control.</summary>
        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String

        Private _borderColor As BorderColor
        Private _borderWidth As BorderWidth

        ''' <summary>Border color (drawn by controls that paint themselves).</summary>
        Public Property BorderColor As BorderColor Implements Control.BorderColor
            Get
                Return _borderColor
            End Get
            Set(value As BorderColor)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Border width.</summary>
        Public Property BorderWidth As BorderWidth
            Get
                Return _borderWidth
            End Get
            Set(value As BorderWidth)
                _borderWidth = value
                Invalidate()
            End Set
        End Property

        Private Property Control_Name As String Implements Control.Name
            Get
                Return MyBase.Name
            End Get
            Set(value As String)
                MyBase.Name = value
            End Set
        End Property
        Private Property Control_Location As Point Implements Control.Location
            Get
                Return MyBase.Location
            End Get
            Set(value As Point)
                MyBase.Location = value
            End Set
        End Property
        Private Property Control_Left As Integer Implements Control.Left
            Get
                Return MyBase.Left
            End Get
            Set(value As Integer)
                MyBase.Left = value
            End Set
        End Property
        Private Property Control_Size As Size Implements Control.Size
            Get
                Return MyBase.Size
            End Get
            Set(value As Size)
                MyBase.Size = value
            End Set
        End Property
        Private Property Control_TabIndex As Integer Implements Control.TabIndex
            Get
                Return MyBase.TabIndex
            End Get
            Set(value As Integer)
                MyBase.TabIndex = value
            End Set
        End Property
    End Class

    Partial Public Class MaskedTextBox
        Implements Control

        ''' <summary>Dragging in the browser (no effect on the desktop).</summary>
        Public Property AllowDrag As Boolean Implements Component.AllowDrag
        ''' <summary>Names of the program's styles to apply to the control.</summary>
        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String

        Private _borderColor As BorderColor
        Private _borderWidth As BorderWidth

        ''' <summary>Border color (drawn by controls that paint themselves).</summary>
        Public Property BorderColor As BorderColor Implements Control.BorderColor
            Get
                Return _borderColor
            End Get
            Set(value As BorderColor)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Border width.</summary>
        Public Property BorderWidth As BorderWidth
            Get
                Return _borderWidth
            End Get
            Set(value As BorderWidth)
                _borderWidth = value
                Invalidate()
            End Set
        End Property

        Private Property Control_Name As String Implements Control.Name
            Get
                Return MyBase.Name
            End Get
            Set(value As String)
                MyBase.Name = value
            End Set
        End Property
        Private Property Control_Location As Point Implements Control.Location
            Get
                Return MyBase.Location
            End Get
            Set(value As Point)
                MyBase.Location = value
            End Set
        End Property
        Private Property Control_Left As Integer Implements Control.Left
            Get
                Return MyBase.Left
            End Get
            Set(value As Integer)
                MyBase.Left = value
            End Set
        End Property
        Private Property Control_Size As Size Implements Control.Size
            Get
                Return MyBase.Size
            End Get
            Set(value As Size)
                MyBase.Size = value
            End Set
        End Property
        Private Property Control_TabIndex As Integer Implements Control.TabIndex
            Get
                Return MyBase.TabIndex
            End Get
            Set(value As Integer)
                MyBase.TabIndex = value
            End Set
        End Property
    End Class

    Partial Public Class ComboBox
        Implements Control

        ''' <summary>Dragging in the browser (no effect on the desktop).</summary>
        Public Property AllowDrag As Boolean Implements Component.AllowDrag
        ''' <summary>Names of the program's styles to apply to the control.</summary>
        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String

        Private _borderColor As BorderColor
        Private _borderWidth As BorderWidth

        ''' <summary>Border color (drawn by controls that paint themselves).</summary>
        Public Property BorderColor As BorderColor Implements Control.BorderColor
            Get
                Return _borderColor
            End Get
            Set(value As BorderColor)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Border width.</summary>
        Public Property BorderWidth As BorderWidth
            Get
                Return _borderWidth
            End Get
            Set(value As BorderWidth)
                _borderWidth = value
                Invalidate()
            End Set
        End Property

        Private Property Control_Name As String Implements Control.Name
            Get
                Return MyBase.Name
            End Get
            Set(value As String)
                MyBase.Name = value
            End Set
        End Property
        Private Property Control_Location As Point Implements Control.Location
            Get
                Return MyBase.Location
            End Get
            Set(value As Point)
                MyBase.Location = value
            End Set
        End Property
        Private Property Control_Left As Integer Implements Control.Left
            Get
                Return MyBase.Left
            End Get
            Set(value As Integer)
                MyBase.Left = value
            End Set
        End Property
        Private Property Control_Size As Size Implements Control.Size
            Get
                Return MyBase.Size
            End Get
            Set(value As Size)
                MyBase.Size = value
            End Set
        End Property
        Private Property Control_TabIndex As Integer Implements Control.TabIndex
            Get
                Return MyBase.TabIndex
            End Get
            Set(value As Integer)
                MyBase.TabIndex = value
            End Set
        End Property
    End Class

    Partial Public Class CheckBox
        Implements Control

        ''' <summary>Dragging in the browser (no effect on the desktop).</summary>
        Public Property AllowDrag As Boolean Implements Component.AllowDrag
        ''' <summary>Names of the program's styles to apply to the control.</summary>
        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String

        Private _borderColor As BorderColor
        Private _borderWidth As BorderWidth

        ''' <summary>Border color (drawn by controls that paint themselves).</summary>
        Public Property BorderColor As BorderColor Implements Control.BorderColor
            Get
                Return _borderColor
            End Get
            Set(value As BorderColor)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Border width.</summary>
        Public Property BorderWidth As BorderWidth
            Get
                Return _borderWidth
            End Get
            Set(value As BorderWidth)
                _borderWidth = value
                Invalidate()
            End Set
        End Property

        Private Property Control_Name As String Implements Control.Name
            Get
                Return MyBase.Name
            End Get
            Set(value As String)
                MyBase.Name = value
            End Set
        End Property
        Private Property Control_Location As Point Implements Control.Location
            Get
                Return MyBase.Location
            End Get
            Set(value As Point)
                MyBase.Location = value
            End Set
        End Property
        Private Property Control_Left As Integer Implements Control.Left
            Get
                Return MyBase.Left
            End Get
            Set(value As Integer)
                MyBase.Left = value
            End Set
        End Property
        Private Property Control_Size As Size Implements Control.Size
            Get
                Return MyBase.Size
            End Get
            Set(value As Size)
                MyBase.Size = value
            End Set
        End Property
        Private Property Control_TabIndex As Integer Implements Control.TabIndex
            Get
                Return MyBase.TabIndex
            End Get
            Set(value As Integer)
                MyBase.TabIndex = value
            End Set
        End Property
    End Class

    Partial Public Class CheckedListBox
        Implements Control

        ''' <summary>Dragging in the browser (no effect on the desktop).</summary>
        Public Property AllowDrag As Boolean Implements Component.AllowDrag
        ''' <summary>Names of the program's styles to apply to the control.</summary>
        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String

        Private _borderColor As BorderColor
        Private _borderWidth As BorderWidth

        ''' <summary>Border color (drawn by controls that paint themselves).</summary>
        Public Property BorderColor As BorderColor Implements Control.BorderColor
            Get
                Return _borderColor
            End Get
            Set(value As BorderColor)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Border width.</summary>
        Public Property BorderWidth As BorderWidth
            Get
                Return _borderWidth
            End Get
            Set(value As BorderWidth)
                _borderWidth = value
                Invalidate()
            End Set
        End Property

        Private Property Control_Name As String Implements Control.Name
            Get
                Return MyBase.Name
            End Get
            Set(value As String)
                MyBase.Name = value
            End Set
        End Property
        Private Property Control_Location As Point Implements Control.Location
            Get
                Return MyBase.Location
            End Get
            Set(value As Point)
                MyBase.Location = value
            End Set
        End Property
        Private Property Control_Left As Integer Implements Control.Left
            Get
                Return MyBase.Left
            End Get
            Set(value As Integer)
                MyBase.Left = value
            End Set
        End Property
        Private Property Control_Size As Size Implements Control.Size
            Get
                Return MyBase.Size
            End Get
            Set(value As Size)
                MyBase.Size = value
            End Set
        End Property
        Private Property Control_TabIndex As Integer Implements Control.TabIndex
            Get
                Return MyBase.TabIndex
            End Get
            Set(value As Integer)
                MyBase.TabIndex = value
            End Set
        End Property
    End Class

    Partial Public Class RadioButton
        Implements Control

        ''' <summary>Dragging in the browser (no effect on the desktop).</summary>
        Public Property AllowDrag As Boolean Implements Component.AllowDrag
        ''' <summary>Names of the program's styles to apply to the control.</summary>
        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String

        Private _borderColor As BorderColor
        Private _borderWidth As BorderWidth

        ''' <summary>Border color (drawn by controls that paint themselves).</summary>
        Public Property BorderColor As BorderColor Implements Control.BorderColor
            Get
                Return _borderColor
            End Get
            Set(value As BorderColor)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Border width.</summary>
        Public Property BorderWidth As BorderWidth
            Get
                Return _borderWidth
            End Get
            Set(value As BorderWidth)
                _borderWidth = value
                Invalidate()
            End Set
        End Property

        Private Property Control_Name As String Implements Control.Name
            Get
                Return MyBase.Name
            End Get
            Set(value As String)
                MyBase.Name = value
            End Set
        End Property
        Private Property Control_Location As Point Implements Control.Location
            Get
                Return MyBase.Location
            End Get
            Set(value As Point)
                MyBase.Location = value
            End Set
        End Property
        Private Property Control_Left As Integer Implements Control.Left
            Get
                Return MyBase.Left
            End Get
            Set(value As Integer)
                MyBase.Left = value
            End Set
        End Property
        Private Property Control_Size As Size Implements Control.Size
            Get
                Return MyBase.Size
            End Get
            Set(value As Size)
                MyBase.Size = value
            End Set
        End Property
        Private Property Control_TabIndex As Integer Implements Control.TabIndex
            Get
                Return MyBase.TabIndex
            End Get
            Set(value As Integer)
                MyBase.TabIndex = value
            End Set
        End Property
    End Class

    Partial Public Class GroupBox
        Implements Control

        ''' <summary>Dragging in the browser (no effect on the desktop).</summary>
        Public Property AllowDrag As Boolean Implements Component.AllowDrag
        ''' <summary>Names of the program's styles to apply to the control.</summary>
        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String

        Private _borderColor As BorderColor
        Private _borderWidth As BorderWidth

        ''' <summary>Border color (drawn by controls that paint themselves).</summary>
        Public Property BorderColor As BorderColor Implements Control.BorderColor
            Get
                Return _borderColor
            End Get
            Set(value As BorderColor)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Border width.</summary>
        Public Property BorderWidth As BorderWidth
            Get
                Return _borderWidth
            End Get
            Set(value As BorderWidth)
                _borderWidth = value
                Invalidate()
            End Set
        End Property

        Private Property Control_Name As String Implements Control.Name
            Get
                Return MyBase.Name
            End Get
            Set(value As String)
                MyBase.Name = value
            End Set
        End Property
        Private Property Control_Location As Point Implements Control.Location
            Get
                Return MyBase.Location
            End Get
            Set(value As Point)
                MyBase.Location = value
            End Set
        End Property
        Private Property Control_Left As Integer Implements Control.Left
            Get
                Return MyBase.Left
            End Get
            Set(value As Integer)
                MyBase.Left = value
            End Set
        End Property
        Private Property Control_Size As Size Implements Control.Size
            Get
                Return MyBase.Size
            End Get
            Set(value As Size)
                MyBase.Size = value
            End Set
        End Property
        Private Property Control_TabIndex As Integer Implements Control.TabIndex
            Get
                Return MyBase.TabIndex
            End Get
            Set(value As Integer)
                MyBase.TabIndex = value
            End Set
        End Property
    End Class

    Partial Public Class Panel
        Implements Control

        ''' <summary>Dragging in the browser (no effect on the desktop).</summary>
        Public Property AllowDrag As Boolean Implements Component.AllowDrag
        ''' <summary>Names of the program's styles to apply to the control.</summary>
        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String

        Private _borderColor As BorderColor
        Private _borderWidth As BorderWidth

        ''' <summary>Border color (drawn by controls that paint themselves).</summary>
        Public Property BorderColor As BorderColor Implements Control.BorderColor
            Get
                Return _borderColor
            End Get
            Set(value As BorderColor)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Border width.</summary>
        Public Property BorderWidth As BorderWidth
            Get
                Return _borderWidth
            End Get
            Set(value As BorderWidth)
                _borderWidth = value
                Invalidate()
            End Set
        End Property

        Private Property Control_Name As String Implements Control.Name
            Get
                Return MyBase.Name
            End Get
            Set(value As String)
                MyBase.Name = value
            End Set
        End Property
        Private Property Control_Location As Point Implements Control.Location
            Get
                Return MyBase.Location
            End Get
            Set(value As Point)
                MyBase.Location = value
            End Set
        End Property
        Private Property Control_Left As Integer Implements Control.Left
            Get
                Return MyBase.Left
            End Get
            Set(value As Integer)
                MyBase.Left = value
            End Set
        End Property
        Private Property Control_Size As Size Implements Control.Size
            Get
                Return MyBase.Size
            End Get
            Set(value As Size)
                MyBase.Size = value
            End Set
        End Property
        Private Property Control_TabIndex As Integer Implements Control.TabIndex
            Get
                Return MyBase.TabIndex
            End Get
            Set(value As Integer)
                MyBase.TabIndex = value
            End Set
        End Property
    End Class

    Partial Public Class FlowLayoutPanel
        Implements Control

        ''' <summary>Dragging in the browser (no effect on the desktop).</summary>
        Public Property AllowDrag As Boolean Implements Component.AllowDrag
        ''' <summary>Names of the program's styles to apply to the control.</summary>
        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String

        Private _borderColor As BorderColor
        Private _borderWidth As BorderWidth

        ''' <summary>Border color (drawn by controls that paint themselves).</summary>
        Public Property BorderColor As BorderColor Implements Control.BorderColor
            Get
                Return _borderColor
            End Get
            Set(value As BorderColor)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Border width.</summary>
        Public Property BorderWidth As BorderWidth
            Get
                Return _borderWidth
            End Get
            Set(value As BorderWidth)
                _borderWidth = value
                Invalidate()
            End Set
        End Property

        Private Property Control_Name As String Implements Control.Name
            Get
                Return MyBase.Name
            End Get
            Set(value As String)
                MyBase.Name = value
            End Set
        End Property
        Private Property Control_Location As Point Implements Control.Location
            Get
                Return MyBase.Location
            End Get
            Set(value As Point)
                MyBase.Location = value
            End Set
        End Property
        Private Property Control_Left As Integer Implements Control.Left
            Get
                Return MyBase.Left
            End Get
            Set(value As Integer)
                MyBase.Left = value
            End Set
        End Property
        Private Property Control_Size As Size Implements Control.Size
            Get
                Return MyBase.Size
            End Get
            Set(value As Size)
                MyBase.Size = value
            End Set
        End Property
        Private Property Control_TabIndex As Integer Implements Control.TabIndex
            Get
                Return MyBase.TabIndex
            End Get
            Set(value As Integer)
                MyBase.TabIndex = value
            End Set
        End Property
    End Class

    Partial Public Class SplitContainer
        Implements Control

        ''' <summary>Dragging in the browser (no effect on the desktop).</summary>
        Public Property AllowDrag As Boolean Implements Component.AllowDrag
        ''' <summary>Names of the program's styles to apply to the control.</summary>
        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String

        Private _borderColor As BorderColor
        Private _borderWidth As BorderWidth

        ''' <summary>Border color (drawn by controls that paint themselves).</summary>
        Public Property BorderColor As BorderColor Implements Control.BorderColor
            Get
                Return _borderColor
            End Get
            Set(value As BorderColor)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Border width.</summary>
        Public Property BorderWidth As BorderWidth
            Get
                Return _borderWidth
            End Get
            Set(value As BorderWidth)
                _borderWidth = value
                Invalidate()
            End Set
        End Property

        Private Property Control_Name As String Implements Control.Name
            Get
                Return MyBase.Name
            End Get
            Set(value As String)
                MyBase.Name = value
            End Set
        End Property
        Private Property Control_Location As Point Implements Control.Location
            Get
                Return MyBase.Location
            End Get
            Set(value As Point)
                MyBase.Location = value
            End Set
        End Property
        Private Property Control_Left As Integer Implements Control.Left
            Get
                Return MyBase.Left
            End Get
            Set(value As Integer)
                MyBase.Left = value
            End Set
        End Property
        Private Property Control_Size As Size Implements Control.Size
            Get
                Return MyBase.Size
            End Get
            Set(value As Size)
                MyBase.Size = value
            End Set
        End Property
        Private Property Control_TabIndex As Integer Implements Control.TabIndex
            Get
                Return MyBase.TabIndex
            End Get
            Set(value As Integer)
                MyBase.TabIndex = value
            End Set
        End Property
    End Class

    Partial Public Class TabControl
        Implements Control

        ''' <summary>Dragging in the browser (no effect on the desktop).</summary>
        Public Property AllowDrag As Boolean Implements Component.AllowDrag
        ''' <summary>Names of the program's styles to apply to the control.</summary>
        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String

        Private _borderColor As BorderColor
        Private _borderWidth As BorderWidth

        ''' <summary>Border color (drawn by controls that paint themselves).</summary>
        Public Property BorderColor As BorderColor Implements Control.BorderColor
            Get
                Return _borderColor
            End Get
            Set(value As BorderColor)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Border width.</summary>
        Public Property BorderWidth As BorderWidth
            Get
                Return _borderWidth
            End Get
            Set(value As BorderWidth)
                _borderWidth = value
                Invalidate()
            End Set
        End Property

        Private Property Control_Name As String Implements Control.Name
            Get
                Return MyBase.Name
            End Get
            Set(value As String)
                MyBase.Name = value
            End Set
        End Property
        Private Property Control_Location As Point Implements Control.Location
            Get
                Return MyBase.Location
            End Get
            Set(value As Point)
                MyBase.Location = value
            End Set
        End Property
        Private Property Control_Left As Integer Implements Control.Left
            Get
                Return MyBase.Left
            End Get
            Set(value As Integer)
                MyBase.Left = value
            End Set
        End Property
        Private Property Control_Size As Size Implements Control.Size
            Get
                Return MyBase.Size
            End Get
            Set(value As Size)
                MyBase.Size = value
            End Set
        End Property
        Private Property Control_TabIndex As Integer Implements Control.TabIndex
            Get
                Return MyBase.TabIndex
            End Get
            Set(value As Integer)
                MyBase.TabIndex = value
            End Set
        End Property
    End Class

    Partial Public Class TabPage
        Implements Control

        ''' <summary>Dragging in the browser (no effect on the desktop).</summary>
        Public Property AllowDrag As Boolean Implements Component.AllowDrag
        ''' <summary>Names of the program's styles to apply to the control.</summary>
        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String

        Private _borderColor As BorderColor
        Private _borderWidth As BorderWidth

        ''' <summary>Border color (drawn by controls that paint themselves).</summary>
        Public Property BorderColor As BorderColor Implements Control.BorderColor
            Get
                Return _borderColor
            End Get
            Set(value As BorderColor)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Border width.</summary>
        Public Property BorderWidth As BorderWidth
            Get
                Return _borderWidth
            End Get
            Set(value As BorderWidth)
                _borderWidth = value
                Invalidate()
            End Set
        End Property

        Private Property Control_Name As String Implements Control.Name
            Get
                Return MyBase.Name
            End Get
            Set(value As String)
                MyBase.Name = value
            End Set
        End Property
        Private Property Control_Location As Point Implements Control.Location
            Get
                Return MyBase.Location
            End Get
            Set(value As Point)
                MyBase.Location = value
            End Set
        End Property
        Private Property Control_Left As Integer Implements Control.Left
            Get
                Return MyBase.Left
            End Get
            Set(value As Integer)
                MyBase.Left = value
            End Set
        End Property
        Private Property Control_Size As Size Implements Control.Size
            Get
                Return MyBase.Size
            End Get
            Set(value As Size)
                MyBase.Size = value
            End Set
        End Property
        Private Property Control_TabIndex As Integer Implements Control.TabIndex
            Get
                Return MyBase.TabIndex
            End Get
            Set(value As Integer)
                MyBase.TabIndex = value
            End Set
        End Property
    End Class

    Partial Public Class DateTimePicker
        Implements Control

        ''' <summary>Dragging in the browser (no effect on the desktop).</summary>
        Public Property AllowDrag As Boolean Implements Component.AllowDrag
        ''' <summary>Names of the program's styles to apply to the control.</summary>
        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String

        Private _borderColor As BorderColor
        Private _borderWidth As BorderWidth

        ''' <summary>Border color (drawn by controls that paint themselves).</summary>
        Public Property BorderColor As BorderColor Implements Control.BorderColor
            Get
                Return _borderColor
            End Get
            Set(value As BorderColor)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Border width.</summary>
        Public Property BorderWidth As BorderWidth
            Get
                Return _borderWidth
            End Get
            Set(value As BorderWidth)
                _borderWidth = value
                Invalidate()
            End Set
        End Property

        Private Property Control_Name As String Implements Control.Name
            Get
                Return MyBase.Name
            End Get
            Set(value As String)
                MyBase.Name = value
            End Set
        End Property
        Private Property Control_Location As Point Implements Control.Location
            Get
                Return MyBase.Location
            End Get
            Set(value As Point)
                MyBase.Location = value
            End Set
        End Property
        Private Property Control_Left As Integer Implements Control.Left
            Get
                Return MyBase.Left
            End Get
            Set(value As Integer)
                MyBase.Left = value
            End Set
        End Property
        Private Property Control_Size As Size Implements Control.Size
            Get
                Return MyBase.Size
            End Get
            Set(value As Size)
                MyBase.Size = value
            End Set
        End Property
        Private Property Control_TabIndex As Integer Implements Control.TabIndex
            Get
                Return MyBase.TabIndex
            End Get
            Set(value As Integer)
                MyBase.TabIndex = value
            End Set
        End Property
    End Class

    Partial Public Class NumericUpDown
        Implements Control

        ''' <summary>Dragging in the browser (no effect on the desktop).</summary>
        Public Property AllowDrag As Boolean Implements Component.AllowDrag
        ''' <summary>Names of the program's styles to apply to the control.</summary>
        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String

        Private _borderColor As BorderColor
        Private _borderWidth As BorderWidth

        ''' <summary>Border color (drawn by controls that paint themselves).</summary>
        Public Property BorderColor As BorderColor Implements Control.BorderColor
            Get
                Return _borderColor
            End Get
            Set(value As BorderColor)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Border width.</summary>
        Public Property BorderWidth As BorderWidth
            Get
                Return _borderWidth
            End Get
            Set(value As BorderWidth)
                _borderWidth = value
                Invalidate()
            End Set
        End Property

        Private Property Control_Name As String Implements Control.Name
            Get
                Return MyBase.Name
            End Get
            Set(value As String)
                MyBase.Name = value
            End Set
        End Property
        Private Property Control_Location As Point Implements Control.Location
            Get
                Return MyBase.Location
            End Get
            Set(value As Point)
                MyBase.Location = value
            End Set
        End Property
        Private Property Control_Left As Integer Implements Control.Left
            Get
                Return MyBase.Left
            End Get
            Set(value As Integer)
                MyBase.Left = value
            End Set
        End Property
        Private Property Control_Size As Size Implements Control.Size
            Get
                Return MyBase.Size
            End Get
            Set(value As Size)
                MyBase.Size = value
            End Set
        End Property
        Private Property Control_TabIndex As Integer Implements Control.TabIndex
            Get
                Return MyBase.TabIndex
            End Get
            Set(value As Integer)
                MyBase.TabIndex = value
            End Set
        End Property
    End Class

    Partial Public Class DataGridView
        Implements Control

        ''' <summary>Dragging in the browser (no effect on the desktop).</summary>
        Public Property AllowDrag As Boolean Implements Component.AllowDrag
        ''' <summary>Names of the program's styles to apply to the control.</summary>
        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String

        Private _borderColor As BorderColor
        Private _borderWidth As BorderWidth

        ''' <summary>Border color (drawn by controls that paint themselves).</summary>
        Public Property BorderColor As BorderColor Implements Control.BorderColor
            Get
                Return _borderColor
            End Get
            Set(value As BorderColor)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Border width.</summary>
        Public Property BorderWidth As BorderWidth
            Get
                Return _borderWidth
            End Get
            Set(value As BorderWidth)
                _borderWidth = value
                Invalidate()
            End Set
        End Property

        Private Property Control_Name As String Implements Control.Name
            Get
                Return MyBase.Name
            End Get
            Set(value As String)
                MyBase.Name = value
            End Set
        End Property
        Private Property Control_Location As Point Implements Control.Location
            Get
                Return MyBase.Location
            End Get
            Set(value As Point)
                MyBase.Location = value
            End Set
        End Property
        Private Property Control_Left As Integer Implements Control.Left
            Get
                Return MyBase.Left
            End Get
            Set(value As Integer)
                MyBase.Left = value
            End Set
        End Property
        Private Property Control_Size As Size Implements Control.Size
            Get
                Return MyBase.Size
            End Get
            Set(value As Size)
                MyBase.Size = value
            End Set
        End Property
        Private Property Control_TabIndex As Integer Implements Control.TabIndex
            Get
                Return MyBase.TabIndex
            End Get
            Set(value As Integer)
                MyBase.TabIndex = value
            End Set
        End Property
    End Class

    Partial Public Class ListView
        Implements Control

        ''' <summary>Dragging in the browser (no effect on the desktop).</summary>
        Public Property AllowDrag As Boolean Implements Component.AllowDrag
        ''' <summary>Names of the program's styles to apply to the control.</summary>
        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String

        Private _borderColor As BorderColor
        Private _borderWidth As BorderWidth

        ''' <summary>Border color (drawn by controls that paint themselves).</summary>
        Public Property BorderColor As BorderColor Implements Control.BorderColor
            Get
                Return _borderColor
            End Get
            Set(value As BorderColor)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Border width.</summary>
        Public Property BorderWidth As BorderWidth
            Get
                Return _borderWidth
            End Get
            Set(value As BorderWidth)
                _borderWidth = value
                Invalidate()
            End Set
        End Property

        Private Property Control_Name As String Implements Control.Name
            Get
                Return MyBase.Name
            End Get
            Set(value As String)
                MyBase.Name = value
            End Set
        End Property
        Private Property Control_Location As Point Implements Control.Location
            Get
                Return MyBase.Location
            End Get
            Set(value As Point)
                MyBase.Location = value
            End Set
        End Property
        Private Property Control_Left As Integer Implements Control.Left
            Get
                Return MyBase.Left
            End Get
            Set(value As Integer)
                MyBase.Left = value
            End Set
        End Property
        Private Property Control_Size As Size Implements Control.Size
            Get
                Return MyBase.Size
            End Get
            Set(value As Size)
                MyBase.Size = value
            End Set
        End Property
        Private Property Control_TabIndex As Integer Implements Control.TabIndex
            Get
                Return MyBase.TabIndex
            End Get
            Set(value As Integer)
                MyBase.TabIndex = value
            End Set
        End Property
    End Class

End Namespace
