' Stand-in for Visual WebGUI (Gizmox) on System.Windows.Forms.
' Base types: in WebGUI, Component and Control are the base classes of all controls. Here each control
' inherits the WinForms control of the same name, so Component, Control and DataGridViewBand are
' interfaces that every WebGUI control implements (for conversions, arrays and generic constraints).
Imports System.Drawing
Imports WF = System.Windows.Forms

Namespace Gizmox.WebGUI.Forms

    ''' <summary>What a WebGUI component has and WinForms lacks.</summary>
    Public Interface Component
        Property AllowDrag As Boolean
        Property CustomTemplate As String
    End Interface

    ''' <summary>A WebGUI control: the WinForms control members the code uses, plus the WebGUI border.</summary>
    Partial Public Interface Control
        Inherits Component
        ' The members are in Comum.vb.
    End Interface

    ''' <summary>Row or column of a grid.</summary>
    Public Interface DataGridViewBand
        Property DefaultHeaderCellType As Type
    End Interface

    ''' <summary>Border color of a control (WebGUI only).</summary>
    Public Class BorderColor
        Public Sub New(cor As Color)
            Me.Color = cor
        End Sub

        Public ReadOnly Property Color As Color

        Public Shared Widening Operator CType(cor As Color) As BorderColor
            Return New BorderColor(cor)
        End Operator
    End Class

    ''' <summary>Border width of a control (WebGUI only).</summary>
    Public Class BorderWidth
        Public Sub New(largura As Integer)
            Me.Width = largura
        End Sub

        Public ReadOnly Property Width As Integer

        Public Shared Widening Operator CType(largura As Integer) As BorderWidth
            Return New BorderWidth(largura)
        End Operator
    End Class

    ''' <summary>Padding and margins, passed to the WinForms Padding and Margin properties.</summary>
    Public Structure Padding
        Private ReadOnly _p As WF.Padding

        Public Sub New(todas As Integer)
            _p = New WF.Padding(todas)
        End Sub

        Public Sub New(esquerda As Integer, cima As Integer, direita As Integer, baixo As Integer)
            _p = New WF.Padding(esquerda, cima, direita, baixo)
        End Sub

        Public Shared Widening Operator CType(p As Padding) As WF.Padding
            Return p._p
        End Operator

        Public Shared Widening Operator CType(p As WF.Padding) As Padding
            Return New Padding(p.Left, p.Top, p.Right, p.Bottom)
        End Operator
    End Structure

    ''' <summary>WebGUI cursors are the WinForms ones.</summary>
    Public NotInheritable Class Cursors
        Private Sub New()
        End Sub

        Public Shared ReadOnly Property Arrow As WF.Cursor
            Get
                Return WF.Cursors.Arrow
            End Get
        End Property

        Public Shared ReadOnly Property [Default] As WF.Cursor
            Get
                Return WF.Cursors.Default
            End Get
        End Property

        Public Shared ReadOnly Property Hand As WF.Cursor
            Get
                Return WF.Cursors.Hand
            End Get
        End Property

        Public Shared ReadOnly Property WaitCursor As WF.Cursor
            Get
                Return WF.Cursors.WaitCursor
            End Get
        End Property
    End Class

    ''' <summary>Draws the WebGUI border (color and width) on controls that paint themselves.</summary>
    Friend Module Bordas
        Friend Sub Desenha(g As Graphics, area As Rectangle, cor As BorderColor, largura As BorderWidth, estilo As WF.BorderStyle)
            If cor Is Nothing OrElse estilo = WF.BorderStyle.None Then Exit Sub
            Dim w = If(largura Is Nothing, 1, Math.Max(largura.Width, 1))
            Using caneta As New Pen(cor.Color, w)
                caneta.Alignment = Drawing2D.PenAlignment.Inset
                g.DrawRectangle(caneta, 0, 0, area.Width - 1, area.Height - 1)
            End Using
        End Sub

        Friend Function ParaWinForms(estilo As BorderStyle) As WF.BorderStyle
            Return CType(CInt(estilo), WF.BorderStyle)
        End Function
    End Module

End Namespace
