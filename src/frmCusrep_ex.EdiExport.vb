' Both export buttons build a single fixed-width line from the values on this form and write it to
' CUSREP.txt in the EDI folder named by the Profile table, and a third button unlocks the header
' fields for editing. Each export handler first reads the folder from Profile and then looks up
' the ship agent by the tax id on the form. It then turns each form value into a fixed-width field
' through the gen helpers and joins the fields in one set order. The two export handlers build the
' same line and write to the same file, so whichever runs last leaves its output there. Both
' handlers use the form-level ds and dt and the shared modGParam connection, so each query
' replaces the one before it.
#Region "Imports"
Imports eman
Imports System.Globalization

#End Region

Partial Public Class frmCusrep_ex
    Inherits System.Windows.Forms.Form

#Region "Control event"
#Region "Declare"

#End Region
#Region "Export Story"
    ''' <summary>
    ''' Builds one record from the header fields and writes it as the only line of CUSREP.txt.
    ''' Nothing is written until txRefno holds a value, which is how the form shows the data was
    ''' saved. Any failure inside the Try, such as a missing ship agent or a file error, ends in a
    ''' message box showing the exception and writes no file.
    ''' </summary>
    Private Sub btEDI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEDI.Click
        Dim Data As String
        Dim P_RECORD_TYPE As String
        Dim P_SHIPAGENT_CODE As String
        Dim CP_VESSEL As String
        Dim CP_VOY As String
        Dim mm As Integer
        Dim tempMM() As String
        Dim temp As String
        Dim CallHHMM As String
        Dim P_EXT_VOYAGE As String

        Dim CP_MASTER_NAME As String
        Dim SH_Date As String
        Dim ST_Date As String
        Dim P_BTR_AGENT_CODE As String
        Dim P_PIER_CODE As String
        Dim P_RECORD_FORMAT As String
        Dim P_PLATFORM As String
        Dim P_PORT_LAST_CALL As String
        Dim portToCode As String
        Dim P_AGENT_REF As String
        Dim Callsign As String
        Dim P_GATE As String
        Dim P_FLAG As String
        Dim P_NETWGT As String
        Dim P_GROSS_WGT As String
        Dim P_INT_BLNO As String
        Dim CNTNO As String
        Dim P_DEADWGT As String
        Dim FullTon As String
        Dim nDead As String
        Dim Unit As String
        Dim P_RECORD_TYPE_CODE As String
        Dim P_CBM As String

        Data = ""
        P_RECORD_TYPE = ""
        P_SHIPAGENT_CODE = ""
        CP_VOY = ""
        P_EXT_VOYAGE = gen.FullSpace("", 10)
        P_AGENT_REF = gen.FullSpace("", 8)
        SH_Date = ""
        CallHHMM = ""
        ST_Date = ""
        Callsign = ""
        CP_VESSEL = ""
        CP_MASTER_NAME = ""
        P_PIER_CODE = ""
        portToCode = ""
        P_PLATFORM = ""
        P_PORT_LAST_CALL = ""
        P_GATE = ""
        P_FLAG = ""
        P_NETWGT = ""
        P_GROSS_WGT = ""
        P_DEADWGT = ""
        P_INT_BLNO = ""
        CNTNO = ""
        P_CBM = ""
        Unit = ""
        P_BTR_AGENT_CODE = ""
        P_RECORD_TYPE_CODE = ""
        P_RECORD_FORMAT = ""
        FullTon = ""
        nDead = ""

        modGParam.SqlConn = Conn.OpenConnection("")

        ' Every Profile row is scanned and each non-empty pathEDIFile overwrites sPathEDI, so the
        ' last such row wins. If no row has a path, sPathEDI keeps whatever value it already held.
        Dim stSql As String = "select * from Profile "
        ds = Conn.SelectDataset(stSql, "Profile", modGParam.SqlConn)
        dt = ds.Tables("Profile")

        For Each dr In dt.Rows
            If dr("pathEDIFile").ToString <> "" Then
                modGParam.sPathEDI = dr("pathEDIFile").ToString

            End If
        Next
        Conn.CloseConnection(modGParam.SqlConn)
        ' File.Exists is true only for a file, not a folder, so this removes a plain file sitting
        ' at the folder path. Without it, MkDir below would fail because a file already uses that
        ' name. This step and the Profile read run outside the Try, so errors here are not caught
        ' by it.
        If System.IO.File.Exists(modGParam.sPathEDI) = True Then
            Kill(modGParam.sPathEDI)
        End If

        If txRefno.Text = "" Then
            MsgBox("Plaese Save Data Before Export EDI File !!!")
        Else
            Try
                If System.IO.Directory.Exists(modGParam.sPathEDI) = False Then
                    MkDir(modGParam.sPathEDI)
                End If

                ' The file name is appended with no separator, so sPathEDI must already end with a
                ' path separator for the file to land inside the folder.
                Dim sFileName As String = modGParam.sPathEDI & "CUSREP.txt"
                ' The old file is deleted so that the export always starts a new file instead of
                ' adding to an earlier one.
                If System.IO.File.Exists(sFileName) = True Then
                    Kill(sFileName)
                End If

                modGParam.SqlConn = Conn.OpenConnection(modGParam.StrConn)
                Try
                    ' Single quotes in the tax id are doubled before the id is placed in the SQL
                    ' text. Rows(0) is read below with no check, so if no agent matches, the index
                    ' fails and the Catch shows the error.
                    ds = Conn.SelectDataset("Select * from shipagent Where tax_id = '" & Replace(Trim(txShipId.Text), "'", "''") & "'", "ship", modGParam.SqlConn)
                    dt = ds.Tables("ship")
                Finally
                    Conn.CloseConnection(modGParam.SqlConn)
                End Try

                P_RECORD_TYPE = gen.FullSpace("4", 1)
                ' Mid keeps at most the first 13 characters of the agent code, and the same width
                ' is then passed to FullSpace. Voyage and callsign are cut the same way, to 10 and
                ' 7.
                P_SHIPAGENT_CODE = gen.FullSpace(Mid(dt.Rows(0)("shipagent_code").ToString, 1, 13), 13)
                CP_VOY = gen.FullSpace(Mid(txVoy.Text, 1, 10), 10)
                Callsign = gen.FullSpace(Mid(cbCallsign.Text, 1, 7), 7)
                P_EXT_VOYAGE = gen.FullSpace("", 10)
                P_AGENT_REF = gen.FullSpace("", 8)
                ' Vessel and master names are trimmed but not cut with Mid, so text longer than 35
                ' characters is left to FullSpace.
                CP_VESSEL = gen.FullSpace(Trim(txVessel.Text), 35)
                CP_MASTER_NAME = gen.FullSpace(Trim(txMaster.Text), 35)
                ' Both dates are written year first as eight digits.
                ST_Date = dtpBerth.Value.ToString("yyyyMMdd", CultureInfo.InvariantCulture)
                SH_Date = dtpArrival.Value.ToString("yyyyMMdd", CultureInfo.InvariantCulture)
                ' HH gives a 24-hour clock, so an arrival at 2:05 PM is written as 1405, placed
                ' right after the arrival date.
                CallHHMM = dtpArrival.Value.ToString("HHmm")
                ' The port of discharge fills two adjacent fields with the same value.
                portToCode = gen.FullSpace(txPOD.Text, 5)
                P_PLATFORM = gen.FullSpace(txPOD.Text, 5)
                ' P_PORT_LAST_CALL takes the first two characters of the last port, and P_GATE takes the full
                ' code.
                P_PORT_LAST_CALL = gen.FullSpace(Mid(txLastport.Text, 1, 2), 2)
                P_GATE = gen.FullSpace(txLastport.Text, 5)

                P_FLAG = gen.FullSpace(txNational.Text, 2)
                ' Only the whole part of the net weight is kept. For example, if FormatNumber
                ' returns 1234.56, Split gives 1234 and 56, and only 1234 goes right-aligned into
                ' a 7-wide field. mm is computed but not used for the net and gross weights.
                temp = gen.FormatNumber(txNet.Text, "2")
                tempMM = Split(temp, ".")
                mm = UBound(tempMM)
                P_NETWGT = gen.FullSpaceFront(tempMM(0), 7)
                temp = gen.FormatNumber(txGross.Text, "2")
                tempMM = Split(temp, ".")
                mm = UBound(tempMM)
                P_GROSS_WGT = gen.FullSpaceFront(tempMM(0), 7)

                ' Deadweight is written as a 12-wide whole part followed by a 3-wide fraction. If
                ' the formatted text is 5000.25, FullTon comes from 5000 and nDead from 25 through
                ' FullZero. If there is no dot, mm is 0 and the fraction becomes 000.
                temp = gen.FormatNumber(txDead.Text, "2")
                tempMM = Split(temp, ".")
                mm = UBound(tempMM)
                If mm > 0 Then
                    FullTon = gen.FullSpaceFront(tempMM(0), 12)
                    nDead = gen.FullZero(Mid(tempMM(1), 1, 3), 3)
                Else
                    FullTon = gen.FullSpaceFront(tempMM(0), 12)
                    nDead = "000"
                End If
                P_DEADWGT = FullTon & nDead

                ' These two counts are formatted but not split, so the whole formatted text,
                ' including any decimal part, goes into the 4- and 5-wide fields.
                P_INT_BLNO = gen.FullSpace(gen.FormatNumber(txMBLNo.Text, "2"), 4)
                CNTNO = gen.FullSpace(gen.FormatNumber(txContNo.Text, "2"), 5)

                ' The measurement from txGWeight uses the same split as deadweight, with a 12-wide
                ' whole part and a 3-wide fraction.
                temp = gen.FormatNumber(txGWeight.Text, "2")
                tempMM = Split(temp, ".")
                mm = UBound(tempMM)
                If mm > 0 Then
                    FullTon = gen.FullSpaceFront(tempMM(0), 12)
                    nDead = gen.FullZero(Mid(tempMM(1), 1, 3), 3)
                Else
                    FullTon = gen.FullSpaceFront(tempMM(0), 12)
                    nDead = "000"
                End If
                P_CBM = FullTon & nDead

                Unit = gen.FullSpace(cbUnit.Text, 3)
                ' These fields are fixed for every export: the BTR agent code comes from an empty
                ' value through FullZero, the record type code is C62, the pier code is 22, and
                ' the record format is blank.
                P_BTR_AGENT_CODE = gen.FullZero("", 7)
                P_RECORD_TYPE_CODE = gen.FullSpace("C62", 3)
                P_PIER_CODE = gen.FullSpace(Trim("22"), 2)
                P_RECORD_FORMAT = gen.FullSpace("", 4)

                ' The order of concatenation sets the column layout of the record. Moving a field
                ' here shifts every field after it in the file.
                Data = P_RECORD_TYPE & P_SHIPAGENT_CODE & CP_VOY & Callsign & P_EXT_VOYAGE & P_AGENT_REF & CP_VESSEL & CP_MASTER_NAME & ST_Date & SH_Date & CallHHMM
                Data = Data & portToCode & P_PLATFORM & P_PORT_LAST_CALL & P_GATE & P_FLAG & P_NETWGT & P_GROSS_WGT & P_DEADWGT & P_INT_BLNO & CNTNO & P_CBM & Unit
                Data = Data & P_BTR_AGENT_CODE & P_RECORD_TYPE_CODE & P_PIER_CODE & P_RECORD_FORMAT & gen.FullSpace("", 23)

                ' CUSREP.txt was deleted earlier in this Try, so this check normally takes the
                ' WriteLog branch.
                If (System.IO.File.Exists(sFileName) = True) Then
                    Wlog.AppendLog(sFileName, Data)
                Else
                    Wlog.WriteLog(sFileName, Data)
                End If


                MsgBox("Export File Complete : 1  Port")

                MsgBox("Export File To : " & sFileName & " Already")
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Produces the same record as btEDI_Click from the same form values and writes it to the same
    ''' CUSREP.txt. The only difference in the code is that the 23-space tail is built into Filler
    ''' before the record is assembled. Running either button removes the file left by the other.
    ''' </summary>
    Private Sub btPAT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPAT.Click
        Dim Data As String
        Dim P_RECORD_TYPE As String
        Dim P_SHIPAGENT_CODE As String
        Dim CP_VESSEL As String
        Dim CP_VOY As String
        Dim mm As Integer
        Dim tempMM() As String
        Dim temp As String
        Dim CallHHMM As String
        Dim P_EXT_VOYAGE As String

        Dim CP_MASTER_NAME As String
        Dim SH_Date As String
        Dim ST_Date As String
        Dim P_BTR_AGENT_CODE As String
        Dim P_PIER_CODE As String
        Dim P_RECORD_FORMAT As String
        Dim P_PLATFORM As String
        Dim P_PORT_LAST_CALL As String
        Dim portToCode As String
        Dim P_AGENT_REF As String
        Dim Callsign As String
        Dim P_GATE As String
        Dim P_FLAG As String
        Dim P_NETWGT As String
        Dim P_GROSS_WGT As String
        Dim P_INT_BLNO As String
        Dim CNTNO As String
        Dim P_DEADWGT As String
        Dim FullTon As String
        Dim nDead As String
        Dim Unit As String
        Dim P_RECORD_TYPE_CODE As String
        Dim P_CBM As String

        Data = ""
        P_RECORD_TYPE = ""
        P_SHIPAGENT_CODE = ""
        CP_VOY = ""
        P_EXT_VOYAGE = gen.FullSpace("", 10)
        P_AGENT_REF = gen.FullSpace("", 8)
        SH_Date = ""
        CallHHMM = ""
        ST_Date = ""
        Callsign = ""
        CP_VESSEL = ""
        CP_MASTER_NAME = ""
        P_PIER_CODE = ""
        portToCode = ""
        P_PLATFORM = ""
        P_PORT_LAST_CALL = ""
        P_GATE = ""
        P_FLAG = ""
        P_NETWGT = ""
        P_GROSS_WGT = ""
        P_DEADWGT = ""
        P_INT_BLNO = ""
        CNTNO = ""
        P_CBM = ""
        Unit = ""
        P_BTR_AGENT_CODE = ""
        P_RECORD_TYPE_CODE = ""
        P_RECORD_FORMAT = ""
        FullTon = ""
        nDead = ""

        modGParam.SqlConn = Conn.OpenConnection("")

        Dim stSql As String = "select * from Profile "
        ds = Conn.SelectDataset(stSql, "Profile", modGParam.SqlConn)
        dt = ds.Tables("Profile")

        For Each dr In dt.Rows
            If dr("pathEDIFile").ToString <> "" Then
                modGParam.sPathEDI = dr("pathEDIFile").ToString

            End If
        Next
        Conn.CloseConnection(modGParam.SqlConn)
        ' As in btEDI_Click, a plain file at the folder path is removed before the folder is
        ' created, and this step runs outside the Try.
        If System.IO.File.Exists(modGParam.sPathEDI) = True Then
            Kill(modGParam.sPathEDI)
        End If

        If txRefno.Text = "" Then
            MsgBox("Plaese Save Data Before Export EDI File !!!")
        Else
            Try
                If System.IO.Directory.Exists(modGParam.sPathEDI) = False Then
                    MkDir(modGParam.sPathEDI)
                End If

                Dim sFileName As String = modGParam.sPathEDI & "CUSREP.txt"
                If System.IO.File.Exists(sFileName) = True Then
                    Kill(sFileName)
                End If

                modGParam.SqlConn = Conn.OpenConnection(modGParam.StrConn)
                Try
                    ' If no agent row matches this tax id, the Rows(0) read on the next statements
                    ' fails and the exception is shown by the Catch.
                    ds = Conn.SelectDataset("Select * from shipagent Where tax_id = '" & Replace(Trim(txShipId.Text), "'", "''") & "'", "ship", modGParam.SqlConn)
                    dt = ds.Tables("ship")
                Finally
                    Conn.CloseConnection(modGParam.SqlConn)
                End Try

                P_RECORD_TYPE = gen.FullSpace("4", 1)
                P_SHIPAGENT_CODE = gen.FullSpace(Mid(dt.Rows(0)("shipagent_code").ToString, 1, 13), 13)
                CP_VOY = gen.FullSpace(Mid(txVoy.Text, 1, 10), 10)
                Callsign = gen.FullSpace(Mid(cbCallsign.Text, 1, 7), 7)
                P_EXT_VOYAGE = gen.FullSpace("", 10)
                P_AGENT_REF = gen.FullSpace("", 8)
                CP_VESSEL = gen.FullSpace(Trim(txVessel.Text), 35)
                CP_MASTER_NAME = gen.FullSpace(Trim(txMaster.Text), 35)
                ST_Date = dtpBerth.Value.ToString("yyyyMMdd", CultureInfo.InvariantCulture)
                SH_Date = dtpArrival.Value.ToString("yyyyMMdd", CultureInfo.InvariantCulture)
                CallHHMM = dtpArrival.Value.ToString("HHmm")
                portToCode = gen.FullSpace(txPOD.Text, 5)
                P_PLATFORM = gen.FullSpace(txPOD.Text, 5)
                P_PORT_LAST_CALL = gen.FullSpace(Mid(txLastport.Text, 1, 2), 2)
                P_GATE = gen.FullSpace(txLastport.Text, 5)

                P_FLAG = gen.FullSpace(txNational.Text, 2)
                temp = gen.FormatNumber(txNet.Text, "2")
                tempMM = Split(temp, ".")
                mm = UBound(tempMM)
                P_NETWGT = gen.FullSpaceFront(tempMM(0), 7)
                temp = gen.FormatNumber(txGross.Text, "2")
                tempMM = Split(temp, ".")
                mm = UBound(tempMM)
                P_GROSS_WGT = gen.FullSpaceFront(tempMM(0), 7)

                temp = gen.FormatNumber(txDead.Text, "2")
                tempMM = Split(temp, ".")
                mm = UBound(tempMM)
                If mm > 0 Then
                    FullTon = gen.FullSpaceFront(tempMM(0), 12)
                    nDead = gen.FullZero(Mid(tempMM(1), 1, 3), 3)
                Else
                    FullTon = gen.FullSpaceFront(tempMM(0), 12)
                    nDead = "000"
                End If
                P_DEADWGT = FullTon & nDead

                P_INT_BLNO = gen.FullSpace(gen.FormatNumber(txMBLNo.Text, "2"), 4)
                CNTNO = gen.FullSpace(gen.FormatNumber(txContNo.Text, "2"), 5)

                ' The measurement from txGWeight follows the same 12-wide whole part plus 3-wide
                ' fraction rule as deadweight, with 000 when there is no dot.
                temp = gen.FormatNumber(txGWeight.Text, "2")
                tempMM = Split(temp, ".")
                mm = UBound(tempMM)
                If mm > 0 Then
                    FullTon = gen.FullSpaceFront(tempMM(0), 12)
                    nDead = gen.FullZero(Mid(tempMM(1), 1, 3), 3)
                Else
                    FullTon = gen.FullSpaceFront(tempMM(0), 12)
                    nDead = "000"
                End If
                P_CBM = FullTon & nDead

                Unit = gen.FullSpace(cbUnit.Text, 3)
                P_BTR_AGENT_CODE = gen.FullZero("", 7)
                P_RECORD_TYPE_CODE = gen.FullSpace("C62", 3)
                P_PIER_CODE = gen.FullSpace(Trim("22"), 2)
                P_RECORD_FORMAT = gen.FullSpace("", 4)
                ' The 23-space tail is the last field of the record, after the record format
                ' field.
                Dim Filler As String = gen.FullSpace("", 23)

                ' Field order must stay the same as in btEDI_Click so that both buttons produce
                ' the same column layout.
                Data = P_RECORD_TYPE & P_SHIPAGENT_CODE & CP_VOY & Callsign & P_EXT_VOYAGE & P_AGENT_REF & CP_VESSEL & CP_MASTER_NAME & ST_Date & SH_Date & CallHHMM
                Data = Data & portToCode & P_PLATFORM & P_PORT_LAST_CALL & P_GATE & P_FLAG & P_NETWGT & P_GROSS_WGT & P_DEADWGT & P_INT_BLNO & CNTNO & P_CBM & Unit
                Data = Data & P_BTR_AGENT_CODE & P_RECORD_TYPE_CODE & P_PIER_CODE & P_RECORD_FORMAT & Filler

                If (System.IO.File.Exists(sFileName) = True) Then
                    Wlog.AppendLog(sFileName, Data)
                Else
                    Wlog.WriteLog(sFileName, Data)
                End If


                MsgBox("Export File Complete : 1  Port")

                MsgBox("Export File To : " & sFileName & " Already")
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Unlocks the receive number, callsign, voyage, user id and ship tax id fields and enables
    ''' btSEdit. txRCVNO is made editable as well as enabled, and the other fields are only enabled.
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
#End Region
#End Region
End Class
