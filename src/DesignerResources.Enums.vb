' Two Friend enums name resource images and icons, and each member's Description attribute holds
' the file name of its resource. The icons enum maps each member name to a .png or .gif file. The
' images enum holds only the placeholder member Nenhuma.
Imports System.ComponentModel

''' <summary>
''' Enumera as imagens existentes na pasta Resources
''' </summary>
''' <remarks></remarks>
Friend Enum MyResourcesImages
    <Description("")> _
    Nenhuma
End Enum

''' <summary>
''' Enumera os icons existentes na pasta Resources -> Icons
''' </summary>
''' <remarks></remarks>
Friend Enum MyResourcesIcons
    <Description("add2.png")> add
    <Description("printer.png")> printer
    <Description("lapis.png")> lapis
    <Description("delete.png")> deleteX
    <Description("okVerde.png")> okVerde
    <Description("list.png")> Lista
    <Description("search-icon.png")> Find
    ''' <summary>
    ''' This member and EliminarIconFlat carry the same file name, so the Description alone cannot
    ''' identify a single member.
    ''' </summary>
    <Description("btflat_eliminar_ativo.png")> delete
    <Description("guardarPequenoAnimado.gif")> GuardarPequenoAnimado
    <Description("GuardarPequenoInativo.png")> GuardarPequenoInativo
    <Description("btflat_eliminar_ativo.png")> EliminarIconFlat
    <Description("copy.png")> Copiar
    <Description("alert.png")> alert
    <Description("ok.png")> LetraOk
    <Description("sim.png")> LetraSim
    <Description("nao.png")> LetraNao
    <Description("bt_f.png")> LetraF
    <Description("Update.png")> Refrescar
    <Description("botao_arquivar.png")> Arquivar
    <Description("import.png")> Importar
    <Description("document-valid-icon.png")> ValidarDoc
    <Description("Excel-icon32.png")> Excel
    <Description("notas.png")> Notas
    <Description("up.png")> Up
    <Description("down.png")> Down
    <Description("config.png")> Config
End Enum
