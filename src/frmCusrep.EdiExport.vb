' Builds one positional customs report record from the vessel header fields on this form and
' writes it to CUSREP.txt in the EDI folder named in the Profile table. Both export handlers
' follow the same order: read the folder path from Profile, require a saved reference number,
' create the folder if needed, delete any earlier report, look up the ship agent row by tax id,
' then format each field and join them in a fixed order. The second handler builds the same record
' and adds one more field at the end, made by gen.FullSpace with width 23. The handlers share the
' form-level connection, dataset, table, row and path fields, and both write to the same file. A
' third handler re-enables the header controls for editing.
Imports System.IO
Imports System.Globalization

Partial Public Class frmCusrep
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every field except the ship agent code comes from the form controls, so whatever is on
    ''' screen at click time is exported. The ship agent code comes from the database.
    ''' </summary>
    Private Sub btEDI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEDI.Click
        Dim Buffer As String
        Dim Arr() As String
        Const FileRep As String = "CUSREP"
        Dim RptOutf As String
        Dim ST_Date, ST_Time, SH_Date As String
        Dim Callsign As String
        Dim FullTon As String
        Dim nDead As String
        Dim WriteCols As Integer

        ' StrOut collects the record in three steps. The order of fields in those steps is the
        ' layout, so inserting or reordering a field moves every later position.
        Dim StrOut As String = ""

        '************************************************
        Dim P_RECORD_TYPE As String = ""
        Dim P_SHIPAGENT_CODE As String = ""
        Dim P_INT_VOYAGE As String = ""
        Dim P_EXT_VOYAGE As String = gen.FullSpace("", 10)
        Dim P_AGENT_REF As String = gen.FullSpace("", 8)
        ST_Date = ""
        ST_Time = ""
        SH_Date = ""
        Callsign = ""
        Dim P_VESSEL_NAME As String = ""
        Dim P_CAPTAIN As String = ""
        Dim P_PLATFORM As String = ""
        Dim P_PLATFORM1 As String = ""
        Dim P_PORT_LAST_CALL As String = ""
        Dim P_FLAG As String = ""
        Dim P_GROSS_WGT As String = ""
        Dim P_NETWGT As String = ""
        Dim P_DEADWGT As String = ""
        Dim P_INT_BLNO As String = ""
        Dim P_CONTNO As String = ""
        Dim P_CBM As String = ""
        Dim P_UNIT As String = ""
        Dim P_GATE As String = ""
        Dim P_BTR_AGENT_CODE As String = ""
        Dim P_PIER_CODE As String = ""
        Dim P_RECORD_TYPE_CODE As String = ""
        Dim P_RECORD_FORMAT As String = ""
        FullTon = ""
        nDead = ""
        '************************************************

        SqlConn = Conn.OpenConnection("")
        Dim Sqlstr As String = "select * from Profile "
        ds = Conn.SelectDataset(Sqlstr, "Profile", SqlConn)
        dt = ds.Tables("Profile")
        ' Each row with a non-empty pathEDIFile overwrites the last one, so the final such row
        ' wins. If no row has one, sPathEDI keeps whatever the shared field already held.
        For Each dr In dt.Rows
            If dr.Item("pathEDIFile").ToString <> "" Then
                sPathEDI = dr.Item("pathEDIFile").ToString
            End If
        Next
        Conn.CloseConnection(SqlConn)

        ' A plain file sitting at the folder path would stop MkDir, so it is deleted first. This
        ' runs before the reference check, so it happens even when the export is then refused.
        If File.Exists(sPathEDI) = True Then
            Kill(sPathEDI)
        End If

        ' An empty reference number is taken to mean the header has not been saved, and nothing is
        ' exported.
        If txRefno.Text = "" Then
            MsgBox("Plaese Save Data Before Export EDI File !!!")
            Exit Sub
        End If

        Try
            If Directory.Exists(sPathEDI) = False Then
                MkDir(sPathEDI)
            End If

            ' The file name is appended to the path as is, so the profile path must end with a
            ' directory separator. For example, "EDI\" gives "EDI\CUSREP.txt", but "EDI" gives
            ' "EDICUSREP.txt" beside the folder.
            RptOutf = sPathEDI + FileRep + ".txt"

            ' The previous report is deleted so that earlier exports are not kept alongside this
            ' one.
            If File.Exists(RptOutf) = True Then
                Kill(RptOutf)
            End If

            SqlConn = Conn.OpenConnection(StrConn)
            Try
                'Query Data
                ds = Conn.SelectDataset("Select * from shipagent Where tax_id = '" & Replace(Trim(txShipId.Text), "'", "''") & "'", "ship", SqlConn)
                dt = ds.Tables("ship")
            Finally
                Conn.CloseConnection(SqlConn)
            End Try

            '*****************************************************
            P_RECORD_TYPE = gen.FullSpace("4", 1)
            ' Only the first matching row is used. If no agent has this tax id, Rows(0) throws,
            ' the Catch shows the error, and no file is written.
            P_SHIPAGENT_CODE = gen.FullSpace(Mid(dt.Rows(0).Item("shipagent_code").ToString, 1, 13), 13)
            ' Mid keeps at most the first 10 characters of the voyage before gen.FullSpace is
            ' called with width 10. The call sign is cut to 7 characters the same way.
            P_INT_VOYAGE = gen.FullSpace(Microsoft.VisualBasic.Mid(txVoy.Text, 1, 10), 10)
            Callsign = gen.FullSpace(Microsoft.VisualBasic.Mid(cbCallsign.Text, 1, 7), 7)
            P_EXT_VOYAGE = gen.FullSpace("", 10)
            P_AGENT_REF = gen.FullSpace("", 8)
            ' Vessel name and master are trimmed but not cut with Mid, so any length limit depends
            ' on gen.FullSpace with width 35.
            P_VESSEL_NAME = gen.FullSpace(Trim(txVessel.Text), 35)
            P_CAPTAIN = gen.FullSpace(Trim(txMaster.Text), 35)
            ' Dates are formatted with the invariant culture, so the year digits are Gregorian
            ' whatever the machine's regional settings.
            ST_Date = dtpBerth.Value.ToString("yyyyMMdd", CultureInfo.InvariantCulture)   'ETB
            '********************************
            SH_Date = dtpArrival.Value.ToString("yyyyMMdd", CultureInfo.InvariantCulture) 'ETA
            ' Hours and minutes come from the arrival picker in 24-hour form, so 14:05 becomes
            ' "1405". The berth picker supplies only its date.
            ST_Time = dtpArrival.Value.ToString("HHmm")

            ' The port of discharge goes into two adjacent fields of width 5, so it appears twice
            ' in the record.
            P_PLATFORM1 = gen.FullSpace(txPOD.Text, 5)
            P_PLATFORM = gen.FullSpace(txPOD.Text, 5)
            ' The last port feeds two fields: its first two characters, then the whole text with
            ' width 5.
            P_PORT_LAST_CALL = gen.FullSpace(Mid(txLastport.Text, 1, 2), 2)
            P_GATE = gen.FullSpace(txLastport.Text, 5)
            P_FLAG = gen.FullSpace(txNational.Text, 2)      'National

            ' Net and gross weights keep only the part before the first "." of the formatted
            ' number. If Buffer is "1234.50", it splits into "1234" and "50", and only "1234" is
            ' passed on with width 7.
            Buffer = gen.FormatNumber(txNet.Text, "2")
            Arr = Split(Buffer, ".")
            WriteCols = UBound(Arr)
            P_NETWGT = gen.FullSpaceFront(Arr(0), 7)

            Buffer = gen.FormatNumber(txGross.Text, "2")
            Arr = Split(Buffer, ".")
            WriteCols = UBound(Arr)
            P_GROSS_WGT = gen.FullSpaceFront(Arr(0), 7)

            ' Deadweight is split into a whole part (width 12) and a fraction of at most three
            ' characters. With no "." in the formatted text, UBound is 0 and the fraction is the
            ' literal "000". For example, "1234.5" gives "1234" and "5" before gen.FullZero with
            ' width 3, while "1234" gives "1234" and "000".
            Buffer = gen.FormatNumber(txDead.Text, "2")
            Arr = Split(Buffer, ".")
            WriteCols = UBound(Arr)
            If WriteCols > 0 Then
                FullTon = gen.FullSpaceFront(Arr(0), 12)
                nDead = gen.FullZero(Mid(Arr(1), 1, 3), 3)
            Else
                FullTon = gen.FullSpaceFront(Arr(0), 12)
                nDead = "000"
            End If
            ' The two parts are joined with no separator, so the decimal point is implied by
            ' position.
            P_DEADWGT = FullTon + nDead

            ' The bill and container counts pass the whole formatted string, including any point,
            ' into fields of width 4 and 5.
            P_INT_BLNO = gen.FullSpace(gen.FormatNumber(txMBLNo.Text, "2"), 4)
            P_CONTNO = gen.FullSpace(gen.FormatNumber(txContNo.Text, "2"), 5)
            ' txGWeight goes through the same whole/fraction split as deadweight and fills the
            ' P_CBM slot.
            Buffer = gen.FormatNumber(txGWeight.Text, "2")
            Arr = Split(Buffer, ".")
            WriteCols = UBound(Arr)
            If WriteCols > 0 Then
                FullTon = gen.FullSpaceFront(Arr(0), 12)
                nDead = gen.FullZero(Mid(Arr(1), 1, 3), 3)
            Else
                FullTon = gen.FullSpaceFront(Arr(0), 12)
                nDead = "000"
            End If
            P_CBM = FullTon + nDead
            P_UNIT = gen.FullSpace(cbUnit.Text, 3)

            ' These four fields are built from constants only and never depend on form input.
            P_BTR_AGENT_CODE = gen.FullZero("", 7)
            P_RECORD_TYPE_CODE = gen.FullSpace("C62", 3)
            P_PIER_CODE = gen.FullSpace(Trim("23"), 2)
            P_RECORD_FORMAT = gen.FullSpace("", 4)

            ' First segment: record type, agent, voyage, call sign, blank external voyage and
            ' agent reference, vessel, master, then berth date, arrival date and arrival time.
            StrOut = P_RECORD_TYPE _
                     + P_SHIPAGENT_CODE _
                     + P_INT_VOYAGE _
                     + Callsign _
                     + P_EXT_VOYAGE _
                     + P_AGENT_REF _
                     + P_VESSEL_NAME _
                     + P_CAPTAIN _
                     + ST_Date _
                     + SH_Date _
                     + ST_Time

            StrOut = StrOut _
                     + P_PLATFORM1 _
                     + P_PLATFORM _
                     + P_PORT_LAST_CALL _
                     + P_GATE _
                     + P_FLAG _
                     + P_NETWGT _
                     + P_GROSS_WGT _
                     + P_DEADWGT _
                     + P_INT_BLNO _
                     + P_CONTNO _
                     + P_CBM _
                     + P_UNIT

            StrOut = StrOut _
                     + P_BTR_AGENT_CODE _
                     + P_RECORD_TYPE_CODE _
                     + P_PIER_CODE _
                     + P_RECORD_FORMAT
            '************************************************
            If File.Exists(RptOutf) = True Then
                Wlog.AppendLog(RptOutf, StrOut)
            Else
                Wlog.WriteLog(RptOutf, StrOut)
            End If

            ' The count in this message is fixed text, not a computed value.
            MsgBox("Export File Complete : 1  Port")
            MsgBox("Export File To : " + RptOutf + " Already")

        Catch ex As Exception
            ' ex.ToString shows the exception type, message and stack trace to the user.
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same steps and field values as btEDI_Click, written to the same CUSREP.txt, so running
    ''' either handler replaces the other's output. The only difference is the extra trailing field.
    ''' </summary>
    Private Sub btPAT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPAT.Click
        Dim Buffer As String
        Dim Arr() As String
        Const FileRep As String = "CUSREP"
        Dim RptOutf As String
        Dim ST_Date, ST_Time, SH_Date As String
        Dim Callsign As String
        Dim FullTon As String
        Dim nDead As String
        Dim WriteCols As Integer
        Dim sPAT_User As String

        Dim StrOut As String = ""

        '************************************************
        Dim P_RECORD_TYPE As String = ""
        Dim P_SHIPAGENT_CODE As String = ""
        Dim P_INT_VOYAGE As String = ""
        Dim P_EXT_VOYAGE As String = gen.FullSpace("", 10)
        Dim P_AGENT_REF As String = gen.FullSpace("", 8)
        ST_Date = ""
        ST_Time = ""
        SH_Date = ""
        Callsign = ""
        Dim P_VESSEL_NAME As String = ""
        Dim P_CAPTAIN As String = ""
        Dim P_PLATFORM As String = ""
        Dim P_PLATFORM1 As String = ""
        Dim P_PORT_LAST_CALL As String = ""
        Dim P_FLAG As String = ""
        Dim P_GROSS_WGT As String = ""
        Dim P_NETWGT As String = ""
        Dim P_DEADWGT As String = ""
        Dim P_INT_BLNO As String = ""
        Dim P_CONTNO As String = ""
        Dim P_CBM As String = ""
        Dim P_UNIT As String = ""
        Dim P_GATE As String = ""
        Dim P_BTR_AGENT_CODE As String = ""
        Dim P_PIER_CODE As String = ""
        Dim P_RECORD_TYPE_CODE As String = ""
        Dim P_RECORD_FORMAT As String = ""
        FullTon = ""
        nDead = ""
        '************************************************

        SqlConn = Conn.OpenConnection("")
        Dim Sqlstr As String = "select * from Profile "
        ds = Conn.SelectDataset(Sqlstr, "Profile", SqlConn)
        dt = ds.Tables("Profile")
        For Each dr In dt.Rows
            If dr.Item("pathEDIFile").ToString <> "" Then
                sPathEDI = dr.Item("pathEDIFile").ToString
            End If
        Next
        Conn.CloseConnection(SqlConn)

        If File.Exists(sPathEDI) = True Then
            Kill(sPathEDI)
        End If

        If txRefno.Text = "" Then
            MsgBox("Plaese Save Data Before Export EDI File !!!")
            Exit Sub
        End If

        Try
            If Directory.Exists(sPathEDI) = False Then
                MkDir(sPathEDI)
            End If

            RptOutf = sPathEDI + FileRep + ".txt"

            If File.Exists(RptOutf) = True Then
                Kill(RptOutf)
            End If

            SqlConn = Conn.OpenConnection(StrConn)
            Try
                'Query Data
                ds = Conn.SelectDataset("Select * from shipagent Where tax_id = '" & Replace(Trim(txShipId.Text), "'", "''") & "'", "ship", SqlConn)
                dt = ds.Tables("ship")
            Finally
                Conn.CloseConnection(SqlConn)
            End Try

            '*****************************************************
            P_RECORD_TYPE = gen.FullSpace("4", 1)
            P_SHIPAGENT_CODE = gen.FullSpace(Mid(dt.Rows(0).Item("shipagent_code").ToString, 1, 13), 13)
            P_INT_VOYAGE = gen.FullSpace(Microsoft.VisualBasic.Mid(txVoy.Text, 1, 10), 10)
            Callsign = gen.FullSpace(Microsoft.VisualBasic.Mid(cbCallsign.Text, 1, 7), 7)
            P_EXT_VOYAGE = gen.FullSpace("", 10)
            P_AGENT_REF = gen.FullSpace("", 8)
            P_VESSEL_NAME = gen.FullSpace(Trim(txVessel.Text), 35)
            P_CAPTAIN = gen.FullSpace(Trim(txMaster.Text), 35)
            ST_Date = dtpBerth.Value.ToString("yyyyMMdd", CultureInfo.InvariantCulture)   'ETB
            '********************************
            SH_Date = dtpArrival.Value.ToString("yyyyMMdd", CultureInfo.InvariantCulture) 'ETA
            ST_Time = dtpArrival.Value.ToString("HHmm")

            P_PLATFORM1 = gen.FullSpace(txPOD.Text, 5)
            P_PLATFORM = gen.FullSpace(txPOD.Text, 5)
            P_PORT_LAST_CALL = gen.FullSpace(Mid(txLastport.Text, 1, 2), 2)
            P_GATE = gen.FullSpace(txLastport.Text, 5)
            P_FLAG = gen.FullSpace(txNational.Text, 2)      'National

            Buffer = gen.FormatNumber(txNet.Text, "2")
            Arr = Split(Buffer, ".")
            WriteCols = UBound(Arr)
            P_NETWGT = gen.FullSpaceFront(Arr(0), 7)

            Buffer = gen.FormatNumber(txGross.Text, "2")
            Arr = Split(Buffer, ".")
            WriteCols = UBound(Arr)
            P_GROSS_WGT = gen.FullSpaceFront(Arr(0), 7)

            ' Deadweight and the P_CBM weight use the same whole/fraction split as in btEDI_Click,
            ' with "000" when no point is present.
            Buffer = gen.FormatNumber(txDead.Text, "2")
            Arr = Split(Buffer, ".")
            WriteCols = UBound(Arr)
            If WriteCols > 0 Then
                FullTon = gen.FullSpaceFront(Arr(0), 12)
                nDead = gen.FullZero(Mid(Arr(1), 1, 3), 3)
            Else
                FullTon = gen.FullSpaceFront(Arr(0), 12)
                nDead = "000"
            End If
            P_DEADWGT = FullTon + nDead

            P_INT_BLNO = gen.FullSpace(gen.FormatNumber(txMBLNo.Text, "2"), 4)
            P_CONTNO = gen.FullSpace(gen.FormatNumber(txContNo.Text, "2"), 5)
            Buffer = gen.FormatNumber(txGWeight.Text, "2")
            Arr = Split(Buffer, ".")
            WriteCols = UBound(Arr)
            If WriteCols > 0 Then
                FullTon = gen.FullSpaceFront(Arr(0), 12)
                nDead = gen.FullZero(Mid(Arr(1), 1, 3), 3)
            Else
                FullTon = gen.FullSpaceFront(Arr(0), 12)
                nDead = "000"
            End If
            P_CBM = FullTon + nDead
            P_UNIT = gen.FullSpace(cbUnit.Text, 3)

            P_BTR_AGENT_CODE = gen.FullZero("", 7)
            P_RECORD_TYPE_CODE = gen.FullSpace("C62", 3)
            P_PIER_CODE = gen.FullSpace(Trim("23"), 2)
            P_RECORD_FORMAT = gen.FullSpace("", 4)
            ' This blank field of width 23 is the only value that differs from the EDI export.
            sPAT_User = gen.FullSpace("", 23)

            StrOut = P_RECORD_TYPE _
                     + P_SHIPAGENT_CODE _
                     + P_INT_VOYAGE _
                     + Callsign _
                     + P_EXT_VOYAGE _
                     + P_AGENT_REF _
                     + P_VESSEL_NAME _
                     + P_CAPTAIN _
                     + ST_Date _
                     + SH_Date _
                     + ST_Time

            StrOut = StrOut _
                     + P_PLATFORM1 _
                     + P_PLATFORM _
                     + P_PORT_LAST_CALL _
                     + P_GATE _
                     + P_FLAG _
                     + P_NETWGT _
                     + P_GROSS_WGT _
                     + P_DEADWGT _
                     + P_INT_BLNO _
                     + P_CONTNO _
                     + P_CBM _
                     + P_UNIT

            ' sPAT_User comes last, after the record format, so every earlier field keeps its
            ' position from the EDI record.
            StrOut = StrOut _
                     + P_BTR_AGENT_CODE _
                     + P_RECORD_TYPE_CODE _
                     + P_PIER_CODE _
                     + P_RECORD_FORMAT _
                     + sPAT_User
            '************************************************
            If File.Exists(RptOutf) = True Then
                Wlog.AppendLog(RptOutf, StrOut)
            Else
                Wlog.WriteLog(RptOutf, StrOut)
            End If

            MsgBox("Export File Complete : 1  Port")
            MsgBox("Export File To : " + RptOutf + " Already")

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Unlocks the header key fields and the btSEdit button so a saved header can be changed.
    ''' txRCVNO has both Enabled and ReadOnly set, since a read-only text box blocks typing even
    ''' when it is enabled.
    ''' </summary>
    Private Sub btEditH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEditH.Click
        txRCVNO.Enabled = True
        txRCVNO.ReadOnly = False
        cbCallsign.Enabled = True
        txVoy.Enabled = True
        txUserid.Enabled = True
        txShipId.Enabled = True
        btSEdit.Enabled = True
    End Sub

End Class
