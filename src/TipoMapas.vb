''' <summary>
''' Kinds of map, with fixed integer values from 0 to 3.
''' </summary>
Public Enum TipoMapas
    MapasVendas = 0
    MapasCC = 1
    TodosMapas = 2
    MapasAluno = 3
End Enum
