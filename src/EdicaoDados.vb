''' <summary>
''' Declares an empty public class that has no members, fields or behaviour.
''' </summary>
Public Class EdicaoDados

End Class
