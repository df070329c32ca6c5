' Stand-in for Visual WebGUI (Gizmox) on System.Windows.Forms.
' Image references (Gizmox.WebGUI.Common.Resources). On the desktop they load the image they name (an
' embedded resource or a file in the program's Resources folder), or a blank image if there is none.
Imports System.Drawing
Imports System.IO
Imports System.Reflection

Namespace Gizmox.WebGUI.Common.Resources

    ''' <summary>Reference to an image.</summary>
    Public MustInherit Class ResourceHandle

        Private _imagem As Image
        Private _carregada As Boolean

        ''' <summary>Resource or file name.</summary>
        Public ReadOnly Property File As String

        Protected Sub New(nome As String)
            File = If(nome, "")
        End Sub

        ''' <summary>The image, loaded once.</summary>
        Public ReadOnly Property Image As Image
            Get
                If Not _carregada Then
                    _carregada = True
                    Try
                        Using s = AbreConteudo()
                            If s IsNot Nothing Then
                                Using original = Image.FromStream(s)
                                    _imagem = New Bitmap(original)
                                End Using
                            End If
                        End Using
                    Catch ex As Exception
                        _imagem = Nothing
                    End Try
                    If _imagem Is Nothing Then _imagem = New Bitmap(16, 16)
                End If
                Return _imagem
            End Get
        End Property

        ''' <summary>The image content, or Nothing if there is none.</summary>
        Protected Overridable Function AbreConteudo() As Stream
            Return AbreFicheiro(File)
        End Function

        ''' <summary>File with the given name, looked up as given and in the program's Resources folder (and Resources/Icons).</summary>
        Protected Shared Function AbreFicheiro(nome As String) As Stream
            If String.IsNullOrWhiteSpace(nome) Then Return Nothing
            Dim base = AppDomain.CurrentDomain.BaseDirectory
            For Each caminho In {nome,
                                 Path.Combine(base, nome),
                                 Path.Combine(base, "Resources", nome),
                                 Path.Combine(base, "Resources", "Icons", nome),
                                 Path.Combine(base, "Resources", "Images", nome)}
                If System.IO.File.Exists(caminho) Then Return System.IO.File.OpenRead(caminho)
            Next
            Return Nothing
        End Function

        Public Shared Widening Operator CType(r As ResourceHandle) As Image
            Return If(r Is Nothing, Nothing, r.Image)
        End Operator

    End Class

    ''' <summary>Image embedded in an assembly (that of the given type), by resource name.</summary>
    Public Class AssemblyResourceHandle
        Inherits ResourceHandle

        Private ReadOnly _assembly As Assembly

        Public Sub New(tipo As Type, nomeRecurso As String)
            MyBase.New(nomeRecurso)
            _assembly = If(tipo Is Nothing, Nothing, tipo.Assembly)
        End Sub

        Protected Overrides Function AbreConteudo() As Stream
            If _assembly IsNot Nothing AndAlso File <> "" Then
                Dim s = _assembly.GetManifestResourceStream(File)
                If s IsNot Nothing Then Return s
                Dim nome = _assembly.GetManifestResourceNames().FirstOrDefault(Function(n) n.EndsWith("." & File, StringComparison.OrdinalIgnoreCase))
                If nome IsNot Nothing Then Return _assembly.GetManifestResourceStream(nome)
            End If
            Return AbreFicheiro(File)
        End Function
    End Class

    ''' <summary>Image from the program's Resources/Images folder.</summary>
    Public Class ImageResourceHandle
        Inherits ResourceHandle

        Public Sub New(nome As String)
            MyBase.New(nome)
        End Sub
    End Class

    ''' <summary>Icon from the program's Resources/Icons folder.</summary>
    Public Class IconResourceHandle
        Inherits ResourceHandle

        Public Sub New(nome As String)
            MyBase.New(nome)
        End Sub
    End Class

End Namespace
