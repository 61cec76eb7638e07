' Stand-in for the Windows shell's Shell.Application, which Mono cannot make: a folder's CopyHere
' given a zip's items unpacks them there in the background, as the shell does, with only the members
' that FrmSetupHS calls.

Imports System.IO.Compression

Namespace Global.Shell

    <Runtime.InteropServices.ProgId("Shell.Application")>
    Public Class ShellApplication

        Public Function [NameSpace](ByVal path As Object) As ShellFolder
            Return New ShellFolder(CStr(path))
        End Function
    End Class

    Public Class ShellFolder
        Private ReadOnly Path As String

        Public Sub New(ByVal path As String)
            Me.Path = path
        End Sub

        ' A zip's items are all of its entries: the zip folder itself stands for them.
        Public Function Items() As ShellFolder
            Return Me
        End Function

        ' The options (such as 4, no progress dialog) change nothing here: no dialog is shown.
        Public Sub CopyHere(ByVal items As ShellFolder, ByVal options As Object)
            Dim Copier As New Threading.Thread(
                Sub()
                    Using Zip As ZipArchive = ZipFile.OpenRead(items.Path)
                        For Each Entry As ZipArchiveEntry In Zip.Entries
                            ' As the shell holds a file until it is written, no one may open it half
                            ' written: it is unpacked under another name and then renamed.
                            Dim Target As String = IO.Path.Combine(Path, Entry.FullName)
                            Entry.ExtractToFile(Target & ".part", True)
                            IO.File.Delete(Target)
                            IO.File.Move(Target & ".part", Target)
                        Next
                    End Using
                End Sub)
            Copier.Start()
        End Sub
    End Class

End Namespace
