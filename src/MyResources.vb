' The project's own module (Faturacao.Web.MyResources), missing from src: returns the image from the
' Resources/Icons folder that DesignerResources.Enums.vb ties to each icon (an embedded resource).
Imports System.ComponentModel
Imports System.Reflection
Imports Gizmox.WebGUI.Common.Resources

Friend Module MyResources

    Private ReadOnly _nomesRecursos As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    ''' <summary>
    ''' File name (Description) of the icon.
    ''' </summary>
    Friend Function GetNomeFicheiro(icon As MyResourcesIcons) As String
        Dim campo = GetType(MyResourcesIcons).GetField([Enum].GetName(GetType(MyResourcesIcons), icon))
        If campo Is Nothing Then Return ""
        Dim desc = CType(Attribute.GetCustomAttribute(campo, GetType(DescriptionAttribute)), DescriptionAttribute)
        Return If(desc Is Nothing, "", desc.Description)
    End Function

    ''' <summary>
    ''' Name of the file's embedded resource (the one ending in ".Icons.file" or ".file").
    ''' </summary>
    Friend Function GetNomeRecurso(ficheiro As String) As String
        SyncLock _nomesRecursos
            Dim nome As String = Nothing
            If _nomesRecursos.TryGetValue(ficheiro, nome) Then Return nome
            Dim nomes = GetType(MyResourcesIcons).Assembly.GetManifestResourceNames()
            nome = nomes.FirstOrDefault(Function(n) n.EndsWith(".Icons." & ficheiro, StringComparison.OrdinalIgnoreCase))
            If nome Is Nothing Then nome = nomes.FirstOrDefault(Function(n) n.EndsWith("." & ficheiro, StringComparison.OrdinalIgnoreCase))
            If nome Is Nothing Then nome = "Faturacao.Web.Resources.Icons." & ficheiro
            _nomesRecursos(ficheiro) = nome
            Return nome
        End SyncLock
    End Function

    ''' <summary>
    ''' The icon's image, as a resource embedded in this assembly.
    ''' </summary>
    Friend Function GetIcon(icon As MyResourcesIcons) As AssemblyResourceHandle
        Return New AssemblyResourceHandle(GetType(MyResourcesIcons), GetNomeRecurso(GetNomeFicheiro(icon)))
    End Function

End Module
