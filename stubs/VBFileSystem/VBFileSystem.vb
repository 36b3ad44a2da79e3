' Stand-in for part of Microsoft.VisualBasic.FileSystem (Visual Basic's run-time file functions), written
' for this project. On Windows, FileOpen/LineInput/Print read and write sequential files in the system
' ANSI code page (874 on the program's home system); Mono's Microsoft.VisualBasic reads and writes UTF-8
' whatever the code page, which shifts the program's fixed-width Thai records. Only what the program
' calls is here: FreeFile, FileOpen in the modes Input, Output and Append, EOF, LineInput, Print and
' FileClose. The module is in the global namespace: Visual Basic looks a simple name up in the
' namespaces that hold the code, the global one last, before any Imports of the file or the project, so
' the program's unqualified calls (src/ZenneLin.vbproj references this project) bind to these members
' and not to Microsoft.VisualBasic's FileSystem module, also in the files that import Microsoft.VisualBasic
' themselves (a project-level Import of the module would lose to those).
'
' The code page is that of Encoding.Default. For 874, Mono's own table reads bytes &H80-&H9F as "?" and
' &HA0 and &HDB-&HDE as tone marks, so a file of other bytes (UTF-8 XML) does not read back as it was
' written; the table here is Windows': the Thai letters at &HA1-&HFB, the euro sign, ellipsis, quotes and
' dashes at &H80-&H97, the no-break space at &HA0, and each byte that code page 874 leaves unassigned
' read as a character of its own (U+0081-U+009F, U+F8C1-U+F8C8) and written back as that byte. A
' character the code page lacks is written as "?". No byte-order mark is looked for or written.
'
' Not here: the Random and Binary modes, Input/Write/PrintLine and the rest of FileSystem; print zones,
' TAB/SPC and number formatting of Print (the program prints single strings); record locks.

Imports System.Collections.Generic
Imports System.IO
Imports System.Text
Imports Microsoft.VisualBasic

Public Module AnsiFileSystem

    ' The open files by file number: a reader for Input, a writer for Output and Append.
    Private ReadOnly oFiles As New Dictionary(Of Integer, Object)
    Private oAnsi As Encoding

    ' The system ANSI code page.
    Private Function Ansi() As Encoding
        If oAnsi Is Nothing Then
            If Encoding.Default.CodePage = 874 Then
                oAnsi = New ThaiEncoding()
            Else
                oAnsi = Encoding.Default
            End If
        End If
        Return oAnsi
    End Function

    ' The lowest file number not in use (1-255).
    Public Function FreeFile() As Integer
        For i As Integer = 1 To 255
            If Not oFiles.ContainsKey(i) Then Return i
        Next
        Throw New IOException("Too many files.")
    End Function

    ' Input reads an existing file; Output creates or empties it; Append creates it or writes after its
    ' end. Share Default is LockReadWrite, as in Visual Basic. Access and RecordLength are not read
    ' (Input reads, Output and Append write).
    Public Sub FileOpen(ByVal FileNumber As Integer, ByVal FileName As String, ByVal Mode As OpenMode,
                        Optional ByVal Access As OpenAccess = OpenAccess.Default,
                        Optional ByVal Share As OpenShare = OpenShare.Default,
                        Optional ByVal RecordLength As Integer = -1)
        If oFiles.ContainsKey(FileNumber) Then Throw New IOException("File already open.")
        Dim eShare As FileShare
        Select Case Share
            Case OpenShare.Shared : eShare = FileShare.ReadWrite
            Case OpenShare.LockRead : eShare = FileShare.Write
            Case OpenShare.LockWrite : eShare = FileShare.Read
            Case Else : eShare = FileShare.None
        End Select
        Select Case Mode
            Case OpenMode.Input
                oFiles(FileNumber) = New StreamReader(New FileStream(FileName, FileMode.Open, FileAccess.Read, eShare), Ansi(), False)
            Case OpenMode.Output
                oFiles(FileNumber) = New StreamWriter(New FileStream(FileName, FileMode.Create, FileAccess.Write, eShare), Ansi())
            Case OpenMode.Append
                oFiles(FileNumber) = New StreamWriter(New FileStream(FileName, FileMode.Append, FileAccess.Write, eShare), Ansi())
            Case Else
                Throw New NotSupportedException("FileOpen mode " & Mode.ToString & " is not in this stand-in.")
        End Select
    End Sub

    ' True at the end of a file open for Input.
    Public Function EOF(ByVal FileNumber As Integer) As Boolean
        Dim o = TryCast(OpenFile(FileNumber), StreamReader)
        Return o Is Nothing OrElse o.Peek() < 0
    End Function

    ' The next line, without its CR, LF or CR LF.
    Public Function LineInput(ByVal FileNumber As Integer) As String
        Dim s = CType(OpenFile(FileNumber), StreamReader).ReadLine()
        If s Is Nothing Then Throw New EndOfStreamException("Input past end of file.")
        Return s
    End Function

    ' Writes the values as they are, with no line break of its own.
    Public Sub Print(ByVal FileNumber As Integer, ByVal ParamArray Output() As Object)
        Dim o = CType(OpenFile(FileNumber), StreamWriter)
        For Each v In Output
            o.Write(CStr(v))
        Next
    End Sub

    ' Closes the files given, or all files when none is given. A number not open is passed over.
    Public Sub FileClose(ByVal ParamArray FileNumbers() As Integer)
        Dim a As New List(Of Integer)
        If FileNumbers Is Nothing OrElse FileNumbers.Length = 0 Then a.AddRange(oFiles.Keys) Else a.AddRange(FileNumbers)
        For Each i In a
            If oFiles.ContainsKey(i) Then
                CType(oFiles(i), IDisposable).Dispose()
                oFiles.Remove(i)
            End If
        Next
    End Sub

    Private Function OpenFile(ByVal FileNumber As Integer) As Object
        If Not oFiles.ContainsKey(FileNumber) Then Throw New IOException("Bad file name or number.")
        Return oFiles(FileNumber)
    End Function

