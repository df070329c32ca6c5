' Holds image resource handles for data-grid cell actions and other icons as shared properties,
' visible to all code in the application domain.
Imports Gizmox.WebGUI.Common.Resources

Public Class StylerInit
    ''' <summary>
    ''' Each handle stays Nothing until some code assigns it.
    ''' </summary>
    Public Shared Property ImgEditCellDG As AssemblyResourceHandle
    Public Shared Property ImgDeleteCellDG As AssemblyResourceHandle
    Public Shared Property ImgCopyCellDG As AssemblyResourceHandle
    Public Shared Property ImgPrintCellDG As AssemblyResourceHandle
    Public Shared Property ImgErrorCellDG As AssemblyResourceHandle
    Public Shared Property ImgOkVerdeCellDG As AssemblyResourceHandle
    Public Shared Property ImgLupaProcurar As AssemblyResourceHandle
    Public Shared Property ImgNotas As AssemblyResourceHandle
End Class
