' Applies fixed schema changes and reference-data loads to the application's SQL Server database,
' and writes each step's outcome to a daily log file. Both routines open one connection through
' Conn into the shared SqlConn field and run a For loop whose index picks the step, so a failing
' step does not stop the steps after it. Each log line goes to a file named after today's date
' under sPathLog; the first write of the day creates the file and later writes append to it. After
' the loop, each routine writes its own marker value into profile.CARoom and then closes the
' connection.
Imports System.IO

Partial Public Class MainMenu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Makes three ALTER TABLE changes, at loop indexes 0, 2 and 3, each in its own Try so that a
    ''' failure only writes an Error line for that step. Any exception that escapes an inner Catch
    ''' is swallowed by the empty outer Catch, and the loop goes on to the next index.
    ''' </summary>
    Private Sub UpdateStructure2()
        Dim sql As String
        Dim ds As New DataSet
        Dim dsTemp As DataSet
        Dim dt As New DataTable
        Dim dtTemp As DataTable
        Dim flag As Boolean = False
        Dim Gateway As String
        Dim strFileName As String
        Dim ID As String
        Dim Activtity As String
        Dim Doc As String
        Dim index As Integer

        'Create Log Folder
        If Not Directory.Exists(sPathLog) Then MkDir(sPathLog)
        ' sPathLog is joined directly to the file name, so it must already end with a path
        ' separator. The yyyyMMdd format gives an eight-digit name, so all runs on the same day
        ' share one log file.
        strFileName = sPathLog & Today.ToString("yyyyMMdd") & ".log"

        ID = ""
        Activtity = ""
        Doc = ""
        Gateway = ""

        dsTemp = New DataSet
        dtTemp = New DataTable
        ' SqlConn is a field of the form, not a local variable, and the same open connection
        ' serves every step below until CloseConnection at the end.
        SqlConn = Conn.OpenConnection(StrConn)
        For index = 0 To 3
            Try
                If index = 0 Then
                    ''''''''''''''''''''''' Change Field Name cust_address Type varchar(70) ''''''''''''''''''''''''''''''
                    Try
                        ' Only the column type changes; the column name and table stay the same.
                        ' If the call throws, the Catch below writes the Error line instead of the
                        ' Completed line.
                        sql = "Alter Table customer Alter Column cust_address varchar(70)"
                        flag = Conn.Update_Insert_Delete_Data(sql, SqlConn)

                        Activtity = "Step 1 : Update Table customer Field cust_address Completed "
                        ' The existence check picks the log call: on the first write of the day
                        ' the file is absent, so WriteLog is used, and AppendLog is used after
                        ' that. The same pattern repeats after every step in both routines.
                        If (File.Exists(strFileName)) Then
                            Wlog.AppendLog(strFileName, Activtity)
                        Else
                            Wlog.WriteLog(strFileName, Activtity)
                        End If
                    Catch ex As Exception
                        ' Unlike the error handler in UpdateStructure, this line carries no
                        ' exception message, so the log shows which step failed but not why.
                        Activtity = "Step 1 : Update Table customer Field cust_address(varchar(70)) Error "
                        If (File.Exists(strFileName)) Then
                            Wlog.AppendLog(strFileName, Activtity)
                        Else
                            Wlog.WriteLog(strFileName, Activtity)
                        End If
                    End Try
                ElseIf index = 1 Then
                ElseIf index = 2 Then
                    ''''''''''''''''''''''' Insert Field Name customer_all_detail Type varchar(512) ''''''''''''''''''''''''''''''
                    Try
                        ' SQL Server rejects an ADD for a column name the table already has, so on
                        ' a second run this step ends in the Catch and writes its Error line.
                        sql = "Alter Table customer Add customer_all_detail varchar(512)"
                        flag = Conn.Update_Insert_Delete_Data(sql, SqlConn)

                        Activtity = "Step 3 : Insert Table customer Field customer_all_detail Completed "
                        If (File.Exists(strFileName)) Then
                            Wlog.AppendLog(strFileName, Activtity)
                        Else
                            Wlog.WriteLog(strFileName, Activtity)
                        End If
                    Catch ex As Exception
                        Activtity = "Step 3 : Insert Table customer Field customer_all_detail(varchar(512)) Error "
                        If (File.Exists(strFileName)) Then
                            Wlog.AppendLog(strFileName, Activtity)
                        Else
                            Wlog.WriteLog(strFileName, Activtity)
                        End If
                    End Try
                ElseIf index = 3 Then
                    ''''''''''''''''''''''' Insert Field Name applicant_detail Type varchar(219) ''''''''''''''''''''''''''''''
                    Try
                        ' This step works on hman_bl_edi rather than customer, and it follows the
                        ' same re-run behaviour as the ADD above.
                        sql = "Alter Table hman_bl_edi Add applicant_detail varchar(219)"
                        flag = Conn.Update_Insert_Delete_Data(sql, SqlConn)

                        Activtity = "Step 4 : Insert Table hman_bl_edi Field applicant_detail Completed "
                        If (File.Exists(strFileName)) Then
                            Wlog.AppendLog(strFileName, Activtity)
                        Else
                            Wlog.WriteLog(strFileName, Activtity)
                        End If
                    Catch ex As Exception
                        Activtity = "Step 4 : Insert Table hman_bl_edi Field applicant_detail(varchar(219)) Error "
                        If (File.Exists(strFileName)) Then
                            Wlog.AppendLog(strFileName, Activtity)
                        Else
                            Wlog.WriteLog(strFileName, Activtity)
                        End If
                    End Try
                End If

            Catch

            End Try
        Next
        'Update Table Profile Set Column CARoom With "Update2"
        sql = "Update profile Set CARoom = 'Update2'"
        ' The marker is written after the loop whatever each step's outcome was, and it sits
        ' outside any Try. If this call throws, the exception leaves the method before
        ' CloseConnection runs.
        Conn.Update_Insert_Delete_Data(sql, SqlConn)

        ' Closes the connection that was opened before the loop, after the marker update has used
        ' it.
        Conn.CloseConnection(SqlConn)
    End Sub

    ''' <summary>
    ''' Runs nine steps, indexes 0 to 8: a rebuild of one gateway-specific running table, four
    ''' CREATE TABLE statements, and four delete-and-reload passes over lookup tables. Each step
    ''' logs a Completed line. A failure logs one Error line with the index and lets the loop
    ''' continue. The outer Try only catches what fails outside the loop, such as opening the
    ''' connection or the final marker update.
    ''' </summary>
    Private Sub UpdateStructure()
        Dim sql As String
        Dim ds As New DataSet
        Dim dt As New DataTable
        Dim dsTemp As DataSet
        Dim dtTemp As DataTable
        Dim Gateway As String
        Dim strFileName As String
        Dim ID As String
        Dim Activtity As String
        Dim Doc As String
        Dim index As Integer

        'Create Log Folder
        If Not Directory.Exists(sPathLog) Then MkDir(sPathLog)

        Try
            ' Builds the same daily log path as UpdateStructure2, so both routines write to one
            ' file when they run on the same day.
            strFileName = sPathLog & Today.ToString("yyyyMMdd") & ".log"

            ID = ""
            Activtity = ""
            Doc = ""
            Gateway = ""

            dsTemp = New DataSet
            dtTemp = New DataTable
            ' The opened connection is kept in the shared SqlConn field and reused by every step
            ' and by the marker update.
            SqlConn = Conn.OpenConnection(StrConn)
            ' The step order matters in two places: container_action and department must already
            ' exist, from steps 2 and 3, before steps 5 and 6 delete and reload them.
            For index = 0 To 8

                ' Errors here are written to the log as an Error line with the index and the
                ' exception message, and the loop goes on with the next step.
                Try
                    If index = 0 Then
                        ''''''''''''''''''''''''''''''''''''''''' Insert running_cat Default ''''''''''''''''''''''''''''''''''''''''
                        ID = "Select gateway From backup_gateway Where flag_default = '1'"
                        ds = Conn.SelectDataset(ID, "gw", SqlConn)
                        dt = ds.Tables("gw")
                        ' Only the first row is read, so with several default gateways the first
                        ' one returned wins. With no default row, Rows(0) throws, the inner Catch
                        ' skips the rest of step 0 and writes an Error line to the log for it.
                        Gateway = dt.Rows(0).Item("gateway").ToString

                        Dim sRunning As String = ""
                        Dim sDoccode As String = ""
                        Dim sPrefix As String = ""
                        Dim sDocName As String = ""
                        Dim sDocType As String = ""

                        ' The gateway value is trimmed and upper-cased before comparing, so a
                        ' stored " cat " matches the first branch. A value that matches none of
                        ' the three codes changes no running table, and step 0 writes no log line
                        ' in any case.
                        If UCase(Trim(Gateway)) = "CAT" Then
                            ' The running table is emptied first so that, after the loop, it holds
                            ' exactly one row for each active reference_no row.
                            sql = "Delete From running_cat "
                            Conn.Update_Insert_Delete_Data(sql, SqlConn)
                            Doc = "Select * From reference_no Where active_status = 'Y'"
                            dsTemp = Conn.SelectDataset(Doc, "ds", SqlConn)
                            dtTemp = dsTemp.Tables("ds")
                            ' Each active reference_no row is copied with seq_no fixed at 1 and
                            ' active_status 'Y'. The statements run one by one, so a failure
                            ' partway through ends the step with the earlier rows already sent.
                            For Each drow In dtTemp.Rows
                                sRunning = drow("running").ToString
                                sDoccode = drow("doc_code").ToString
                                sPrefix = drow("prefix").ToString
                                sDocName = drow("doc_name").ToString
                                sDocType = drow("doc_type").ToString
                                ' Text values have each single quote doubled so they stay valid
                                ' inside SQL string literals; for example, a doc_name of O'Neil is
                                ' sent as 'O''Neil'. running goes in unquoted as a number, so an
                                ' empty or null running leaves a gap in the values list.
                                sql = "Insert Into running_cat(seq_no,doc_code,prefix,running,doc_name,doc_type,active_status)" & _
                                "values(1,'" & Replace(sDoccode, "'", "''") & "','" & Replace(sPrefix, "'", "''") & "'," & sRunning & ",'" & Replace(sDocName, "'", "''") & "','" & Replace(sDocType, "'", "''") & "','Y')"
                                Conn.Update_Insert_Delete_Data(sql, SqlConn)
                            Next

                        ElseIf UCase(Trim(Gateway)) = "TRADESIAM" Then
                            sql = "Delete From running_ts "
                            Conn.Update_Insert_Delete_Data(sql, SqlConn)
                            Doc = "Select * From reference_no Where active_status = 'Y'"
                            dsTemp = Conn.SelectDataset(Doc, "ds", SqlConn)
                            dtTemp = dsTemp.Tables("ds")
                            For Each drow In dtTemp.Rows
                                sRunning = drow("running").ToString
                                sDoccode = drow("doc_code").ToString
                                sPrefix = drow("prefix").ToString
                                sDocName = drow("doc_name").ToString
                                sDocType = drow("doc_type").ToString
                                ' Same copy as the first branch, but prefix is written into this
                                ' table's mailbox column.
                                sql = "Insert Into running_ts(seq_no,doc_code,mailbox,running,doc_name,doc_type,active_status)" & _
                                                                "values(1,'" & Replace(sDoccode, "'", "''") & "','" & Replace(sPrefix, "'", "''") & "'," & sRunning & ",'" & Replace(sDocName, "'", "''") & "','" & Replace(sDocType, "'", "''") & "','Y')"
                                Conn.Update_Insert_Delete_Data(sql, SqlConn)
                            Next

                        ElseIf UCase(Trim(Gateway)) = "NETBAY" Then
                            sql = "Delete From running_nb "
                            Conn.Update_Insert_Delete_Data(sql, SqlConn)
                            Doc = "Select * From reference_no Where active_status = 'Y'"
                            dsTemp = Conn.SelectDataset(Doc, "ds", SqlConn)
                            dtTemp = dsTemp.Tables("ds")
                            For Each drow In dtTemp.Rows
                                sRunning = drow("running").ToString
                                sDoccode = drow("doc_code").ToString
                                sPrefix = drow("prefix").ToString
                                sDocName = drow("doc_name").ToString
                                sDocType = drow("doc_type").ToString
                                ' Same mapping as the previous branch, with prefix again going
                                ' into mailbox, but the rows go to running_nb.
                                sql = "Insert Into running_nb(seq_no,doc_code,mailbox,running,doc_name,doc_type,active_status)" & _
                                                                    "values(1,'" & Replace(sDoccode, "'", "''") & "','" & Replace(sPrefix, "'", "''") & "'," & sRunning & ",'" & Replace(sDocName, "'", "''") & "','" & Replace(sDocType, "'", "''") & "','Y')"
                                Conn.Update_Insert_Delete_Data(sql, SqlConn)
                            Next
                        End If

                    ElseIf index = 1 Then
                        ''''''''''''''''''''''''''''''''' Insert Table Name baplie_rack_det ''''''''''''''''''''''''''''
                        sql = "CREATE TABLE [dbo].[baplie_rack_det](" & _
                        "[reference_no] [varchar](13) NOT NULL," & _
                        "[seq_no] [numeric](20, 0) NOT NULL," & _
                        "[bl_no] [varchar](35) NOT NULL," & _
                        "[container_no] [varchar](17) NOT NULL,"
                        sql &= "[rack_no] [varchar](6) NOT NULL," & _
                        "[rack_description] [varchar](256) NULL," & _
                        "[container_wt] [decimal](11, 3) NULL," & _
                        "[last_entry] [varchar](1) NULL,  "
                        ' The five-column primary key lets the same reference_no, seq_no, bl_no
                        ' and container_no appear on several rows as long as rack_no differs each
                        ' time.
                        sql &= "CONSTRAINT [PK_baplie_rack_det] PRIMARY KEY CLUSTERED " & _
                        "(" & _
                        "[reference_no] ASC," & _
                        "[seq_no] ASC," & _
                        "[bl_no] ASC," & _
                        "[container_no] ASC," & _
                        "[rack_no] ASC" & _
                        ") ON [PRIMARY]" & _
                        ") ON [PRIMARY]"

                        Conn.Update_Insert_Delete_Data(sql, SqlConn)

                        Activtity = "Step 0 : Create baplie_rack_det Completed "
                        If (File.Exists(strFileName)) Then
                            Wlog.AppendLog(strFileName, Activtity)
                        Else
                            Wlog.WriteLog(strFileName, Activtity)
                        End If

                    ElseIf index = 2 Then
                        ''''''''''''''''''''''''''''''''' Insert Table Name  container_action ''''''''''''''''''''''''''''
                        sql = "CREATE TABLE [dbo].[container_action](" & _
                        "[CONTAINER_ACTION_CODE] [varchar](2) NOT NULL," & _
                        "[CONTAINER_ACTION_DESC] [varchar](50) NULL," & _
                        "[REMARK] [varchar](50) NULL,"
                        ' This primary key has no name given, so the server generates the
                        ' constraint name.
                        sql &= "PRIMARY KEY CLUSTERED " & _
                        "(" & _
                            "[CONTAINER_ACTION_CODE] ASC" & _
                        ") ON [PRIMARY]" & _
                        ") ON [PRIMARY]"

                        Conn.Update_Insert_Delete_Data(sql, SqlConn)

                        Activtity = "Step 1 : Create container_action Completed "
                        If (File.Exists(strFileName)) Then
                            Wlog.AppendLog(strFileName, Activtity)
                        Else
                            Wlog.WriteLog(strFileName, Activtity)
                        End If

                    ElseIf index = 3 Then
                        ''''''''''''''''''''''''''''''''' Insert Table Name  department ''''''''''''''''''''''''''''
                        sql = "CREATE TABLE [dbo].[department](" & _
                        "[ID] [bigint] IDENTITY(1,1) NOT NULL," & _
                        "[DepartID] [varchar](35) NULL," & _
                        "[DepartName] [varchar](200) NULL," & _
                        "[ConversionID] [varchar](35) NULL,"
                        sql &= "CONSTRAINT [PK_department] PRIMARY KEY CLUSTERED " & _
                        "(" & _
                        "[ID] ASC" & _
                        ") ON [PRIMARY]" & _
                        ") ON [PRIMARY]"

                        Conn.Update_Insert_Delete_Data(sql, SqlConn)

                        Activtity = "Step 2 : Create department Completed "
                        If (File.Exists(strFileName)) Then
                            Wlog.AppendLog(strFileName, Activtity)
                        Else
                            Wlog.WriteLog(strFileName, Activtity)
                        End If

                    ElseIf index = 4 Then
                        ''''''''''''''''''''''''''''''''' Insert Table Name  ISOType ''''''''''''''''''''''''''''
                        sql = "CREATE TABLE [dbo].[ISOType](" & _
                        "[ISOType_Code] [varchar](2) NOT NULL," & _
                        "[ISOType_Desc] [varchar](255) NULL,"
                        sql &= "CONSTRAINT [PK_ISOType] PRIMARY KEY CLUSTERED " & _
                        "(" & _
                            "[ISOType_Code] ASC" & _
                        ") ON [PRIMARY]" & _
                        ") ON [PRIMARY]"

                        Conn.Update_Insert_Delete_Data(sql, SqlConn)

                        Activtity = "Step 3 : Create baplie_rack_det Completed "
                        If (File.Exists(strFileName)) Then
                            Wlog.AppendLog(strFileName, Activtity)
                        Else
                            Wlog.WriteLog(strFileName, Activtity)
                        End If

                    ElseIf index = 5 Then
                        ''''''''''''''''''''''''''''''''' Insert Table Data container_action ''''''''''''''''''''''''''''
                        ''''''''''''''''''''''''''''''''' Delete All Data From Table container_action ''''''''''''''''''''''''''''
                        sql = "Delete From container_action"
                        Conn.Update_Insert_Delete_Data(sql, SqlConn)
                        sql = "Insert Into container_action (CONTAINER_ACTION_CODE ,CONTAINER_ACTION_DESC)values('2','RE - Export')"
                        Conn.Update_Insert_Delete_Data(sql, SqlConn)
                        sql = "Insert Into container_action (CONTAINER_ACTION_CODE ,CONTAINER_ACTION_DESC)values('5','SHIFTING')"
                        Conn.Update_Insert_Delete_Data(sql, SqlConn)
                        sql = "Insert Into container_action (CONTAINER_ACTION_CODE ,CONTAINER_ACTION_DESC)values('6','TRANSHIPMENT')"
                        Conn.Update_Insert_Delete_Data(sql, SqlConn)
                        sql = "Insert Into container_action (CONTAINER_ACTION_CODE ,CONTAINER_ACTION_DESC)values('7','TRANSIT')"
                        Conn.Update_Insert_Delete_Data(sql, SqlConn)
                        ' The code '11' is two characters, which is the most
                        ' CONTAINER_ACTION_CODE's varchar(2) can hold.
                        sql = "Insert Into container_action (CONTAINER_ACTION_CODE ,CONTAINER_ACTION_DESC)values('11','DIRECT DELIVERY')"
                        Conn.Update_Insert_Delete_Data(sql, SqlConn)
                        Activtity = "Step 4 : Insert container_action Completed "
                        If (File.Exists(strFileName)) Then
                            Wlog.AppendLog(strFileName, Activtity)
                        Else
                            Wlog.WriteLog(strFileName, Activtity)
                        End If

                    ElseIf index = 6 Then
                        ''''''''''''''''''''''''''''''''' Insert Table Data department ''''''''''''''''''''''''''''
                        ''''''''''''''''''''''''''''''''' Delete All Data From Table department ''''''''''''''''''''''''''''
                        sql = "Delete From department"
                        Conn.Update_Insert_Delete_Data(sql, SqlConn)
                        ' DepartID values repeat in this list, for example TCD appears twice with
                        ' different ConversionID values. The inserts still succeed because the
                        ' primary key is the IDENTITY ID, not DepartID.
                        sql = "Insert Into department (DepartID ,DepartName,ConversionID)values('TCD','กรมศุลกากร','TH0109940001630110000010021P8')"
                        Conn.Update_Insert_Delete_Data(sql, SqlConn)
                        sql = "Insert Into department (DepartID ,DepartName,ConversionID)values('BKK','การท่าเรือแห่งประเทศไทย ท่าเรือกรุงเทพ','TH0109940001654800000010021P1')"
                        Conn.Update_Insert_Delete_Data(sql, SqlConn)
                        sql = "Insert Into department (DepartID ,DepartName,ConversionID)values('LCB','การท่าเรือแห่งประเทศไทย ท่าเรือแหลมฉบัง','TH0109940001654800000000021P2')"
                        Conn.Update_Insert_Delete_Data(sql, SqlConn)
                        sql = "Insert Into department (DepartID ,DepartName,ConversionID)values('MD','กรมเจ้าท่า','TH0109940001623160000010021P2')"
                        Conn.Update_Insert_Delete_Data(sql, SqlConn)
                        sql = "Insert Into department (DepartID ,DepartName,ConversionID)values('TCD','กรมศุลกากร','TH0041010353980000000010001T5')"
                        Conn.Update_Insert_Delete_Data(sql, SqlConn)
                        sql = "Insert Into department (DepartID ,DepartName,ConversionID)values('BKK','การท่าเรือแห่งประเทศไทย ท่าเรือกรุงเทพ','TH0009940001654800000010011T9')"
                        Conn.Update_Insert_Delete_Data(sql, SqlConn)
                        sql = "Insert Into department (DepartID ,DepartName,ConversionID)values('LCB','การท่าเรือแห่งประเทศไทย ท่าเรือแหลมฉบัง','TH0009940001654800000000011T0')"
                        Conn.Update_Insert_Delete_Data(sql, SqlConn)
                        sql = "Insert Into department (DepartID ,DepartName,ConversionID)values('MD','กรมเจ้าท่า','TH0009940001623160000010011T0')"
                        Conn.Update_Insert_Delete_Data(sql, SqlConn)
                        sql = "Insert Into department (DepartID ,DepartName,ConversionID)values('OPS','สำนักงานปลัดกระทรวงคมนาคม','TH0009940001619720000010011T5')"
                        Conn.Update_Insert_Delete_Data(sql, SqlConn)
                        Activtity = "Step 6 : Insert department Completed "
                        If (File.Exists(strFileName)) Then
                            Wlog.AppendLog(strFileName, Activtity)
                        Else
                            Wlog.WriteLog(strFileName, Activtity)
                        End If

                    ElseIf index = 7 Then
                        ''''''''''' Delete All Data From Table container_status Insert Data type 4,7,8,9 ''''''''''''''''
                        sql = "Delete From container_status"
                        Conn.Update_Insert_Delete_Data(sql, SqlConn)
                        ' LAST_USER and LAST_UPDATED are given empty strings, not NULL, and seq_no
                        ' is passed as a quoted string.
                        sql = "Insert Into container_status(STATUS ,STATUS_DESC,LAST_USER,LAST_UPDATED,seq_no)values('4','MTY','','','1')"
                        Conn.Update_Insert_Delete_Data(sql, SqlConn)
                        sql = "Insert Into container_status(STATUS ,STATUS_DESC,LAST_USER,LAST_UPDATED,seq_no)values('7','LCL','','','2')"
                        Conn.Update_Insert_Delete_Data(sql, SqlConn)
                        sql = "Insert Into container_status(STATUS ,STATUS_DESC,LAST_USER,LAST_UPDATED,seq_no)values('8','FCL','','','4')"
                        Conn.Update_Insert_Delete_Data(sql, SqlConn)
                        sql = "Insert Into container_status(STATUS ,STATUS_DESC,LAST_USER,LAST_UPDATED,seq_no)values('9','LCL(CFS)','','','5')"
                        Conn.Update_Insert_Delete_Data(sql, SqlConn)

                        Activtity = "Step 7 : Insert container_status Type 9 Completed "
                        If (File.Exists(strFileName)) Then
                            Wlog.AppendLog(strFileName, Activtity)
                        Else
                            Wlog.WriteLog(strFileName, Activtity)
                        End If
                    ElseIf index = 8 Then
                        ''''''''''' Delete All Data From Table container_type Insert Data container_type ''''''''''''''''
                        sql = "Delete from container_type"
                        Conn.Update_Insert_Delete_Data(sql, SqlConn)
                        sql = "Insert Into container_type(CONTAINER_TYPE_CODE ,CONTAINER_TYPE_DESC)values('D','REEFER AS DRY')"
                        Conn.Update_Insert_Delete_Data(sql, SqlConn)
                        sql = "Insert Into container_type(CONTAINER_TYPE_CODE ,CONTAINER_TYPE_DESC)values('C','COTTON')"
                        Conn.Update_Insert_Delete_Data(sql, SqlConn)
                        sql = "Insert Into container_type(CONTAINER_TYPE_CODE ,CONTAINER_TYPE_DESC)values('H','HAZARDOUS')"
                        Conn.Update_Insert_Delete_Data(sql, SqlConn)
                        sql = "Insert Into container_type(CONTAINER_TYPE_CODE ,CONTAINER_TYPE_DESC)values('HD','HAZARDOUS AND REEFER AS DRY')"
                        Conn.Update_Insert_Delete_Data(sql, SqlConn)
                        sql = "Insert Into container_type(CONTAINER_TYPE_CODE ,CONTAINER_TYPE_DESC)values('HO','HAZARDOUS AND OVER-DIMENSION')"
                        Conn.Update_Insert_Delete_Data(sql, SqlConn)
                        sql = "Insert Into container_type(CONTAINER_TYPE_CODE ,CONTAINER_TYPE_DESC)values('HQ','HAZARDOUS AND HI-CUBE')"
                        Conn.Update_Insert_Delete_Data(sql, SqlConn)
                        sql = "Insert Into container_type(CONTAINER_TYPE_CODE ,CONTAINER_TYPE_DESC)values('OH','OVERHEIGHT')"
                        Conn.Update_Insert_Delete_Data(sql, SqlConn)
                        sql = "Insert Into container_type(CONTAINER_TYPE_CODE ,CONTAINER_TYPE_DESC)values('OW','OVERWIDTH')"
                        Conn.Update_Insert_Delete_Data(sql, SqlConn)
                        sql = "Insert Into container_type(CONTAINER_TYPE_CODE ,CONTAINER_TYPE_DESC)values('OL','OVERLENGTH')"
                        Conn.Update_Insert_Delete_Data(sql, SqlConn)
                        sql = "Insert Into container_type(CONTAINER_TYPE_CODE ,CONTAINER_TYPE_DESC)values('Q','HI-CUBE')"
                        Conn.Update_Insert_Delete_Data(sql, SqlConn)
                        sql = "Insert Into container_type(CONTAINER_TYPE_CODE ,CONTAINER_TYPE_DESC)values('U','RUBBER')"
                        Conn.Update_Insert_Delete_Data(sql, SqlConn)
                        sql = "Insert Into container_type(CONTAINER_TYPE_CODE ,CONTAINER_TYPE_DESC)values('ZZ','IN OTHER CASES')"
                        Conn.Update_Insert_Delete_Data(sql, SqlConn)

                        Activtity = "Step 8 : Insert  Completed "
                        If (File.Exists(strFileName)) Then
                            Wlog.AppendLog(strFileName, Activtity)
                        Else
                            Wlog.WriteLog(strFileName, Activtity)
                        End If
                    End If

                Catch ex As Exception
                    ' The log line carries the loop index and the exception text, for example
                    ' "Index 3 : Error " followed by the server's message when the department
                    ' table already exists.
                    Activtity = "Index " & index & " : Error " & ex.Message
                    ' A failure while writing the log is swallowed here, so a log-file problem
                    ' cannot stop the remaining steps.
                    Try
                        If (File.Exists(strFileName)) Then
                            Wlog.AppendLog(strFileName, Activtity)
                        Else
                            Wlog.WriteLog(strFileName, Activtity)
                        End If
                    Catch
                    End Try
                End Try
            Next

            'Update Table Profile Set Column CARoom With "2"
            sql = "Update profile Set CARoom = '2'"
            ' UpdateStructure2 writes 'Update2' to the same column, so the stored value shows
            ' which of the two routines ran last. Here the marker is inside the outer Try, so a
            ' failure is caught below.
            Conn.Update_Insert_Delete_Data(sql, SqlConn)

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ' ex.ToString shows the full exception text, including its stack trace, in a message
            ' box; after that the connection is closed as on the normal path.
            MsgBox(ex.ToString)
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub
End Class
