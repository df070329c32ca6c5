''' <summary>
''' Contract for types that set up their permissions through one call.
''' </summary>
Public Interface ISecure
    Sub ConfiguraPermissoes()
End Interface
