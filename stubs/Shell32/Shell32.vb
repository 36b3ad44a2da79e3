' Stand-in for Shell32 (the Windows shell's COM interop, Interop.Shell32), written for this project.
' Only what the masters' UnZip calls: Shell.NameSpace gives a Folder for a folder or for a .zip file
' (as Explorer shows a zip as a folder); Folder.Items lists its entries; Folder.CopyHere copies those
' items into the folder, extracting zip entries for real with System.IO.Compression. It works at once
' (no background copy) and shows no progress or confirmation dialog: files already there are
' overwritten. vOptions is accepted and not read. Nothing else of the shell is here.

Imports System.Collections.Generic
Imports System.IO
Imports System.IO.Compression

Namespace Shell32

    ' The real Shell is a COM interface with a co-class; a class lets both `New Shell` and
    ' `New ShellClass` compile in Visual Basic.
    Public Class Shell
        ' Nothing when the path is neither an existing folder nor an existing file (the real Shell
        ' answers Nothing too).
        Public Function [NameSpace](ByVal vDir As Object) As Folder
            Dim p As String = CStr(vDir)
            If p Is Nothing OrElse p = "" Then Return Nothing
            If Directory.Exists(p) Then Return New Folder(p, False)
            If File.Exists(p) Then Return New Folder(p, True)
            Return Nothing
        End Function
    End Class

    Public Class ShellClass
        Inherits Shell
    End Class

    Public Class Folder
        Private ReadOnly _path As String
        Private ReadOnly _isZip As Boolean

        Friend Sub New(ByVal path As String, ByVal isZip As Boolean)
            _path = path
            _isZip = isZip
        End Sub

        Public Function Items() As FolderItems
            Return New FolderItems(_path, _isZip)
        End Function

        Public Sub CopyHere(ByVal vItem As Object, Optional ByVal vOptions As Object = Nothing)
            If _isZip Then Throw New IOException("Cannot copy into a zip file: " & _path)
            Dim items As FolderItems = TryCast(vItem, FolderItems)
            If items Is Nothing Then Throw New ArgumentException("CopyHere takes the FolderItems of a folder or zip file.")
            items.CopyTo(_path)
        End Sub
    End Class

    Public Class FolderItems
        Private ReadOnly _source As String
        Private ReadOnly _isZip As Boolean

        Friend Sub New(ByVal source As String, ByVal isZip As Boolean)
            _source = source
            _isZip = isZip
        End Sub

        Friend Sub CopyTo(ByVal target As String)
            Dim root As String = Path.GetFullPath(target)
            If _isZip Then
                Using zip As ZipArchive = ZipFile.OpenRead(_source)
                    For Each entry As ZipArchiveEntry In zip.Entries
                        Dim dest As String = Path.GetFullPath(Path.Combine(root, entry.FullName.Replace("\", "/")))
                        If Not dest.StartsWith(root.TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar, StringComparison.Ordinal) Then
                            Throw New IOException("Zip entry outside the target folder: " & entry.FullName)
                        End If
                        If entry.FullName.EndsWith("/") OrElse entry.FullName.EndsWith("\") Then
                            Directory.CreateDirectory(dest)
                        Else
                            Directory.CreateDirectory(Path.GetDirectoryName(dest))
                            Using src As Stream = entry.Open(), dst As New FileStream(dest, FileMode.Create, FileAccess.Write)
                                src.CopyTo(dst)
                            End Using
                        End If
                    Next
                End Using
            Else
                ' A folder's items: its files.
                For Each f As String In Directory.GetFiles(_source)
                    File.Copy(f, Path.Combine(root, Path.GetFileName(f)), True)
                Next
            End If
        End Sub
    End Class

End Namespace
