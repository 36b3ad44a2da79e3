' Builds SQL text for querying and updating tblActivityResponse. The methods only return strings
' and execute nothing, so running them is left to the caller's connection. SelectDataManual turns
' text dates into an optional range filter on StatDatetime, SelectDataAuto selects rows whose
' CSVDatetime is still null, and UpdateCSVDATE sets that column for one row by ID.
Imports System.Data.OleDb

Public Class Cls_ActivityLog

    Function SelectDataRef() As String
        Return "SELECT Distinct ReferenceNo FROM tblActivityResponse "
    End Function

    Function SelectDataEntry() As String
        Return "SELECT Distinct EntryNo FROM tblActivityResponse "
    End Function

    ''' <summary>
    ''' Day is read from characters 1–2, month from 4–5 and year from 7–10, so each date must be
    ''' fixed-width text such as dd/mm/yyyy. That value becomes a yyyy-mm-dd literal in the query.
    ''' </summary>
    Function SelectDataManual(ByVal refer As String, ByVal sdate As String, ByVal edate As String) As String
        Dim str_sd_d As String = ""
        Dim str_sd_m As String = ""
        Dim str_sd_y As String = ""

        Dim str_ed_d As String = ""
        Dim str_ed_m As String = ""
        Dim str_ed_y As String = ""

        Dim str_sql As String = ""

        If Trim(sdate) = "" Then
        Else
            str_sd_d = Replace(Mid(sdate, 1, 2), "'", "''")
            str_sd_m = Replace(Mid(sdate, 4, 2), "'", "''")
            str_sd_y = Replace(Mid(sdate, 7, 4), "'", "''")
        End If

        If Trim(edate) = "" Then
        Else
            str_ed_d = Replace(Mid(edate, 1, 2), "'", "''")
            str_ed_m = Replace(Mid(edate, 4, 2), "'", "''")
            str_ed_y = Replace(Mid(edate, 7, 4), "'", "''")
        End If

        ' The ymd date format makes the server read the built literals as year-month-day, whatever
        ' the session language.
        str_sql = "set dateFormat ymd "
        ' The prefix ends in WHERE or AND so that a date condition can be appended directly after
        ' it.
        If Trim(refer) = "" Then
            str_sql = str_sql & " SELECT * FROM tblActivityResponse WHERE "
        Else
            str_sql = str_sql & "SELECT * FROM tblActivityResponse WHERE EntryNo = '" & Replace(Trim(refer), "'", "''") & "' AND "
        End If

        ' With neither date given, that prefix would end in a dangling WHERE or AND, so the
        ' statement is rebuilt here without any date filter.
        If Trim(sdate) = "" And Trim(edate) = "" Then
            If Trim(refer) = "" Then
                str_sql = "set dateFormat ymd " & "SELECT * FROM tblActivityResponse "
            Else
                str_sql = "set dateFormat ymd " & "SELECT * FROM tblActivityResponse WHERE EntryNo = '" & Replace(Trim(refer), "'", "''") & "'"
            End If
        ElseIf Trim(sdate) <> "" And Trim(edate) = "" Then
            str_sql = str_sql & " StatDatetime >= '" & str_sd_y & "-" & str_sd_m & "-" & str_sd_d & " 00:00:00' "
        ElseIf Trim(sdate) = "" And Trim(edate) <> "" Then
            ' The end bound uses 23:59:59 so rows from the whole end day are included.
            str_sql = str_sql & " StatDatetime <= '" & str_ed_y & "-" & str_ed_m & "-" & str_ed_d & " 23:59:59' "
        ElseIf Trim(sdate) <> "" And Trim(edate) <> "" Then
            str_sql = str_sql & " StatDatetime >= '" & str_sd_y & "-" & str_sd_m & "-" & str_sd_d & " 00:00:00' "
            str_sql = str_sql & " AND  StatDatetime <= '" & str_ed_y & "-" & str_ed_m & "-" & str_ed_d & " 23:59:59' "
        End If

        Return str_sql
    End Function

    Function SelectDataAuto() As String
        Return "SELECT * FROM tblActivityResponse WHERE CSVDatetime is null "
    End Function

    Function UpdateCSVDATE(ByVal id As String) As String
        ' The id is concatenated without quotes, so it must already be a numeric string.
        Return "UPDATE tblActivityResponse set CSVDatetime = getdate() WHERE ID = " & id
    End Function

End Class
