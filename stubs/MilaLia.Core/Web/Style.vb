' Replaces MilaLia.Core.Web.Style of the MilaLia framework: applies to controls the styles named in their CustomTemplate.
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports WinForms = System.Windows.Forms

Namespace MilaLia.Core.Web.Style

    ''' <summary>A control styler.</summary>
    Public Interface IStyle
        Sub Apply(c As Gizmox.WebGUI.Forms.Control)
        Sub ForceApply(c As Gizmox.WebGUI.Forms.Control)
    End Interface

    ''' <summary>
    ''' Base of the stylers of one control type: ApplyDefaultStyles, then, for each name in the control's
    ''' CustomTemplate (space separated), the styler's method of that name taking T.
    ''' Apply applies once per control; ForceApply always applies.
    ''' </summary>
    Public MustInherit Class BaseStyle(Of T)

        Private Shared ReadOnly _aplicados As New ConditionalWeakTable(Of Object, Object)

        ''' <summary>Base style of the control type, applied before the named styles.</summary>
        Protected Overridable Sub ApplyDefaultStyles(ByVal c As T)
        End Sub

        Public Sub Apply(c As Gizmox.WebGUI.Forms.Control)
            Aplica(c, False)
        End Sub

        Public Sub ForceApply(c As Gizmox.WebGUI.Forms.Control)
            Aplica(c, True)
        End Sub

        ''' <summary>Applies the style to any control of type T.</summary>
        Friend Sub Aplica(c As Object, forcar As Boolean)
            If c Is Nothing OrElse Not TypeOf c Is T Then Exit Sub
            If Not forcar Then
                Dim x As Object = Nothing
                If _aplicados.TryGetValue(c, x) Then Exit Sub
            End If
            _aplicados.Remove(c)
            _aplicados.Add(c, True)

            Dim ctrl As T = DirectCast(c, T)
            ApplyDefaultStyles(ctrl)
            For Each nome In Styler.NomesDoTemplate(c)
                Dim metodo = ProcuraMetodo(nome)
                If metodo Is Nothing Then Continue For
                Dim args As Object() = {ctrl}
                metodo.Invoke(Me, args)
            Next
        End Sub

        Private Function ProcuraMetodo(nome As String) As MethodInfo
            Dim tipo = Me.GetType()
            While tipo IsNot Nothing AndAlso tipo IsNot GetType(Object)
                For Each m In tipo.GetMethods(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
                    If Not String.Equals(m.Name, nome, StringComparison.OrdinalIgnoreCase) Then Continue For
                    Dim ps = m.GetParameters()
                    If ps.Length <> 1 Then Continue For
                    Dim tp = ps(0).ParameterType
                    If tp.IsByRef Then tp = tp.GetElementType()
                    If tp.IsAssignableFrom(GetType(T)) Then Return m
                Next
                tipo = tipo.BaseType
            End While
            Return Nothing
        End Function

    End Class

    ''' <summary>
    ''' Applies the program's stylers (the classes derived from BaseStyle(Of T) in the loaded assemblies)
    ''' to controls, by each control's type.
    ''' </summary>
    Public NotInheritable Class Styler

        Private Sub New()
        End Sub

        Private Shared ReadOnly _lock As New Object
        Private Shared _estilizadores As List(Of KeyValuePair(Of Type, Object))

        ''' <summary>Applies the style to the control again (for example after changing CustomTemplate).</summary>
        Public Shared Sub ForceApply(c As WinForms.Control)
            AplicaA(c, True)
        End Sub

        ''' <summary>Applies the styles to the control and to all it contains.</summary>
        Friend Shared Sub ApplyAll(c As WinForms.Control)
            If c Is Nothing Then Exit Sub
            AplicaA(c, False)
            For Each filho As WinForms.Control In c.Controls
                ApplyAll(filho)
            Next
        End Sub

        Private Shared Sub AplicaA(c As Object, forcar As Boolean)
            If c Is Nothing Then Exit Sub
            For Each par In Estilizadores()
                If par.Key.IsInstanceOfType(c) Then
                    par.Value.GetType().GetMethod("Aplica", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(par.Value, New Object() {c, forcar})
                End If
            Next
        End Sub

        ''' <summary>The style names in the control's CustomTemplate.</summary>
        Friend Shared Function NomesDoTemplate(c As Object) As String()
            Dim valor = LeTemplate(c)
            If String.IsNullOrWhiteSpace(valor) Then Return New String() {}
            Return valor.Split(New Char() {" "c, ","c, ";"c}, StringSplitOptions.RemoveEmptyEntries)
        End Function

        ''' <summary>The control's CustomTemplate ("" if it has none).</summary>
        Friend Shared Function LeTemplate(c As Object) As String
            If c Is Nothing Then Return ""
            Dim comp = TryCast(c, Gizmox.WebGUI.Forms.Component)
            If comp IsNot Nothing Then Return If(comp.CustomTemplate, "")
            Dim p = c.GetType().GetProperty("CustomTemplate", BindingFlags.Instance Or BindingFlags.Public)
            If p Is Nothing Then Return ""
            Return If(TryCast(p.GetValue(c, Nothing), String), "")
        End Function

        ''' <summary>Changes the control's CustomTemplate.</summary>
        Friend Shared Sub EscreveTemplate(c As Object, valor As String)
            If c Is Nothing Then Exit Sub
            Dim comp = TryCast(c, Gizmox.WebGUI.Forms.Component)
            If comp IsNot Nothing Then
                comp.CustomTemplate = valor
                Exit Sub
            End If
            Dim p = c.GetType().GetProperty("CustomTemplate", BindingFlags.Instance Or BindingFlags.Public)
            If p IsNot Nothing AndAlso p.CanWrite Then p.SetValue(c, valor, Nothing)
        End Sub

        Private Shared Function Estilizadores() As List(Of KeyValuePair(Of Type, Object))
            SyncLock _lock
                If _estilizadores IsNot Nothing Then Return _estilizadores
                Dim lst As New List(Of KeyValuePair(Of Type, Object))
                For Each asm In AppDomain.CurrentDomain.GetAssemblies()
                    If asm.IsDynamic Then Continue For
                    ' Only assemblies that use this framework can have stylers.
                    If Not asm.GetReferencedAssemblies().Any(Function(r) r.Name = "MilaLia.Core") Then Continue For
                    Dim tipos As Type()
                    Try
                        tipos = asm.GetTypes()
                    Catch ex As ReflectionTypeLoadException
                        tipos = ex.Types.Where(Function(x) x IsNot Nothing).ToArray()
                    Catch
                        Continue For
                    End Try
                    For Each tp In tipos
                        If tp.IsAbstract OrElse tp.IsGenericTypeDefinition Then Continue For
                        Dim tipoControlo = TipoEstilizado(tp)
                        If tipoControlo Is Nothing Then Continue For
                        If tp.GetConstructor(Type.EmptyTypes) Is Nothing Then Continue For
                        lst.Add(New KeyValuePair(Of Type, Object)(tipoControlo, Activator.CreateInstance(tp)))
                    Next
                Next
                _estilizadores = lst
                Return lst
            End SyncLock
        End Function

        Private Shared Function TipoEstilizado(tp As Type) As Type
            Dim b = tp.BaseType
            While b IsNot Nothing
                If b.IsGenericType AndAlso b.GetGenericTypeDefinition() Is GetType(BaseStyle(Of )) Then Return b.GetGenericArguments()(0)
                b = b.BaseType
            End While
            Return Nothing
        End Function

    End Class

End Namespace