End Module

' Code page 874 as Windows has it (see the top of this file).
Friend NotInheritable Class ThaiEncoding
    Inherits Encoding

    Private ReadOnly aChar(255) As Char
    Private ReadOnly oByte As New Dictionary(Of Char, Byte)

    Public Sub New()
        MyBase.New(874)
        Dim aPunct() As Integer = {&H2018, &H2019, &H201C, &H201D, &H2022, &H2013, &H2014}
        For i As Integer = 0 To 255
            Dim c As Integer = i
            If i = &H80 Then
                c = &H20AC
            ElseIf i = &H85 Then
                c = &H2026
            ElseIf i >= &H91 AndAlso i <= &H97 Then
                c = aPunct(i - &H91)
            ElseIf i >= &HDB AndAlso i <= &HDE Then
                c = &HF8C1 + i - &HDB
            ElseIf i >= &HFC Then
                c = &HF8C5 + i - &HFC
            ElseIf i >= &HA1 Then
                c = &HE01 + i - &HA1
            End If
            aChar(i) = ChrW(c)
            oByte(ChrW(c)) = CByte(i)
        Next
    End Sub

    Public Overrides Function GetByteCount(ByVal chars() As Char, ByVal index As Integer, ByVal count As Integer) As Integer
        Return count
    End Function

    Public Overrides Function GetBytes(ByVal chars() As Char, ByVal charIndex As Integer, ByVal charCount As Integer, ByVal bytes() As Byte, ByVal byteIndex As Integer) As Integer
        For i As Integer = 0 To charCount - 1
            Dim b As Byte
            If Not oByte.TryGetValue(chars(charIndex + i), b) Then b = CByte(AscW("?"c))
            bytes(byteIndex + i) = b
        Next
        Return charCount
    End Function

    Public Overrides Function GetCharCount(ByVal bytes() As Byte, ByVal index As Integer, ByVal count As Integer) As Integer
        Return count
    End Function

    Public Overrides Function GetChars(ByVal bytes() As Byte, ByVal byteIndex As Integer, ByVal byteCount As Integer, ByVal chars() As Char, ByVal charIndex As Integer) As Integer
        For i As Integer = 0 To byteCount - 1
            chars(charIndex + i) = aChar(bytes(byteIndex + i))
        Next
        Return byteCount
    End Function

    Public Overrides Function GetMaxByteCount(ByVal charCount As Integer) As Integer
        Return charCount
    End Function

    Public Overrides Function GetMaxCharCount(ByVal byteCount As Integer) As Integer
        Return byteCount
    End Function
End Class
