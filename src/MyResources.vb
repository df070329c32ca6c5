' Módulo próprio do projeto (Faturacao.Web.MyResources), em falta no src: devolve a imagem da pasta
' Resources/Icons que DesignerResources.Enums.vb associa a cada ícone (recurso incorporado).
Imports System.ComponentModel
Imports System.Reflection
Imports Gizmox.WebGUI.Common.Resources

Friend Module MyResources

    Private ReadOnly _nomesRecursos As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    ''' <summary>
    ''' Nome do ficheiro (Description) do ícone.
    ''' </summary>
    Friend Function GetNomeFicheiro(icon As MyResourcesIcons) As String
        Dim campo = GetType(MyResourcesIcons).GetField([Enum].GetName(GetType(MyResourcesIcons), icon))
        If campo Is Nothing Then Return ""
        Dim desc = CType(Attribute.GetCustomAttribute(campo, GetType(DescriptionAttribute)), DescriptionAttribute)
        Return If(desc Is Nothing, "", desc.Description)
    End Function

    ''' <summary>
    ''' Nome do recurso incorporado do ficheiro (o que termina em ".Icons.ficheiro" ou ".ficheiro").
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
    ''' Imagem do ícone, como recurso incorporado nesta assembly.
    ''' </summary>
    Friend Function GetIcon(icon As MyResourcesIcons) As AssemblyResourceHandle
        Return New AssemblyResourceHandle(GetType(MyResourcesIcons), GetNomeRecurso(GetNomeFicheiro(icon)))
    End Function

End Module
