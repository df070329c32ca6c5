''' <summary>
''' Contract for a control that saves, validates its data and reports whether its service is active.
''' </summary>
Public Interface IConfigMultibancoControl
    Function Gravar() As Boolean
    Function DadosValidos() As Boolean
    Function ServicoAtivo() As Boolean
End Interface
