' Replaces MilaLia.Core.Web.WarningOnDirty (and MilaLia.Core.Data.Utils.WarningOnDirty) of the MilaLia framework: marks the save button when there are unsaved changes.
Imports WinForms = System.Windows.Forms

Namespace MilaLia.Core.Web

    ''' <summary>
    ''' Tracks changes in the given controls. On a change (with warnings on), the warning control (usually
    ''' the Gravar button) also gets the "AlertGravar" style.
    ''' </summary>
    Public Class WarningOnDirty

        Private Const EstiloAviso As String = "AlertGravar"

        Private _controloAviso As WinForms.Control
        Private _templateOriginal As String = ""
        Private _avisosLigados As Boolean = True
        Private ReadOnly _seguidos As New HashSet(Of WinForms.Control)

        ''' <summary>Editing an existing record.</summary>
        Public Property IsInEditMode As Boolean

        ''' <summary>The control that shows the warning. Its original CustomTemplate is kept.</summary>
        Public Sub SetWarningControl(controlo As Object)
            _controloAviso = TryCast(controlo, WinForms.Control)
            _templateOriginal = LeTemplate(_controloAviso)
        End Sub

        ''' <summary>Turns warnings on or off (they are off while the screen fills).</summary>
        Public Sub SetWarningsToEnableTo(ligados As Boolean)
            _avisosLigados = ligados
        End Sub

        ''' <summary>Restores the warning control's original look (after saving).</summary>
        Public Sub SetOriginalWarningControlTemplate()
            If _controloAviso Is Nothing Then Exit Sub
            EscreveTemplate(_controloAviso, _templateOriginal)
            Style.Styler.ForceApply(_controloAviso)
        End Sub

        ''' <summary>Tracks changes in the given controls and in all they contain.</summary>
        Public Sub SetControlsToHandlerWhenDirty(ParamArray controlos() As Object)
            If controlos Is Nothing Then Exit Sub
            For Each c In controlos
                Dim ctrl = TryCast(c, WinForms.Control)
                If ctrl IsNot Nothing Then Segue(ctrl)
            Next
        End Sub

        Private Sub Segue(c As WinForms.Control)
            If c Is _controloAviso OrElse Not _seguidos.Add(c) Then Exit Sub
            If TypeOf c Is WinForms.TextBoxBase Then
                AddHandler c.TextChanged, AddressOf Alterou
            ElseIf TypeOf c Is WinForms.CheckedListBox Then
                AddHandler DirectCast(c, WinForms.CheckedListBox).ItemCheck, AddressOf Alterou
            ElseIf TypeOf c Is WinForms.ListControl Then
                AddHandler DirectCast(c, WinForms.ListControl).SelectedValueChanged, AddressOf Alterou
                If TypeOf c Is WinForms.ComboBox Then AddHandler c.TextChanged, AddressOf Alterou
            ElseIf TypeOf c Is WinForms.CheckBox Then
                AddHandler DirectCast(c, WinForms.CheckBox).CheckedChanged, AddressOf Alterou
            ElseIf TypeOf c Is WinForms.RadioButton Then
                AddHandler DirectCast(c, WinForms.RadioButton).CheckedChanged, AddressOf Alterou
            ElseIf TypeOf c Is WinForms.DateTimePicker Then
                AddHandler DirectCast(c, WinForms.DateTimePicker).ValueChanged, AddressOf Alterou
            ElseIf TypeOf c Is WinForms.NumericUpDown Then
                AddHandler DirectCast(c, WinForms.NumericUpDown).ValueChanged, AddressOf Alterou
            ElseIf TypeOf c Is WinForms.DataGridView Then
                AddHandler DirectCast(c, WinForms.DataGridView).CellValueChanged, AddressOf Alterou
            ElseIf TypeOf c Is WinForms.ListView Then
                AddHandler DirectCast(c, WinForms.ListView).ItemChecked, AddressOf Alterou
            End If
            For Each filho As WinForms.Control In c.Controls
                Segue(filho)
            Next
        End Sub

        Private Sub Alterou(sender As Object, e As EventArgs)
            If Not _avisosLigados Then Exit Sub
            If _controloAviso Is Nothing Then Exit Sub
            Dim atual = LeTemplate(_controloAviso)
            If atual.Split(" "c).Contains(EstiloAviso) Then Exit Sub
            EscreveTemplate(_controloAviso, (atual & " " & EstiloAviso).Trim())
            Style.Styler.ForceApply(_controloAviso)
        End Sub

        Private Shared Function LeTemplate(c As Object) As String
            Return Style.Styler.LeTemplate(c)
        End Function

        Private Shared Sub EscreveTemplate(c As Object, valor As String)
            Style.Styler.EscreveTemplate(c, valor)
        End Sub

    End Class

End Namespace

Namespace MilaLia.Core.Data

    ''' <summary>Data helpers of the framework: text box validators and the unsaved-changes warning.</summary>
    Partial Public Class Utils

        ''' <summary>The same unsaved-changes warning as in MilaLia.Core.Web.</summary>
        Public Class WarningOnDirty
            Inherits Global.MilaLia.Core.Web.WarningOnDirty
        End Class

    End Class

End Namespace
