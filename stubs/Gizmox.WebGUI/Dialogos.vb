' Substituto do Visual WebGUI (Gizmox) sobre System.Windows.Forms.
' Caixas de mensagem e de escolha de ficheiro do WebGUI, feitas à maneira do ambiente de trabalho:
' a caixa é modal e a função de retorno corre depois de fechar; o envio de um ficheiro (upload) é
' a escolha de um ficheiro local.
Imports System.ComponentModel
Imports System.IO
Imports WF = System.Windows.Forms

Namespace Gizmox.WebGUI.Forms

    ''' <summary>Caixa de mensagem.</summary>
    Public NotInheritable Class MessageBox
        Private Sub New()
        End Sub

        Public Shared Function Show(texto As String) As DialogResult
            Return Show(texto, "", MessageBoxButtons.OK, MessageBoxIcon.None, Nothing)
        End Function

        Public Shared Function Show(texto As String, titulo As String) As DialogResult
            Return Show(texto, titulo, MessageBoxButtons.OK, MessageBoxIcon.None, Nothing)
        End Function

        Public Shared Function Show(texto As String, titulo As String, botoes As MessageBoxButtons) As DialogResult
            Return Show(texto, titulo, botoes, MessageBoxIcon.None, Nothing)
        End Function

        Public Shared Function Show(texto As String, titulo As String, botoes As MessageBoxButtons, icone As MessageBoxIcon) As DialogResult
            Return Show(texto, titulo, botoes, icone, Nothing)
        End Function

        Public Shared Function Show(texto As String, titulo As String, botoes As MessageBoxButtons, aoFechar As EventHandler) As DialogResult
            Return Show(texto, titulo, botoes, MessageBoxIcon.None, aoFechar)
        End Function

        ''' <summary>
        ''' Mostra a caixa (modal) e, ao fechar, chama a função de retorno com uma janela cujo DialogResult é a resposta.
        ''' </summary>
        Public Shared Function Show(texto As String, titulo As String, botoes As MessageBoxButtons, icone As MessageBoxIcon, aoFechar As EventHandler) As DialogResult
            Dim r = WF.MessageBox.Show(texto, titulo, CType(CInt(botoes), WF.MessageBoxButtons), CType(CInt(icone), WF.MessageBoxIcon))
            If aoFechar IsNot Nothing Then
                Using resposta As New Form()
                    resposta.Text = titulo
                    resposta.DialogResult = r
                    aoFechar(resposta, EventArgs.Empty)
                End Using
            End If
            Return CType(CInt(r), DialogResult)
        End Function
    End Class

    ''' <summary>
    ''' Escolha de um ficheiro a enviar. ShowDialog abre a escolha de ficheiro local; se o utilizador
    ''' escolher um, FileName é o seu caminho, File o ficheiro, e dispara FileOk.
    ''' </summary>
    Public Class OpenFileDialog
        Inherits System.ComponentModel.Component

        Public Event FileOk As CancelEventHandler

        Public Sub New()
        End Sub

        Public Sub New(contentor As IContainer)
            contentor.Add(Me)
        End Sub

        ''' <summary>Caminho do ficheiro escolhido.</summary>
        Public Property FileName As String = ""
        ''' <summary>Filtro de tipos de ficheiro (formato do WinForms).</summary>
        Public Property Filter As String = ""
        Public Property Title As String = ""
        ''' <summary>Tema visual do browser (sem efeito no ambiente de trabalho).</summary>
        Public Property Theme As String
        ''' <summary>O ficheiro escolhido.</summary>
        Public ReadOnly Property File As FicheiroEnviado

        Public Sub ShowDialog()
            Using d As New WF.OpenFileDialog()
                d.Filter = Filter
                d.Title = Title
                d.CheckFileExists = True
                If d.ShowDialog() <> WF.DialogResult.OK Then Exit Sub
                FileName = d.FileName
                _File = New FicheiroEnviado(d.FileName)
            End Using
            Dim e As New CancelEventArgs()
            RaiseEvent FileOk(Me, e)
        End Sub

        ''' <summary>Um ficheiro enviado pelo utilizador: o nome original e o conteúdo.</summary>
        Public Class FicheiroEnviado
            Friend Sub New(caminho As String)
                Me.FileName = caminho
            End Sub

            ''' <summary>Caminho local do ficheiro.</summary>
            Public ReadOnly Property FileName As String

            ''' <summary>Nome do ficheiro tal como o utilizador o tinha.</summary>
            Public ReadOnly Property OriginalFileName As String
                Get
                    Return Path.GetFileName(FileName)
                End Get
            End Property

            ''' <summary>O conteúdo do ficheiro (para ler).</summary>
            Public ReadOnly Property InputStream As Stream
                Get
                    Return System.IO.File.OpenRead(FileName)
                End Get
            End Property
        End Class
    End Class

End Namespace

Namespace Gizmox.WebGUI.Forms.Client

    ''' <summary>Armazenamento no browser; no ambiente de trabalho só guarda a sua descrição e versão.</summary>
    Public Class ClientStorage
        Inherits System.ComponentModel.Component

        Public Property Description As String
        Public Property MajorVersion As UShort
        Public Property MinorVersion As UShort
    End Class

End Namespace
