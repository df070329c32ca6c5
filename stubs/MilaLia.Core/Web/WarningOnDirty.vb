' Substitui MilaLia.Core.Web.WarningOnDirty (e MilaLia.Core.Data.Utils.WarningOnDirty) da framework MilaLia: assinala no botão de gravar que há alterações por gravar.
Imports WinForms = System.Windows.Forms

Namespace MilaLia.Core.Web

    ''' <summary>
    ''' Segue as alterações dos controlos indicados; quando há uma alteração (e os avisos estão ligados), o
    ''' controlo de aviso (normalmente o botão Gravar) passa a ter também o estilo "AlertGravar".
    ''' </summary>
    Public Class WarningOnDirty

        Private Const EstiloAviso As String = "AlertGravar"

        Private _controloAviso As WinForms.Control
        Private _templateOriginal As String = ""
        Private _avisosLigados As Boolean = True
        Private ReadOnly _seguidos As New HashSet(Of WinForms.Control)

        ''' <summary>Em edição de um registo existente.</summary>
        Public Property IsInEditMode As Boolean

        ''' <summary>O controlo que mostra o aviso; guarda o seu CustomTemplate original.</summary>
        Public Sub SetWarningControl(controlo As Object)
            _controloAviso = TryCast(controlo, WinForms.Control)
            _templateOriginal = LeTemplate(_controloAviso)
        End Sub

        ''' <summary>Liga ou desliga os avisos (enquanto o ecrã é preenchido ficam desligados).</summary>
        Public Sub SetWarningsToEnableTo(ligados As Boolean)
            _avisosLigados = ligados
        End Sub

        ''' <summary>Repõe o aspeto original do controlo de aviso (depois de gravar).</summary>
        Public Sub SetOriginalWarningControlTemplate()
            If _controloAviso Is Nothing Then Exit Sub
            EscreveTemplate(_controloAviso, _templateOriginal)
            Style.Styler.ForceApply(_controloAviso)
        End Sub

        ''' <summary>Segue as alterações dos controlos dados e de todos os que eles contêm.</summary>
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

    ''' <summary>Utilitários de dados da framework: validadores de caixas de texto e o aviso de alterações.</summary>
    Partial Public Class Utils

        ''' <summary>O mesmo aviso de alterações de MilaLia.Core.Web.</summary>
        Public Class WarningOnDirty
            Inherits Global.MilaLia.Core.Web.WarningOnDirty
        End Class

    End Class

End Namespace
