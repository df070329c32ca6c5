' Stand-in for Visual WebGUI (Gizmox) on System.Windows.Forms.
' WebGUI message boxes and file dialogs, done the desktop way: the box is modal and the callback
' runs after it closes. A file upload is the choice of a local file.
Imports System.ComponentModel
Imports System.IO
Imports WF = System.Windows.Forms

Namespace Gizmox.WebGUI.Forms

    ''' <summary>Message box.</summary>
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
        ''' Shows the box (modal) and, when it closes, calls the callback with a form whose DialogResult is the answer.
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
    ''' Choice of a file to upload. ShowDialog opens a local file dialog. If the user picks a file, FileName
    ''' is its path, File is the file, and FileOk fires.
    ''' </summary>
    Public Class OpenFileDialog
        Inherits System.ComponentModel.Component

        Public Event FileOk As CancelEventHandler

        Public Sub New()
        End Sub

        Public Sub New(contentor As IContainer)
            contentor.Add(Me)
        End Sub

        ''' <summary>Path of the chosen file.</summary>
        Public Property FileName As String = ""
        ''' <summary>File type filter (WinForms format).</summary>
        Public Property Filter As String = ""
        Public Property Title As String = ""
        ''' <summary>Browser visual theme (no effect on the desktop).</summary>
        Public Property Theme As String
        ''' <summary>The chosen file.</summary>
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

        ''' <summary>A file uploaded by the user: its original name and its content.</summary>
        Public Class FicheiroEnviado
            Friend Sub New(caminho As String)
                Me.FileName = caminho
            End Sub

            ''' <summary>Local path of the file.</summary>
            Public ReadOnly Property FileName As String

            ''' <summary>File name as the user had it.</summary>
            Public ReadOnly Property OriginalFileName As String
                Get
                    Return Path.GetFileName(FileName)
                End Get
            End Property

            ''' <summary>The file's content, for reading.</summary>
            Public ReadOnly Property InputStream As Stream
                Get
                    Return System.IO.File.OpenRead(FileName)
                End Get
            End Property
        End Class
    End Class

End Namespace

Namespace Gizmox.WebGUI.Forms.Client

    ''' <summary>Browser storage. On the desktop it only keeps its description and version.</summary>
    Public Class ClientStorage
        Inherits System.ComponentModel.Component

        Public Property Description As String
        Public Property MajorVersion As UShort
        Public Property MinorVersion As UShort
    End Class

End Namespace
