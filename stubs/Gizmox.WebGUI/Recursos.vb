' Substituto do Visual WebGUI (Gizmox) sobre System.Windows.Forms.
' Referências a imagens (Gizmox.WebGUI.Common.Resources): no ambiente de trabalho carregam a imagem que
' nomeiam (recurso incorporado ou ficheiro da pasta Resources do programa); se não existir, imagem em branco.
Imports System.Drawing
Imports System.IO
Imports System.Reflection

Namespace Gizmox.WebGUI.Common.Resources

    ''' <summary>Referência a uma imagem.</summary>
    Public MustInherit Class ResourceHandle

        Private _imagem As Image
        Private _carregada As Boolean

        ''' <summary>Nome do recurso ou do ficheiro.</summary>
        Public ReadOnly Property File As String

        Protected Sub New(nome As String)
            File = If(nome, "")
        End Sub

        ''' <summary>A imagem (carregada uma vez).</summary>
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

        ''' <summary>O conteúdo da imagem, ou Nothing se não existir.</summary>
        Protected Overridable Function AbreConteudo() As Stream
            Return AbreFicheiro(File)
        End Function

        ''' <summary>Ficheiro com o nome dado, procurado tal como está e na pasta Resources (e Resources/Icons) do programa.</summary>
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

    ''' <summary>Imagem incorporada numa assembly (a do tipo dado), pelo nome do recurso.</summary>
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

    ''' <summary>Imagem da pasta Resources/Images do programa.</summary>
    Public Class ImageResourceHandle
        Inherits ResourceHandle

        Public Sub New(nome As String)
            MyBase.New(nome)
        End Sub
    End Class

    ''' <summary>Ícone da pasta Resources/Icons do programa.</summary>
    Public Class IconResourceHandle
        Inherits ResourceHandle

        Public Sub New(nome As String)
            MyBase.New(nome)
        End Sub
    End Class

End Namespace
