' Stand-in for ConvertYMCLIS.exe, written for this project: the converter frmImportData starts (ShellandWait,
' from the exe folder, with the workbook's path as its only argument) before it reads a CLIS container list
' given as an Excel workbook. It reads the .xls or .xlsx file with NPOI and writes, beside it, the same name
' with the extension .TXT: the fixed-width CLIS flat file (code page 874, CRLF) that ImportCLIS reads.
'
' Workbook layout, first sheet, row 1 holding column titles and one container per following row:
'   A Reference No.        B Receive Control No.   C Processing Indicator  D Ship Agent Tax No.
'   E Ship Agent Branch    F Callsign              G Voyage                H Registration ID
'   I Container No.        J Operator Tax No.      K Operator Branch       L POL
'   M Origin               N POD                   O Delivery              P Shed No.
'   Q Size and Type        R Container Action      S Container Status      T Container Type
'   U Gross Weight         V Weight Unit           W e-Seal No.            X Commodity
'   Y Remark
' Columns A-H are read from the first container row and give the 142-character header record; each
' container row gives a 775-character container record, the last one marked as the last entry.
' A row without a container number is skipped. Exit code 0 on success, 1 when the workbook can't be read.

Imports System.IO
Imports System.Text
Imports NPOI.SS.UserModel

Module Program

    Function Main(ByVal args As String()) As Integer
        ' The program is started as "<exe folder>\ConvertYMCLIS.exe"; Mono then takes the folder before the last
        ' "/" for the program's folder, so NPOI is looked for beside the exe file itself.
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf FindBeside
        Return ConvertBook(args)
    End Function

    Private Function FindBeside(ByVal sender As Object, ByVal e As ResolveEventArgs) As Reflection.Assembly
        Dim sDir As String = Path.GetDirectoryName(GetType(Program).Assembly.Location.Replace("\", "/"))
        Dim sFile As String = Path.Combine(sDir, New Reflection.AssemblyName(e.Name).Name & ".dll")
        If File.Exists(sFile) Then Return Reflection.Assembly.LoadFrom(sFile)
        Return Nothing
    End Function

    Private Function ConvertBook(ByVal args As String()) As Integer
        If args.Length = 0 Then
            Console.Error.WriteLine("usage: ConvertYMCLIS <workbook.xls|workbook.xlsx>")
            Return 1
        End If
        Dim sBook As String = String.Join(" ", args)
        Try
            Dim aRows As New List(Of String())
            Dim fmt As New DataFormatter()
            Using fs As New FileStream(sBook, FileMode.Open, FileAccess.Read)
                Dim wb As IWorkbook = WorkbookFactory.Create(fs)
                Dim sh As ISheet = wb.GetSheetAt(0)
                For r As Integer = sh.FirstRowNum + 1 To sh.LastRowNum
                    Dim row As IRow = sh.GetRow(r)
                    If row Is Nothing Then Continue For
                    Dim aCells(24) As String
                    For c As Integer = 0 To 24
                        Dim cell As ICell = row.GetCell(c)
                        aCells(c) = If(cell Is Nothing, "", Trim(fmt.FormatCellValue(cell)))
                    Next
                    If aCells(8) <> "" Then aRows.Add(aCells)
                Next
            End Using

            Dim sb As New StringBuilder
            If aRows.Count > 0 Then
                Dim h As String() = aRows(0)
                sb.Append(Fit(h(0), 13) & Fit(h(1), 17) & Fit(h(2), 2) & Fit(h(3), 17) & Fit(h(4), 6) & Fit(h(5), 35) & Fit(h(6), 17) & Fit(h(7), 35)).Append(vbCrLf)
            End If
            For i As Integer = 0 To aRows.Count - 1
                Dim c As String() = aRows(i)
                Dim sWeight As String = Weight(c(20))
                Dim s As String = Fit(c(8), 17) & Fit(c(9), 17) & Fit(c(10), 6) & Fit(c(11), 5) & Fit(c(12), 5) & Fit(c(13), 5) & Fit(c(14), 5) & Fit(c(15), 4)
                ' Transit and final port, stowage, second vessel and voyage are not in the workbook.
                s &= Fit("", 5) & Fit("", 5) & Fit("", 7) & Fit("", 35) & Fit("", 17)
                s &= Fit(c(16), 4) & Fit(c(17), 2) & Fit(c(18), 3) & Fit(c(19), 2)
                ' Material, reefer temperature, the five over-dimensions, then e-seal, UN number and IMO class.
                s &= Fit("", 1) & Fit("", 5) & Fit("", 3) & Fit("", 3) & Fit("", 3) & Fit("", 3) & Fit("", 3)
                s &= Fit(c(22), 35) & Fit("", 4) & Fit("", 4) & Fit(c(23), 35)
                s &= sWeight & Fit(c(21), 3) & Fit(c(24), 512) & If(i = aRows.Count - 1, "Y", "N")
                sb.Append(s).Append(vbCrLf)
            Next
            File.WriteAllText(Path.ChangeExtension(sBook, ".TXT"), sb.ToString(), Encoding.GetEncoding(874))
            Return 0
        Catch ex As Exception
            Console.Error.WriteLine("ConvertYMCLIS: " & ex.Message)
            Return 1
        End Try
    End Function

    ' Left-aligned in a field of n characters, cut to n.
    Private Function Fit(ByVal s As String, ByVal n As Integer) As String
        Return Left(s & Space(n), n)
    End Function

    ' The weight field: 10 integer digits and 6 decimals, zero-filled; blank when the cell is blank.
    Private Function Weight(ByVal s As String) As String
        If s = "" Then Return Space(16)
        Dim d As Decimal = Decimal.Parse(s.Replace(",", ""), Globalization.CultureInfo.InvariantCulture)
        Return Format(Math.Truncate(d), "0000000000") & Format((d - Math.Truncate(d)) * 1000000D, "000000")
    End Function

End Module
