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
    ''' Builds one fixed-width customs record from the form and writes it to CUSREP.txt in the
    ''' export folder. Each field is padded or cut to a set width, so the order of the pieces fixes
    ''' the column positions.
    ''' </summary>
    Private Sub btEDI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEDI.Click
        Dim Data As String
        Dim COLHO As String
        Dim Carrier_Code As String
        Dim CP_VESSEL As String
        Dim CP_VOY As String
        Dim mm As Integer
        Dim tempMM() As String
        Dim temp As String
        Dim CallHHMM As String
        Dim Lineno As String

        Dim CP_MASTER_NAME As String
        Dim ArrivalDDMMYY As String
        Dim BerthDDMMYY As String
        Dim COLDA As String
        Dim COLF As String
        Dim PortArrival As String
        Dim portfromcode As String
        Dim COLG As String
        Dim portToCode As String
        Dim COLY As String
        Dim PrevCovoy As String
        Dim COLH As String
        Dim stremp As String
        Dim CNI As String
        Dim COLDH As String
        Dim COLDJ As String
        Dim CNTNO As String
        Dim GWEIGHT As String
        Dim GWEIGHTs As String
        Dim GWEIGHTi As String
        Dim Unit As String
        Dim Weight_NW As String
        Dim NW_GW_CODE As String

        Data = ""
        COLHO = ""
        Carrier_Code = ""
        CP_VOY = ""
        Lineno = gen.FullSpace("", 10)
        COLY = gen.FullSpace("", 8)
        ArrivalDDMMYY = ""
        CallHHMM = ""
        BerthDDMMYY = ""
        PrevCovoy = ""
        CP_VESSEL = ""
        CP_MASTER_NAME = ""
        COLF = ""
        portToCode = ""
        portfromcode = ""
        COLG = ""
        COLH = ""
        stremp = ""
        CNI = ""
        COLDH = ""
        GWEIGHT = ""
        COLDJ = ""
        CNTNO = ""
        NW_GW_CODE = ""
        Unit = ""
        COLDA = ""
        Weight_NW = ""
        PortArrival = ""
        GWEIGHTs = ""
        GWEIGHTi = ""

        modGParam.SqlConn = Conn.OpenConnection("")

        Dim stSql As String = "select * from Profile "
        ds = Conn.SelectDataset(stSql, "Profile", modGParam.SqlConn)
        dt = ds.Tables("Profile")

        ' Every Profile row is scanned. The last row with a non-empty pathEDIFile wins, and if
        ' none has one, sPathEDI keeps whatever value it already held.
        For Each dr In dt.Rows
            If dr("pathEDIFile").ToString <> "" Then
                modGParam.sPathEDI = dr("pathEDIFile").ToString

            End If
        Next
        Conn.CloseConnection(modGParam.SqlConn)
        If System.IO.File.Exists(modGParam.sPathEDI) = True Then
            Kill(modGParam.sPathEDI)
        End If

        ' Export is refused until the record has a reference number. The Profile lookup above
        ' still runs either way.
        If txRefno.Text = "" Then
            MsgBox("Plaese Save Data Before Export EDI File !!!")
        Else
            Try
                ' The export folder is created on first use, so a new profile path needs no manual
                ' setup.
                If System.IO.Directory.Exists(modGParam.sPathEDI) = False Then
                    MkDir(modGParam.sPathEDI)
                End If

                ' The file name is appended with no separator, so pathEDIFile must end in a path
                ' separator for the file to land inside that folder.
                Dim sFileName As String = modGParam.sPathEDI & "CUSREP.txt"
                ' Any earlier export is removed, so each run produces a file holding just this one
                ' line.
                If System.IO.File.Exists(sFileName) = True Then
                    Kill(sFileName)
                End If

                modGParam.SqlConn = Conn.OpenConnection(modGParam.StrConn)
                Try
                    ' Single quotes in the tax id are doubled so the value stays inside the SQL string
                    ' literal.
                    ds = Conn.SelectDataset("Select * from shipagent Where tax_id = '" & Replace(Trim(txShipId.Text), "'", "''") & "'", "ship", modGParam.SqlConn)
                    dt = ds.Tables("ship")
                Finally
                    Conn.CloseConnection(modGParam.SqlConn)
                End Try

                COLHO = gen.FullSpace("4", 1)
                ' Only the first matching agent is used. If no agent has this tax id, Rows(0)
                ' throws and the Catch below shows the exception, so no file is written.
                Carrier_Code = gen.FullSpace(Mid(dt.Rows(0)("shipagent_code").ToString, 1, 13), 13)
                CP_VOY = gen.FullSpace(Mid(txVoy.Text, 1, 10), 10)
                PrevCovoy = gen.FullSpace(Mid(cbCallsign.Text, 1, 7), 7)
                Lineno = gen.FullSpace("", 10)
                COLY = gen.FullSpace("", 8)
                CP_VESSEL = gen.FullSpace(Trim(txVessel.Text), 35)
                CP_MASTER_NAME = gen.FullSpace(Trim(txMaster.Text), 35)
                ' Both dates are written year first as eight digits, whatever the variable names
                ' suggest.
                BerthDDMMYY = dtpBerth.Value.ToString("yyyyMMdd", CultureInfo.InvariantCulture)
                ArrivalDDMMYY = dtpArrival.Value.ToString("yyyyMMdd", CultureInfo.InvariantCulture)
                ' The arrival time uses the 24-hour clock, four digits with no separator.
                CallHHMM = dtpArrival.Value.ToString("HHmm")
                ' Both port codes are taken from the same port of discharge box.
                portToCode = gen.FullSpace(txPOD.Text, 5)
                portfromcode = gen.FullSpace(txPOD.Text, 5)
                ' COLG takes the first two characters of the last port, and COLH takes the full
                ' code.
                COLG = gen.FullSpace(Mid(txLastport.Text, 1, 2), 2)
                COLH = gen.FullSpace(txLastport.Text, 5)

                stremp = gen.FullSpace(txNational.Text, 2)
                ' Net and gross tonnage keep only the part before the dot; the decimals are
                ' dropped, not rounded. For example, "5321.75" becomes "5321" before padding to 7.
                temp = gen.FormatNumber(txNet.Text, "2")
                tempMM = Split(temp, ".")
                mm = UBound(tempMM)
                CNI = gen.FullSpaceFront(tempMM(0), 7)
                temp = gen.FormatNumber(txGross.Text, "2")
                tempMM = Split(temp, ".")
                mm = UBound(tempMM)
                COLDH = gen.FullSpaceFront(tempMM(0), 7)

                temp = gen.FormatNumber(txDead.Text, "2")
                tempMM = Split(temp, ".")
                mm = UBound(tempMM)
                ' With a decimal part, the whole part is padded to 12 and the fraction cut to at
                ' most three digits. Without a dot, "000" is used, so the field stays 15
                ' characters either way.
                If mm > 0 Then
                    GWEIGHTs = gen.FullSpaceFront(tempMM(0), 12)
                    GWEIGHTi = gen.FullZero(Mid(tempMM(1), 1, 3), 3)
                Else
                    GWEIGHTs = gen.FullSpaceFront(tempMM(0), 12)
                    GWEIGHTi = "000"
                End If
                GWEIGHT = GWEIGHTs & GWEIGHTi

                COLDJ = gen.FullSpace(gen.FormatNumber(txMBLNo.Text, "2"), 4)
                CNTNO = gen.FullSpace(gen.FormatNumber(txContNo.Text, "2"), 5)

                temp = gen.FormatNumber(txGWeight.Text, "2")
                tempMM = Split(temp, ".")
                mm = UBound(tempMM)
                If mm > 0 Then
                    GWEIGHTs = gen.FullSpaceFront(tempMM(0), 12)
                    GWEIGHTi = gen.FullZero(Mid(tempMM(1), 1, 3), 3)
                Else
                    GWEIGHTs = gen.FullSpaceFront(tempMM(0), 12)
                    GWEIGHTi = "000"
                End If
                NW_GW_CODE = GWEIGHTs & GWEIGHTi

                Unit = gen.FullSpace(cbUnit.Text, 3)
                COLDA = gen.FullZero("", 7)
                ' These are constant values written into every record.
                Weight_NW = gen.FullSpace("C62", 3)
                COLF = gen.FullSpace(Trim("22"), 2)
                PortArrival = gen.FullSpace("", 4)

                ' The concatenation order is the column layout. With the widths passed here, the
                ' line is 1+13+10+7+10+8+35+35+8+8+4 = 139 characters, plus 75 on the next line
                ' and 39 on the last, for 253 in all. Changing any width shifts every later
                ' column.
                Data = COLHO & Carrier_Code & CP_VOY & PrevCovoy & Lineno & COLY & CP_VESSEL & CP_MASTER_NAME & BerthDDMMYY & ArrivalDDMMYY & CallHHMM
                Data = Data & portToCode & portfromcode & COLG & COLH & stremp & CNI & COLDH & GWEIGHT & COLDJ & CNTNO & NW_GW_CODE & Unit
                Data = Data & COLDA & Weight_NW & COLF & PortArrival & gen.FullSpace("", 23)

                ' The file was deleted above, so this normally takes the WriteLog branch and
                ' starts a fresh file.
                If (System.IO.File.Exists(sFileName) = True) Then
                    Wlog.AppendLog(sFileName, Data)
                Else
                    Wlog.WriteLog(sFileName, Data)
                End If


                MsgBox("Export File Complete : 1  Port")

                MsgBox("Export File To : " & sFileName & " Already")
            Catch ex As Exception
                ' Any failure in folder creation, lookup, formatting or writing ends up here and
                ' shows the full exception text.
                MsgBox(ex.ToString)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Builds exactly the same record as btEDI_Click, with the 23-space tail held in Filler. Both
    ''' handlers must be changed together or the two exports will stop matching.
    ''' </summary>
    Private Sub btPAT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPAT.Click
        Dim Data As String
        Dim COLHO As String
        Dim Carrier_Code As String
        Dim CP_VESSEL As String
        Dim CP_VOY As String
        Dim mm As Integer
        Dim tempMM() As String
        Dim temp As String
        Dim CallHHMM As String
        Dim Lineno As String

        Dim CP_MASTER_NAME As String
        Dim ArrivalDDMMYY As String
        Dim BerthDDMMYY As String
        Dim COLDA As String
        Dim COLF As String
        Dim PortArrival As String
        Dim portfromcode As String
        Dim COLG As String
        Dim portToCode As String
        Dim COLY As String
        Dim PrevCovoy As String
        Dim COLH As String
        Dim stremp As String
        Dim CNI As String
        Dim COLDH As String
        Dim COLDJ As String
        Dim CNTNO As String
        Dim GWEIGHT As String
        Dim GWEIGHTs As String
        Dim GWEIGHTi As String
        Dim Unit As String
        Dim Weight_NW As String
        Dim NW_GW_CODE As String

        Data = ""
        COLHO = ""
        Carrier_Code = ""
        CP_VOY = ""
        Lineno = gen.FullSpace("", 10)
        COLY = gen.FullSpace("", 8)
        ArrivalDDMMYY = ""
        CallHHMM = ""
        BerthDDMMYY = ""
        PrevCovoy = ""
        CP_VESSEL = ""
        CP_MASTER_NAME = ""
        COLF = ""
        portToCode = ""
        portfromcode = ""
        COLG = ""
        COLH = ""
        stremp = ""
        CNI = ""
        COLDH = ""
        GWEIGHT = ""
        COLDJ = ""
        CNTNO = ""
        NW_GW_CODE = ""
        Unit = ""
        COLDA = ""
        Weight_NW = ""
        PortArrival = ""
        GWEIGHTs = ""
        GWEIGHTi = ""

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
                    ds = Conn.SelectDataset("Select * from shipagent Where tax_id = '" & Replace(Trim(txShipId.Text), "'", "''") & "'", "ship", modGParam.SqlConn)
                    dt = ds.Tables("ship")
                Finally
                    Conn.CloseConnection(modGParam.SqlConn)
                End Try

                COLHO = gen.FullSpace("4", 1)
                Carrier_Code = gen.FullSpace(Mid(dt.Rows(0)("shipagent_code").ToString, 1, 13), 13)
                CP_VOY = gen.FullSpace(Mid(txVoy.Text, 1, 10), 10)
                PrevCovoy = gen.FullSpace(Mid(cbCallsign.Text, 1, 7), 7)
                Lineno = gen.FullSpace("", 10)
                COLY = gen.FullSpace("", 8)
                CP_VESSEL = gen.FullSpace(Trim(txVessel.Text), 35)
                CP_MASTER_NAME = gen.FullSpace(Trim(txMaster.Text), 35)
                BerthDDMMYY = dtpBerth.Value.ToString("yyyyMMdd", CultureInfo.InvariantCulture)
                ArrivalDDMMYY = dtpArrival.Value.ToString("yyyyMMdd", CultureInfo.InvariantCulture)
                CallHHMM = dtpArrival.Value.ToString("HHmm")
                portToCode = gen.FullSpace(txPOD.Text, 5)
                portfromcode = gen.FullSpace(txPOD.Text, 5)
                COLG = gen.FullSpace(Mid(txLastport.Text, 1, 2), 2)
                COLH = gen.FullSpace(txLastport.Text, 5)

                stremp = gen.FullSpace(txNational.Text, 2)
                temp = gen.FormatNumber(txNet.Text, "2")
                tempMM = Split(temp, ".")
                mm = UBound(tempMM)
                CNI = gen.FullSpaceFront(tempMM(0), 7)
                temp = gen.FormatNumber(txGross.Text, "2")
                tempMM = Split(temp, ".")
                mm = UBound(tempMM)
                COLDH = gen.FullSpaceFront(tempMM(0), 7)

                temp = gen.FormatNumber(txDead.Text, "2")
                tempMM = Split(temp, ".")
                mm = UBound(tempMM)
                If mm > 0 Then
                    GWEIGHTs = gen.FullSpaceFront(tempMM(0), 12)
                    GWEIGHTi = gen.FullZero(Mid(tempMM(1), 1, 3), 3)
                Else
                    GWEIGHTs = gen.FullSpaceFront(tempMM(0), 12)
                    GWEIGHTi = "000"
                End If
                GWEIGHT = GWEIGHTs & GWEIGHTi

                COLDJ = gen.FullSpace(gen.FormatNumber(txMBLNo.Text, "2"), 4)
                CNTNO = gen.FullSpace(gen.FormatNumber(txContNo.Text, "2"), 5)

                temp = gen.FormatNumber(txGWeight.Text, "2")
                tempMM = Split(temp, ".")
                mm = UBound(tempMM)
                If mm > 0 Then
                    GWEIGHTs = gen.FullSpaceFront(tempMM(0), 12)
                    GWEIGHTi = gen.FullZero(Mid(tempMM(1), 1, 3), 3)
                Else
                    GWEIGHTs = gen.FullSpaceFront(tempMM(0), 12)
                    GWEIGHTi = "000"
                End If
                NW_GW_CODE = GWEIGHTs & GWEIGHTi

                Unit = gen.FullSpace(cbUnit.Text, 3)
                COLDA = gen.FullZero("", 7)
                Weight_NW = gen.FullSpace("C62", 3)
                COLF = gen.FullSpace(Trim("22"), 2)
                PortArrival = gen.FullSpace("", 4)
                Dim Filler As String = gen.FullSpace("", 23)

                Data = COLHO & Carrier_Code & CP_VOY & PrevCovoy & Lineno & COLY & CP_VESSEL & CP_MASTER_NAME & BerthDDMMYY & ArrivalDDMMYY & CallHHMM
                Data = Data & portToCode & portfromcode & COLG & COLH & stremp & CNI & COLDH & GWEIGHT & COLDJ & CNTNO & NW_GW_CODE & Unit
                Data = Data & COLDA & Weight_NW & COLF & PortArrival & Filler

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
    ''' Reopens the header fields and the save button so a saved record's key details can be edited
    ''' again.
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
