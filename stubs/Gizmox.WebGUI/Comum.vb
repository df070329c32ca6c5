' Substituto do Visual WebGUI (Gizmox) sobre System.Windows.Forms.
' Membros do WebGUI comuns a todos os controlos e a interface Control (cada membro da interface passa ao do WinForms).
Imports System.Drawing
Imports WF = System.Windows.Forms

Namespace Gizmox.WebGUI.Forms

    Partial Public Interface Control
        Property BorderColor As BorderColor
        Sub UnregisterClientAction()
        Property Name As String
        Property Location As Point
        Property Left As Integer
        Property Size As Size
        Property TabIndex As Integer
        ReadOnly Property Controls As WF.Control.ControlCollection
        ReadOnly Property HasChildren As Boolean
        Sub SuspendLayout()
        Sub ResumeLayout()
        Sub ResumeLayout(performLayout As Boolean)
        Sub Update()
        Sub Dispose()
    End Interface

    Partial Public Class Form
        Implements Control

        ''' <summary>Arrastar no browser (sem efeito no ambiente de trabalho).</summary>
        Public Property AllowDrag As Boolean Implements Component.AllowDrag
        ''' <summary>Nomes dos estilos do programa a aplicar ao controlo.</summary>
        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String

        Private _borderColor As BorderColor
        Private _borderWidth As BorderWidth

        ''' <summary>Cor da borda (desenhada pelos controlos que se pintam a si próprios).</summary>
        Public Property BorderColor As BorderColor Implements Control.BorderColor
            Get
                Return _borderColor
            End Get
            Set(value As BorderColor)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Largura da borda.</summary>
        Public Property BorderWidth As BorderWidth
            Get
                Return _borderWidth
            End Get
            Set(value As BorderWidth)
                _borderWidth = value
                Invalidate()
            End Set
        End Property

        ''' <summary>No browser retira as ações do cliente; no ambiente de trabalho não há nenhuma.</summary>
        Public Sub UnregisterClientAction() Implements Control.UnregisterClientAction
        End Sub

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
        Private ReadOnly Property Control_Controls As WF.Control.ControlCollection Implements Control.Controls
            Get
                Return MyBase.Controls
            End Get
        End Property
        Private ReadOnly Property Control_HasChildren As Boolean Implements Control.HasChildren
            Get
                Return MyBase.HasChildren
            End Get
        End Property
        Private Sub Control_SuspendLayout() Implements Control.SuspendLayout
            MyBase.SuspendLayout()
        End Sub
        Private Sub Control_ResumeLayout() Implements Control.ResumeLayout
            MyBase.ResumeLayout()
        End Sub
        Private Sub Control_ResumeLayout2(performLayout As Boolean) Implements Control.ResumeLayout
            MyBase.ResumeLayout(performLayout)
        End Sub
        Private Sub Control_Update() Implements Control.Update
            MyBase.Update()
        End Sub
        Private Sub Control_Dispose() Implements Control.Dispose
            MyBase.Dispose()
        End Sub
    End Class

    Partial Public Class UserControl
        Implements Control

        ''' <summary>Arrastar no browser (sem efeito no ambiente de trabalho).</summary>
        Public Property AllowDrag As Boolean Implements Component.AllowDrag
        ''' <summary>Nomes dos estilos do programa a aplicar ao controlo.</summary>
        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String

        Private _borderColor As BorderColor
        Private _borderWidth As BorderWidth

        ''' <summary>Cor da borda (desenhada pelos controlos que se pintam a si próprios).</summary>
        Public Property BorderColor As BorderColor Implements Control.BorderColor
            Get
                Return _borderColor
            End Get
            Set(value As BorderColor)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Largura da borda.</summary>
        Public Property BorderWidth As BorderWidth
            Get
                Return _borderWidth
            End Get
            Set(value As BorderWidth)
                _borderWidth = value
                Invalidate()
            End Set
        End Property

        ''' <summary>No browser retira as ações do cliente; no ambiente de trabalho não há nenhuma.</summary>
        Public Sub UnregisterClientAction() Implements Control.UnregisterClientAction
        End Sub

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
        Private ReadOnly Property Control_Controls As WF.Control.ControlCollection Implements Control.Controls
            Get
                Return MyBase.Controls
            End Get
        End Property
        Private ReadOnly Property Control_HasChildren As Boolean Implements Control.HasChildren
            Get
                Return MyBase.HasChildren
            End Get
        End Property
        Private Sub Control_SuspendLayout() Implements Control.SuspendLayout
            MyBase.SuspendLayout()
        End Sub
        Private Sub Control_ResumeLayout() Implements Control.ResumeLayout
            MyBase.ResumeLayout()
        End Sub
        Private Sub Control_ResumeLayout2(performLayout As Boolean) Implements Control.ResumeLayout
            MyBase.ResumeLayout(performLayout)
        End Sub
        Private Sub Control_Update() Implements Control.Update
            MyBase.Update()
        End Sub
        Private Sub Control_Dispose() Implements Control.Dispose
            MyBase.Dispose()
        End Sub
    End Class

    Partial Public Class Button
        Implements Control

        ''' <summary>Arrastar no browser (sem efeito no ambiente de trabalho).</summary>
        Public Property AllowDrag As Boolean Implements Component.AllowDrag
        ''' <summary>Nomes dos estilos do programa a aplicar ao controlo.</summary>
        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String

        Private _borderColor As BorderColor
        Private _borderWidth As BorderWidth

        ''' <summary>Cor da borda (desenhada pelos controlos que se pintam a si próprios).</summary>
        Public Property BorderColor As BorderColor Implements Control.BorderColor
            Get
                Return _borderColor
            End Get
            Set(value As BorderColor)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Largura da borda.</summary>
        Public Property BorderWidth As BorderWidth
            Get
                Return _borderWidth
            End Get
            Set(value As BorderWidth)
                _borderWidth = value
                Invalidate()
            End Set
        End Property

        ''' <summary>No browser retira as ações do cliente; no ambiente de trabalho não há nenhuma.</summary>
        Public Sub UnregisterClientAction() Implements Control.UnregisterClientAction
        End Sub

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
        Private ReadOnly Property Control_Controls As WF.Control.ControlCollection Implements Control.Controls
            Get
                Return MyBase.Controls
            End Get
        End Property
        Private ReadOnly Property Control_HasChildren As Boolean Implements Control.HasChildren
            Get
                Return MyBase.HasChildren
            End Get
        End Property
        Private Sub Control_SuspendLayout() Implements Control.SuspendLayout
            MyBase.SuspendLayout()
        End Sub
        Private Sub Control_ResumeLayout() Implements Control.ResumeLayout
            MyBase.ResumeLayout()
        End Sub
        Private Sub Control_ResumeLayout2(performLayout As Boolean) Implements Control.ResumeLayout
            MyBase.ResumeLayout(performLayout)
        End Sub
        Private Sub Control_Update() Implements Control.Update
            MyBase.Update()
        End Sub
        Private Sub Control_Dispose() Implements Control.Dispose
            MyBase.Dispose()
        End Sub
    End Class

    Partial Public Class Label
        Implements Control

        ''' <summary>Arrastar no browser (sem efeito no ambiente de trabalho).</summary>
        Public Property AllowDrag As Boolean Implements Component.AllowDrag
        ''' <summary>Nomes dos estilos do programa a aplicar ao controlo.</summary>
        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String

        Private _borderColor As BorderColor
        Private _borderWidth As BorderWidth

        ''' <summary>Cor da borda (desenhada pelos controlos que se pintam a si próprios).</summary>
        Public Property BorderColor As BorderColor Implements Control.BorderColor
            Get
                Return _borderColor
            End Get
            Set(value As BorderColor)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Largura da borda.</summary>
        Public Property BorderWidth As BorderWidth
            Get
                Return _borderWidth
            End Get
            Set(value As BorderWidth)
                _borderWidth = value
                Invalidate()
            End Set
        End Property

        ''' <summary>No browser retira as ações do cliente; no ambiente de trabalho não há nenhuma.</summary>
        Public Sub UnregisterClientAction() Implements Control.UnregisterClientAction
        End Sub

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
        Private ReadOnly Property Control_Controls As WF.Control.ControlCollection Implements Control.Controls
            Get
                Return MyBase.Controls
            End Get
        End Property
        Private ReadOnly Property Control_HasChildren As Boolean Implements Control.HasChildren
            Get
                Return MyBase.HasChildren
            End Get
        End Property
        Private Sub Control_SuspendLayout() Implements Control.SuspendLayout
            MyBase.SuspendLayout()
        End Sub
        Private Sub Control_ResumeLayout() Implements Control.ResumeLayout
            MyBase.ResumeLayout()
        End Sub
        Private Sub Control_ResumeLayout2(performLayout As Boolean) Implements Control.ResumeLayout
            MyBase.ResumeLayout(performLayout)
        End Sub
        Private Sub Control_Update() Implements Control.Update
            MyBase.Update()
        End Sub
        Private Sub Control_Dispose() Implements Control.Dispose
            MyBase.Dispose()
        End Sub
    End Class

    Partial Public Class TextBox
        Implements Control

        ''' <summary>Arrastar no browser (sem efeito no ambiente de trabalho).</summary>
        Public Property AllowDrag As Boolean Implements Component.AllowDrag
        ''' <summary>Nomes dos estilos do programa a aplicar ao controlo.</summary>
        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String

        Private _borderColor As BorderColor
        Private _borderWidth As BorderWidth

        ''' <summary>Cor da borda (desenhada pelos controlos que se pintam a si próprios).</summary>
        Public Property BorderColor As BorderColor Implements Control.BorderColor
            Get
                Return _borderColor
            End Get
            Set(value As BorderColor)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Largura da borda.</summary>
        Public Property BorderWidth As BorderWidth
            Get
                Return _borderWidth
            End Get
            Set(value As BorderWidth)
                _borderWidth = value
                Invalidate()
            End Set
        End Property

        ''' <summary>No browser retira as ações do cliente; no ambiente de trabalho não há nenhuma.</summary>
        Public Sub UnregisterClientAction() Implements Control.UnregisterClientAction
        End Sub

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
        Private ReadOnly Property Control_Controls As WF.Control.ControlCollection Implements Control.Controls
            Get
                Return MyBase.Controls
            End Get
        End Property
        Private ReadOnly Property Control_HasChildren As Boolean Implements Control.HasChildren
            Get
                Return MyBase.HasChildren
            End Get
        End Property
        Private Sub Control_SuspendLayout() Implements Control.SuspendLayout
            MyBase.SuspendLayout()
        End Sub
        Private Sub Control_ResumeLayout() Implements Control.ResumeLayout
            MyBase.ResumeLayout()
        End Sub
        Private Sub Control_ResumeLayout2(performLayout As Boolean) Implements Control.ResumeLayout
            MyBase.ResumeLayout(performLayout)
        End Sub
        Private Sub Control_Update() Implements Control.Update
            MyBase.Update()
        End Sub
        Private Sub Control_Dispose() Implements Control.Dispose
            MyBase.Dispose()
        End Sub
    End Class

    Partial Public Class MaskedTextBox
        Implements Control

        ''' <summary>Arrastar no browser (sem efeito no ambiente de trabalho).</summary>
        Public Property AllowDrag As Boolean Implements Component.AllowDrag
        ''' <summary>Nomes dos estilos do programa a aplicar ao controlo.</summary>
        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String

        Private _borderColor As BorderColor
        Private _borderWidth As BorderWidth

        ''' <summary>Cor da borda (desenhada pelos controlos que se pintam a si próprios).</summary>
        Public Property BorderColor As BorderColor Implements Control.BorderColor
            Get
                Return _borderColor
            End Get
            Set(value As BorderColor)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Largura da borda.</summary>
        Public Property BorderWidth As BorderWidth
            Get
                Return _borderWidth
            End Get
            Set(value As BorderWidth)
                _borderWidth = value
                Invalidate()
            End Set
        End Property

        ''' <summary>No browser retira as ações do cliente; no ambiente de trabalho não há nenhuma.</summary>
        Public Sub UnregisterClientAction() Implements Control.UnregisterClientAction
        End Sub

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
        Private ReadOnly Property Control_Controls As WF.Control.ControlCollection Implements Control.Controls
            Get
                Return MyBase.Controls
            End Get
        End Property
        Private ReadOnly Property Control_HasChildren As Boolean Implements Control.HasChildren
            Get
                Return MyBase.HasChildren
            End Get
        End Property
        Private Sub Control_SuspendLayout() Implements Control.SuspendLayout
            MyBase.SuspendLayout()
        End Sub
        Private Sub Control_ResumeLayout() Implements Control.ResumeLayout
            MyBase.ResumeLayout()
        End Sub
        Private Sub Control_ResumeLayout2(performLayout As Boolean) Implements Control.ResumeLayout
            MyBase.ResumeLayout(performLayout)
        End Sub
        Private Sub Control_Update() Implements Control.Update
            MyBase.Update()
        End Sub
        Private Sub Control_Dispose() Implements Control.Dispose
            MyBase.Dispose()
        End Sub
    End Class

    Partial Public Class ComboBox
        Implements Control

        ''' <summary>Arrastar no browser (sem efeito no ambiente de trabalho).</summary>
        Public Property AllowDrag As Boolean Implements Component.AllowDrag
        ''' <summary>Nomes dos estilos do programa a aplicar ao controlo.</summary>
        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String

        Private _borderColor As BorderColor
        Private _borderWidth As BorderWidth

        ''' <summary>Cor da borda (desenhada pelos controlos que se pintam a si próprios).</summary>
        Public Property BorderColor As BorderColor Implements Control.BorderColor
            Get
                Return _borderColor
            End Get
            Set(value As BorderColor)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Largura da borda.</summary>
        Public Property BorderWidth As BorderWidth
            Get
                Return _borderWidth
            End Get
            Set(value As BorderWidth)
                _borderWidth = value
                Invalidate()
            End Set
        End Property

        ''' <summary>No browser retira as ações do cliente; no ambiente de trabalho não há nenhuma.</summary>
        Public Sub UnregisterClientAction() Implements Control.UnregisterClientAction
        End Sub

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
        Private ReadOnly Property Control_Controls As WF.Control.ControlCollection Implements Control.Controls
            Get
                Return MyBase.Controls
            End Get
        End Property
        Private ReadOnly Property Control_HasChildren As Boolean Implements Control.HasChildren
            Get
                Return MyBase.HasChildren
            End Get
        End Property
        Private Sub Control_SuspendLayout() Implements Control.SuspendLayout
            MyBase.SuspendLayout()
        End Sub
        Private Sub Control_ResumeLayout() Implements Control.ResumeLayout
            MyBase.ResumeLayout()
        End Sub
        Private Sub Control_ResumeLayout2(performLayout As Boolean) Implements Control.ResumeLayout
            MyBase.ResumeLayout(performLayout)
        End Sub
        Private Sub Control_Update() Implements Control.Update
            MyBase.Update()
        End Sub
        Private Sub Control_Dispose() Implements Control.Dispose
            MyBase.Dispose()
        End Sub
    End Class

    Partial Public Class CheckBox
        Implements Control

        ''' <summary>Arrastar no browser (sem efeito no ambiente de trabalho).</summary>
        Public Property AllowDrag As Boolean Implements Component.AllowDrag
        ''' <summary>Nomes dos estilos do programa a aplicar ao controlo.</summary>
        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String

        Private _borderColor As BorderColor
        Private _borderWidth As BorderWidth

        ''' <summary>Cor da borda (desenhada pelos controlos que se pintam a si próprios).</summary>
        Public Property BorderColor As BorderColor Implements Control.BorderColor
            Get
                Return _borderColor
            End Get
            Set(value As BorderColor)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Largura da borda.</summary>
        Public Property BorderWidth As BorderWidth
            Get
                Return _borderWidth
            End Get
            Set(value As BorderWidth)
                _borderWidth = value
                Invalidate()
            End Set
        End Property

        ''' <summary>No browser retira as ações do cliente; no ambiente de trabalho não há nenhuma.</summary>
        Public Sub UnregisterClientAction() Implements Control.UnregisterClientAction
        End Sub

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
        Private ReadOnly Property Control_Controls As WF.Control.ControlCollection Implements Control.Controls
            Get
                Return MyBase.Controls
            End Get
        End Property
        Private ReadOnly Property Control_HasChildren As Boolean Implements Control.HasChildren
            Get
                Return MyBase.HasChildren
            End Get
        End Property
        Private Sub Control_SuspendLayout() Implements Control.SuspendLayout
            MyBase.SuspendLayout()
        End Sub
        Private Sub Control_ResumeLayout() Implements Control.ResumeLayout
            MyBase.ResumeLayout()
        End Sub
        Private Sub Control_ResumeLayout2(performLayout As Boolean) Implements Control.ResumeLayout
            MyBase.ResumeLayout(performLayout)
        End Sub
        Private Sub Control_Update() Implements Control.Update
            MyBase.Update()
        End Sub
        Private Sub Control_Dispose() Implements Control.Dispose
            MyBase.Dispose()
        End Sub
    End Class

    Partial Public Class CheckedListBox
        Implements Control

        ''' <summary>Arrastar no browser (sem efeito no ambiente de trabalho).</summary>
        Public Property AllowDrag As Boolean Implements Component.AllowDrag
        ''' <summary>Nomes dos estilos do programa a aplicar ao controlo.</summary>
        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String

        Private _borderColor As BorderColor
        Private _borderWidth As BorderWidth

        ''' <summary>Cor da borda (desenhada pelos controlos que se pintam a si próprios).</summary>
        Public Property BorderColor As BorderColor Implements Control.BorderColor
            Get
                Return _borderColor
            End Get
            Set(value As BorderColor)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Largura da borda.</summary>
        Public Property BorderWidth As BorderWidth
            Get
                Return _borderWidth
            End Get
            Set(value As BorderWidth)
                _borderWidth = value
                Invalidate()
            End Set
        End Property

        ''' <summary>No browser retira as ações do cliente; no ambiente de trabalho não há nenhuma.</summary>
        Public Sub UnregisterClientAction() Implements Control.UnregisterClientAction
        End Sub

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
        Private ReadOnly Property Control_Controls As WF.Control.ControlCollection Implements Control.Controls
            Get
                Return MyBase.Controls
            End Get
        End Property
        Private ReadOnly Property Control_HasChildren As Boolean Implements Control.HasChildren
            Get
                Return MyBase.HasChildren
            End Get
        End Property
        Private Sub Control_SuspendLayout() Implements Control.SuspendLayout
            MyBase.SuspendLayout()
        End Sub
        Private Sub Control_ResumeLayout() Implements Control.ResumeLayout
            MyBase.ResumeLayout()
        End Sub
        Private Sub Control_ResumeLayout2(performLayout As Boolean) Implements Control.ResumeLayout
            MyBase.ResumeLayout(performLayout)
        End Sub
        Private Sub Control_Update() Implements Control.Update
            MyBase.Update()
        End Sub
        Private Sub Control_Dispose() Implements Control.Dispose
            MyBase.Dispose()
        End Sub
    End Class

    Partial Public Class RadioButton
        Implements Control

        ''' <summary>Arrastar no browser (sem efeito no ambiente de trabalho).</summary>
        Public Property AllowDrag As Boolean Implements Component.AllowDrag
        ''' <summary>Nomes dos estilos do programa a aplicar ao controlo.</summary>
        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String

        Private _borderColor As BorderColor
        Private _borderWidth As BorderWidth

        ''' <summary>Cor da borda (desenhada pelos controlos que se pintam a si próprios).</summary>
        Public Property BorderColor As BorderColor Implements Control.BorderColor
            Get
                Return _borderColor
            End Get
            Set(value As BorderColor)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Largura da borda.</summary>
        Public Property BorderWidth As BorderWidth
            Get
                Return _borderWidth
            End Get
            Set(value As BorderWidth)
                _borderWidth = value
                Invalidate()
            End Set
        End Property

        ''' <summary>No browser retira as ações do cliente; no ambiente de trabalho não há nenhuma.</summary>
        Public Sub UnregisterClientAction() Implements Control.UnregisterClientAction
        End Sub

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
        Private ReadOnly Property Control_Controls As WF.Control.ControlCollection Implements Control.Controls
            Get
                Return MyBase.Controls
            End Get
        End Property
        Private ReadOnly Property Control_HasChildren As Boolean Implements Control.HasChildren
            Get
                Return MyBase.HasChildren
            End Get
        End Property
        Private Sub Control_SuspendLayout() Implements Control.SuspendLayout
            MyBase.SuspendLayout()
        End Sub
        Private Sub Control_ResumeLayout() Implements Control.ResumeLayout
            MyBase.ResumeLayout()
        End Sub
        Private Sub Control_ResumeLayout2(performLayout As Boolean) Implements Control.ResumeLayout
            MyBase.ResumeLayout(performLayout)
        End Sub
        Private Sub Control_Update() Implements Control.Update
            MyBase.Update()
        End Sub
        Private Sub Control_Dispose() Implements Control.Dispose
            MyBase.Dispose()
        End Sub
    End Class

    Partial Public Class GroupBox
        Implements Control

        ''' <summary>Arrastar no browser (sem efeito no ambiente de trabalho).</summary>
        Public Property AllowDrag As Boolean Implements Component.AllowDrag
        ''' <summary>Nomes dos estilos do programa a aplicar ao controlo.</summary>
        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String

        Private _borderColor As BorderColor
        Private _borderWidth As BorderWidth

        ''' <summary>Cor da borda (desenhada pelos controlos que se pintam a si próprios).</summary>
        Public Property BorderColor As BorderColor Implements Control.BorderColor
            Get
                Return _borderColor
            End Get
            Set(value As BorderColor)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Largura da borda.</summary>
        Public Property BorderWidth As BorderWidth
            Get
                Return _borderWidth
            End Get
            Set(value As BorderWidth)
                _borderWidth = value
                Invalidate()
            End Set
        End Property

        ''' <summary>No browser retira as ações do cliente; no ambiente de trabalho não há nenhuma.</summary>
        Public Sub UnregisterClientAction() Implements Control.UnregisterClientAction
        End Sub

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
        Private ReadOnly Property Control_Controls As WF.Control.ControlCollection Implements Control.Controls
            Get
                Return MyBase.Controls
            End Get
        End Property
        Private ReadOnly Property Control_HasChildren As Boolean Implements Control.HasChildren
            Get
                Return MyBase.HasChildren
            End Get
        End Property
        Private Sub Control_SuspendLayout() Implements Control.SuspendLayout
            MyBase.SuspendLayout()
        End Sub
        Private Sub Control_ResumeLayout() Implements Control.ResumeLayout
            MyBase.ResumeLayout()
        End Sub
        Private Sub Control_ResumeLayout2(performLayout As Boolean) Implements Control.ResumeLayout
            MyBase.ResumeLayout(performLayout)
        End Sub
        Private Sub Control_Update() Implements Control.Update
            MyBase.Update()
        End Sub
        Private Sub Control_Dispose() Implements Control.Dispose
            MyBase.Dispose()
        End Sub
    End Class

    Partial Public Class Panel
        Implements Control

        ''' <summary>Arrastar no browser (sem efeito no ambiente de trabalho).</summary>
        Public Property AllowDrag As Boolean Implements Component.AllowDrag
        ''' <summary>Nomes dos estilos do programa a aplicar ao controlo.</summary>
        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String

        Private _borderColor As BorderColor
        Private _borderWidth As BorderWidth

        ''' <summary>Cor da borda (desenhada pelos controlos que se pintam a si próprios).</summary>
        Public Property BorderColor As BorderColor Implements Control.BorderColor
            Get
                Return _borderColor
            End Get
            Set(value As BorderColor)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Largura da borda.</summary>
        Public Property BorderWidth As BorderWidth
            Get
                Return _borderWidth
            End Get
            Set(value As BorderWidth)
                _borderWidth = value
                Invalidate()
            End Set
        End Property

        ''' <summary>No browser retira as ações do cliente; no ambiente de trabalho não há nenhuma.</summary>
        Public Sub UnregisterClientAction() Implements Control.UnregisterClientAction
        End Sub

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
        Private ReadOnly Property Control_Controls As WF.Control.ControlCollection Implements Control.Controls
            Get
                Return MyBase.Controls
            End Get
        End Property
        Private ReadOnly Property Control_HasChildren As Boolean Implements Control.HasChildren
            Get
                Return MyBase.HasChildren
            End Get
        End Property
        Private Sub Control_SuspendLayout() Implements Control.SuspendLayout
            MyBase.SuspendLayout()
        End Sub
        Private Sub Control_ResumeLayout() Implements Control.ResumeLayout
            MyBase.ResumeLayout()
        End Sub
        Private Sub Control_ResumeLayout2(performLayout As Boolean) Implements Control.ResumeLayout
            MyBase.ResumeLayout(performLayout)
        End Sub
        Private Sub Control_Update() Implements Control.Update
            MyBase.Update()
        End Sub
        Private Sub Control_Dispose() Implements Control.Dispose
            MyBase.Dispose()
        End Sub
    End Class

    Partial Public Class FlowLayoutPanel
        Implements Control

        ''' <summary>Arrastar no browser (sem efeito no ambiente de trabalho).</summary>
        Public Property AllowDrag As Boolean Implements Component.AllowDrag
        ''' <summary>Nomes dos estilos do programa a aplicar ao controlo.</summary>
        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String

        Private _borderColor As BorderColor
        Private _borderWidth As BorderWidth

        ''' <summary>Cor da borda (desenhada pelos controlos que se pintam a si próprios).</summary>
        Public Property BorderColor As BorderColor Implements Control.BorderColor
            Get
                Return _borderColor
            End Get
            Set(value As BorderColor)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Largura da borda.</summary>
        Public Property BorderWidth As BorderWidth
            Get
                Return _borderWidth
            End Get
            Set(value As BorderWidth)
                _borderWidth = value
                Invalidate()
            End Set
        End Property

        ''' <summary>No browser retira as ações do cliente; no ambiente de trabalho não há nenhuma.</summary>
        Public Sub UnregisterClientAction() Implements Control.UnregisterClientAction
        End Sub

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
        Private ReadOnly Property Control_Controls As WF.Control.ControlCollection Implements Control.Controls
            Get
                Return MyBase.Controls
            End Get
        End Property
        Private ReadOnly Property Control_HasChildren As Boolean Implements Control.HasChildren
            Get
                Return MyBase.HasChildren
            End Get
        End Property
        Private Sub Control_SuspendLayout() Implements Control.SuspendLayout
            MyBase.SuspendLayout()
        End Sub
        Private Sub Control_ResumeLayout() Implements Control.ResumeLayout
            MyBase.ResumeLayout()
        End Sub
        Private Sub Control_ResumeLayout2(performLayout As Boolean) Implements Control.ResumeLayout
            MyBase.ResumeLayout(performLayout)
        End Sub
        Private Sub Control_Update() Implements Control.Update
            MyBase.Update()
        End Sub
        Private Sub Control_Dispose() Implements Control.Dispose
            MyBase.Dispose()
        End Sub
    End Class

    Partial Public Class SplitContainer
        Implements Control

        ''' <summary>Arrastar no browser (sem efeito no ambiente de trabalho).</summary>
        Public Property AllowDrag As Boolean Implements Component.AllowDrag
        ''' <summary>Nomes dos estilos do programa a aplicar ao controlo.</summary>
        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String

        Private _borderColor As BorderColor
        Private _borderWidth As BorderWidth

        ''' <summary>Cor da borda (desenhada pelos controlos que se pintam a si próprios).</summary>
        Public Property BorderColor As BorderColor Implements Control.BorderColor
            Get
                Return _borderColor
            End Get
            Set(value As BorderColor)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Largura da borda.</summary>
        Public Property BorderWidth As BorderWidth
            Get
                Return _borderWidth
            End Get
            Set(value As BorderWidth)
                _borderWidth = value
                Invalidate()
            End Set
        End Property

        ''' <summary>No browser retira as ações do cliente; no ambiente de trabalho não há nenhuma.</summary>
        Public Sub UnregisterClientAction() Implements Control.UnregisterClientAction
        End Sub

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
        Private ReadOnly Property Control_Controls As WF.Control.ControlCollection Implements Control.Controls
            Get
                Return MyBase.Controls
            End Get
        End Property
        Private ReadOnly Property Control_HasChildren As Boolean Implements Control.HasChildren
            Get
                Return MyBase.HasChildren
            End Get
        End Property
        Private Sub Control_SuspendLayout() Implements Control.SuspendLayout
            MyBase.SuspendLayout()
        End Sub
        Private Sub Control_ResumeLayout() Implements Control.ResumeLayout
            MyBase.ResumeLayout()
        End Sub
        Private Sub Control_ResumeLayout2(performLayout As Boolean) Implements Control.ResumeLayout
            MyBase.ResumeLayout(performLayout)
        End Sub
        Private Sub Control_Update() Implements Control.Update
            MyBase.Update()
        End Sub
        Private Sub Control_Dispose() Implements Control.Dispose
            MyBase.Dispose()
        End Sub
    End Class

    Partial Public Class TabControl
        Implements Control

        ''' <summary>Arrastar no browser (sem efeito no ambiente de trabalho).</summary>
        Public Property AllowDrag As Boolean Implements Component.AllowDrag
        ''' <summary>Nomes dos estilos do programa a aplicar ao controlo.</summary>
        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String

        Private _borderColor As BorderColor
        Private _borderWidth As BorderWidth

        ''' <summary>Cor da borda (desenhada pelos controlos que se pintam a si próprios).</summary>
        Public Property BorderColor As BorderColor Implements Control.BorderColor
            Get
                Return _borderColor
            End Get
            Set(value As BorderColor)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Largura da borda.</summary>
        Public Property BorderWidth As BorderWidth
            Get
                Return _borderWidth
            End Get
            Set(value As BorderWidth)
                _borderWidth = value
                Invalidate()
            End Set
        End Property

        ''' <summary>No browser retira as ações do cliente; no ambiente de trabalho não há nenhuma.</summary>
        Public Sub UnregisterClientAction() Implements Control.UnregisterClientAction
        End Sub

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
        Private ReadOnly Property Control_Controls As WF.Control.ControlCollection Implements Control.Controls
            Get
                Return MyBase.Controls
            End Get
        End Property
        Private ReadOnly Property Control_HasChildren As Boolean Implements Control.HasChildren
            Get
                Return MyBase.HasChildren
            End Get
        End Property
        Private Sub Control_SuspendLayout() Implements Control.SuspendLayout
            MyBase.SuspendLayout()
        End Sub
        Private Sub Control_ResumeLayout() Implements Control.ResumeLayout
            MyBase.ResumeLayout()
        End Sub
        Private Sub Control_ResumeLayout2(performLayout As Boolean) Implements Control.ResumeLayout
            MyBase.ResumeLayout(performLayout)
        End Sub
        Private Sub Control_Update() Implements Control.Update
            MyBase.Update()
        End Sub
        Private Sub Control_Dispose() Implements Control.Dispose
            MyBase.Dispose()
        End Sub
    End Class

    Partial Public Class TabPage
        Implements Control

        ''' <summary>Arrastar no browser (sem efeito no ambiente de trabalho).</summary>
        Public Property AllowDrag As Boolean Implements Component.AllowDrag
        ''' <summary>Nomes dos estilos do programa a aplicar ao controlo.</summary>
        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String

        Private _borderColor As BorderColor
        Private _borderWidth As BorderWidth

        ''' <summary>Cor da borda (desenhada pelos controlos que se pintam a si próprios).</summary>
        Public Property BorderColor As BorderColor Implements Control.BorderColor
            Get
                Return _borderColor
            End Get
            Set(value As BorderColor)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Largura da borda.</summary>
        Public Property BorderWidth As BorderWidth
            Get
                Return _borderWidth
            End Get
            Set(value As BorderWidth)
                _borderWidth = value
                Invalidate()
            End Set
        End Property

        ''' <summary>No browser retira as ações do cliente; no ambiente de trabalho não há nenhuma.</summary>
        Public Sub UnregisterClientAction() Implements Control.UnregisterClientAction
        End Sub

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
        Private ReadOnly Property Control_Controls As WF.Control.ControlCollection Implements Control.Controls
            Get
                Return MyBase.Controls
            End Get
        End Property
        Private ReadOnly Property Control_HasChildren As Boolean Implements Control.HasChildren
            Get
                Return MyBase.HasChildren
            End Get
        End Property
        Private Sub Control_SuspendLayout() Implements Control.SuspendLayout
            MyBase.SuspendLayout()
        End Sub
        Private Sub Control_ResumeLayout() Implements Control.ResumeLayout
            MyBase.ResumeLayout()
        End Sub
        Private Sub Control_ResumeLayout2(performLayout As Boolean) Implements Control.ResumeLayout
            MyBase.ResumeLayout(performLayout)
        End Sub
        Private Sub Control_Update() Implements Control.Update
            MyBase.Update()
        End Sub
        Private Sub Control_Dispose() Implements Control.Dispose
            MyBase.Dispose()
        End Sub
    End Class

    Partial Public Class DateTimePicker
        Implements Control

        ''' <summary>Arrastar no browser (sem efeito no ambiente de trabalho).</summary>
        Public Property AllowDrag As Boolean Implements Component.AllowDrag
        ''' <summary>Nomes dos estilos do programa a aplicar ao controlo.</summary>
        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String

        Private _borderColor As BorderColor
        Private _borderWidth As BorderWidth

        ''' <summary>Cor da borda (desenhada pelos controlos que se pintam a si próprios).</summary>
        Public Property BorderColor As BorderColor Implements Control.BorderColor
            Get
                Return _borderColor
            End Get
            Set(value As BorderColor)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Largura da borda.</summary>
        Public Property BorderWidth As BorderWidth
            Get
                Return _borderWidth
            End Get
            Set(value As BorderWidth)
                _borderWidth = value
                Invalidate()
            End Set
        End Property

        ''' <summary>No browser retira as ações do cliente; no ambiente de trabalho não há nenhuma.</summary>
        Public Sub UnregisterClientAction() Implements Control.UnregisterClientAction
        End Sub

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
        Private ReadOnly Property Control_Controls As WF.Control.ControlCollection Implements Control.Controls
            Get
                Return MyBase.Controls
            End Get
        End Property
        Private ReadOnly Property Control_HasChildren As Boolean Implements Control.HasChildren
            Get
                Return MyBase.HasChildren
            End Get
        End Property
        Private Sub Control_SuspendLayout() Implements Control.SuspendLayout
            MyBase.SuspendLayout()
        End Sub
        Private Sub Control_ResumeLayout() Implements Control.ResumeLayout
            MyBase.ResumeLayout()
        End Sub
        Private Sub Control_ResumeLayout2(performLayout As Boolean) Implements Control.ResumeLayout
            MyBase.ResumeLayout(performLayout)
        End Sub
        Private Sub Control_Update() Implements Control.Update
            MyBase.Update()
        End Sub
        Private Sub Control_Dispose() Implements Control.Dispose
            MyBase.Dispose()
        End Sub
    End Class

    Partial Public Class NumericUpDown
        Implements Control

        ''' <summary>Arrastar no browser (sem efeito no ambiente de trabalho).</summary>
        Public Property AllowDrag As Boolean Implements Component.AllowDrag
        ''' <summary>Nomes dos estilos do programa a aplicar ao controlo.</summary>
        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String

        Private _borderColor As BorderColor
        Private _borderWidth As BorderWidth

        ''' <summary>Cor da borda (desenhada pelos controlos que se pintam a si próprios).</summary>
        Public Property BorderColor As BorderColor Implements Control.BorderColor
            Get
                Return _borderColor
            End Get
            Set(value As BorderColor)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Largura da borda.</summary>
        Public Property BorderWidth As BorderWidth
            Get
                Return _borderWidth
            End Get
            Set(value As BorderWidth)
                _borderWidth = value
                Invalidate()
            End Set
        End Property

        ''' <summary>No browser retira as ações do cliente; no ambiente de trabalho não há nenhuma.</summary>
        Public Sub UnregisterClientAction() Implements Control.UnregisterClientAction
        End Sub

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
        Private ReadOnly Property Control_Controls As WF.Control.ControlCollection Implements Control.Controls
            Get
                Return MyBase.Controls
            End Get
        End Property
        Private ReadOnly Property Control_HasChildren As Boolean Implements Control.HasChildren
            Get
                Return MyBase.HasChildren
            End Get
        End Property
        Private Sub Control_SuspendLayout() Implements Control.SuspendLayout
            MyBase.SuspendLayout()
        End Sub
        Private Sub Control_ResumeLayout() Implements Control.ResumeLayout
            MyBase.ResumeLayout()
        End Sub
        Private Sub Control_ResumeLayout2(performLayout As Boolean) Implements Control.ResumeLayout
            MyBase.ResumeLayout(performLayout)
        End Sub
        Private Sub Control_Update() Implements Control.Update
            MyBase.Update()
        End Sub
        Private Sub Control_Dispose() Implements Control.Dispose
            MyBase.Dispose()
        End Sub
    End Class

    Partial Public Class DataGridView
        Implements Control

        ''' <summary>Arrastar no browser (sem efeito no ambiente de trabalho).</summary>
        Public Property AllowDrag As Boolean Implements Component.AllowDrag
        ''' <summary>Nomes dos estilos do programa a aplicar ao controlo.</summary>
        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String

        Private _borderColor As BorderColor
        Private _borderWidth As BorderWidth

        ''' <summary>Cor da borda (desenhada pelos controlos que se pintam a si próprios).</summary>
        Public Property BorderColor As BorderColor Implements Control.BorderColor
            Get
                Return _borderColor
            End Get
            Set(value As BorderColor)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Largura da borda.</summary>
        Public Property BorderWidth As BorderWidth
            Get
                Return _borderWidth
            End Get
            Set(value As BorderWidth)
                _borderWidth = value
                Invalidate()
            End Set
        End Property

        ''' <summary>No browser retira as ações do cliente; no ambiente de trabalho não há nenhuma.</summary>
        Public Sub UnregisterClientAction() Implements Control.UnregisterClientAction
        End Sub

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
        Private ReadOnly Property Control_Controls As WF.Control.ControlCollection Implements Control.Controls
            Get
                Return MyBase.Controls
            End Get
        End Property
        Private ReadOnly Property Control_HasChildren As Boolean Implements Control.HasChildren
            Get
                Return MyBase.HasChildren
            End Get
        End Property
        Private Sub Control_SuspendLayout() Implements Control.SuspendLayout
            MyBase.SuspendLayout()
        End Sub
        Private Sub Control_ResumeLayout() Implements Control.ResumeLayout
            MyBase.ResumeLayout()
        End Sub
        Private Sub Control_ResumeLayout2(performLayout As Boolean) Implements Control.ResumeLayout
            MyBase.ResumeLayout(performLayout)
        End Sub
        Private Sub Control_Update() Implements Control.Update
            MyBase.Update()
        End Sub
        Private Sub Control_Dispose() Implements Control.Dispose
            MyBase.Dispose()
        End Sub
    End Class

    Partial Public Class ListView
        Implements Control

        ''' <summary>Arrastar no browser (sem efeito no ambiente de trabalho).</summary>
        Public Property AllowDrag As Boolean Implements Component.AllowDrag
        ''' <summary>Nomes dos estilos do programa a aplicar ao controlo.</summary>
        Public Property CustomTemplate As String Implements Component.CustomTemplate
        Public Property CustomStyle As String

        Private _borderColor As BorderColor
        Private _borderWidth As BorderWidth

        ''' <summary>Cor da borda (desenhada pelos controlos que se pintam a si próprios).</summary>
        Public Property BorderColor As BorderColor Implements Control.BorderColor
            Get
                Return _borderColor
            End Get
            Set(value As BorderColor)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Largura da borda.</summary>
        Public Property BorderWidth As BorderWidth
            Get
                Return _borderWidth
            End Get
            Set(value As BorderWidth)
                _borderWidth = value
                Invalidate()
            End Set
        End Property

        ''' <summary>No browser retira as ações do cliente; no ambiente de trabalho não há nenhuma.</summary>
        Public Sub UnregisterClientAction() Implements Control.UnregisterClientAction
        End Sub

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
        Private ReadOnly Property Control_Controls As WF.Control.ControlCollection Implements Control.Controls
            Get
                Return MyBase.Controls
            End Get
        End Property
        Private ReadOnly Property Control_HasChildren As Boolean Implements Control.HasChildren
            Get
                Return MyBase.HasChildren
            End Get
        End Property
        Private Sub Control_SuspendLayout() Implements Control.SuspendLayout
            MyBase.SuspendLayout()
        End Sub
        Private Sub Control_ResumeLayout() Implements Control.ResumeLayout
            MyBase.ResumeLayout()
        End Sub
        Private Sub Control_ResumeLayout2(performLayout As Boolean) Implements Control.ResumeLayout
            MyBase.ResumeLayout(performLayout)
        End Sub
        Private Sub Control_Update() Implements Control.Update
            MyBase.Update()
        End Sub
        Private Sub Control_Dispose() Implements Control.Dispose
            MyBase.Dispose()
        End Sub
    End Class

End Namespace
