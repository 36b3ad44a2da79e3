' Applies two batches of one-off database changes. Each method opens the shared SqlConn from
' StrConn and walks a fixed list of numbered steps: reference-table reloads, ALTER TABLE column
' additions and widenings, and backfills of hman_bl_edi columns. It then writes a marker into
' profile.CARoom and closes the connection. Every statement goes through
' Conn.Update_Insert_Delete_Data, and each step has its own Try, so a failing step writes an Error
' line and the loop moves on to the next one. Progress lines go through Wlog to one log file per
' day under sPathLog. Order matters in UpdateStructure3, where step 5 fills the column that step 4
' adds.
Imports System.Xml
Imports System
Imports System.IO
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports Microsoft.Office.Interop
Imports eman

Partial Public Class MainMenu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs six steps in order. It reloads department with eight rows, then adds one varchar(1)
    ''' column each to cusrep_det_edi, mman_bl_edi, hman_bl_edi, baplie_bl_edi and cancel_edi. Last,
    ''' it writes 'Update19' into CARoom on every profile row. No step's failure reaches the caller;
    ''' the outcome of each step shows only in the log lines it writes.
    ''' </summary>
    Private Sub UpdateStructure19()
        Dim SqlStmt As String
        Dim UpdateshipperDs As New DataSet
        Dim UpdateCus As DataSet
        Dim UpdatecusDt As New DataTable

        Dim UpdateDt As DataTable
        Dim Update_Result As Boolean = False
        Dim Str, fileLog, Str_Error, Masterchk, str_Updatenullcode, str_err As String
        Dim i, j As Integer
        ' MkDir creates the log folder when it is missing, so the WriteLog and AppendLog calls
        ' below have a directory to write into. sPathLog is joined to the file name with no
        ' separator added, so it must already end with one.
        If (Not System.IO.Directory.Exists(sPathLog)) Then
            MkDir(sPathLog)
        End If
        ' Gives one file per calendar day. Today formatted as yyyyMMdd gives an eight-digit year,
        ' month and day name plus .log, so every run on the same day adds to the same file.
        fileLog = sPathLog & Today.ToString("yyyyMMdd") & ".log"
        Str = ""
        Str_Error = ""
        Masterchk = ""
        str_Updatenullcode = ""
        UpdateCus = New DataSet
        UpdateDt = New DataTable

        ' SqlConn is a class-level field. The connection opened here is passed to every statement
        ' below and is closed only after the CARoom update.
        SqlConn = Conn.OpenConnection(StrConn)
        ' The index only selects which ElseIf branch runs, one branch per pass, so the steps run
        ' strictly in order from 0 to 5. To add a step, raise the upper bound and add a matching
        ' branch.
        For i = 0 To 5
            ' The outer Try with its empty Catch swallows anything that escapes a branch, such as
            ' an exception thrown by Wlog while logging inside an inner Catch. The loop therefore
            ' always goes on to the next index.
            Try
                If i = 0 Then
                    Try
                        ' The table is emptied before it is refilled, so running this step again
                        ' gives the same contents instead of adding more rows.
                        SqlStmt = "Delete From department"
                        ' The return value of this call is not read here, so only a thrown
                        ' exception counts as a failure for this step.
                        Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        SqlStmt = "Insert Into department (DepartID ,DepartName,ConversionID)values('TCD','กรมศุลกากร','TH0109940001630110000010021P8')"
                        Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        SqlStmt = "Insert Into department (DepartID ,DepartName,ConversionID)values('BKK','การท่าเรือแห่งประเทศไทย ท่าเรือกรุงเทพ','TH0109940001654800000010021P1')"
                        Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        SqlStmt = "Insert Into department (DepartID ,DepartName,ConversionID)values('LCB','การท่าเรือแห่งประเทศไทย ท่าเรือแหลมฉบัง','TH0109940001654800000000021P2')"
                        Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        SqlStmt = "Insert Into department (DepartID ,DepartName,ConversionID)values('MD','กรมเจ้าท่า','TH0109940001623160000010021P2')"
                        Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        SqlStmt = "Insert Into department (DepartID ,DepartName,ConversionID)values('OPS','สำนักงานปลัดกระทรวงคมนาคม','TH0009940001619720000010011T5')"
                        Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        ' The four DepartIDs from the first four inserts are inserted again from
                        ' here, each with a different ConversionID. If no insert throws, each
                        ' DepartID ends up with two rows.
                        SqlStmt = "Insert Into department (DepartID ,DepartName,ConversionID)values('TCD','กรมศุลกากร','TH0041010353980000000010001T5')"
                        Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        SqlStmt = "Insert Into department (DepartID ,DepartName,ConversionID)values('BKK','การท่าเรือแห่งประเทศไทย ท่าเรือกรุงเทพ','TH0009940001654800000010011T9')"
                        Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        SqlStmt = "Insert Into department (DepartID ,DepartName,ConversionID)values('LCB','การท่าเรือแห่งประเทศไทย ท่าเรือแหลมฉบัง','TH0009940001654800000000011T0')"
                        Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        SqlStmt = "Insert Into department (DepartID ,DepartName,ConversionID)values('MD','กรมเจ้าท่า','TH0009940001623160000010011T0')"
                        Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        ' This line is reached only when the Delete and all eight inserts returned
                        ' without throwing.
                        Str = "Step 1 : Insert department ConversionID Test Completed "
                        ' File.Exists decides the call: WriteLog for the first line of the day,
                        ' when the file does not exist yet, and AppendLog once it does. The same
                        ' pair follows every log message in both methods.
                        If File.Exists(fileLog) Then
                            Wlog.AppendLog(fileLog, Str)
                        Else
                            Wlog.WriteLog(fileLog, Str)
                        End If
                    Catch ex As Exception
                        Str = "Step 1 : Insert department ConversionID Test Error "
                        If File.Exists(fileLog) Then
                            Wlog.AppendLog(fileLog, Str)
                        Else
                            Wlog.WriteLog(fileLog, Str)
                        End If
                    End Try
                ElseIf i = 1 Then
                    Try
                        ' SQL Server rejects adding a column that already exists. If that error
                        ' surfaces here as an exception, a second run logs an Error line for this
                        ' step and goes on, and the column stays as it was.
                        SqlStmt = "Alter Table cusrep_det_edi Add flag_accept_ops varchar(1)"
                        Update_Result = Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        Str = "Step 3 : Insert Table cusrep_det_edi Field flag_accept_ops Completed "
                        If File.Exists(fileLog) Then
                            Wlog.AppendLog(fileLog, Str)
                        Else
                            Wlog.WriteLog(fileLog, Str)
                        End If
                    Catch ex As Exception
                        Str = "Step 3 : Insert Table cusrep_det_edi Field flag_accept_ops(varchar(1)) Error "
                        If File.Exists(fileLog) Then
                            Wlog.AppendLog(fileLog, Str)
                        Else
                            Wlog.WriteLog(fileLog, Str)
                        End If
                    End Try
                ElseIf i = 2 Then
                    Try
                        ' The same label_status_ops varchar(1) column is added to mman_bl_edi,
                        ' hman_bl_edi and baplie_bl_edi in three separate branches. A table that
                        ' already has the column fails on its own without stopping the other two.
                        SqlStmt = "Alter Table mman_bl_edi Add label_status_ops varchar(1)"
                        Update_Result = Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        Str = "Step 3 : Insert Table mman_bl_edi Field label_status_ops Completed "
                        If File.Exists(fileLog) Then
                            Wlog.AppendLog(fileLog, Str)
                        Else
                            Wlog.WriteLog(fileLog, Str)
                        End If
                    Catch ex As Exception
                        Str = "Step 3 : Insert Table mman_bl_edi Field label_status_ops(varchar(1)) Error "
                        If File.Exists(fileLog) Then
                            Wlog.AppendLog(fileLog, Str)
                        Else
                            Wlog.WriteLog(fileLog, Str)
                        End If
                    End Try
                ElseIf i = 3 Then
                    Try
                        SqlStmt = "Alter Table hman_bl_edi Add label_status_ops varchar(1)"
                        Update_Result = Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        Str = "Step 3 : Insert Table hman_bl_edi Field label_status_ops Completed "
                        If File.Exists(fileLog) Then
                            Wlog.AppendLog(fileLog, Str)
                        Else
                            Wlog.WriteLog(fileLog, Str)
                        End If
                    Catch ex As Exception
                        Str = "Step 3 : Insert Table hman_bl_edi Field label_status_ops(varchar(1)) Error "
                        If File.Exists(fileLog) Then
                            Wlog.AppendLog(fileLog, Str)
                        Else
                            Wlog.WriteLog(fileLog, Str)
                        End If
                    End Try
                ElseIf i = 4 Then
                    Try
                        SqlStmt = "Alter Table baplie_bl_edi Add label_status_ops varchar(1)"
                        Update_Result = Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        Str = "Step 3 : Insert Table baplie_bl_edi Field label_status_ops Completed "
                        If File.Exists(fileLog) Then
                            Wlog.AppendLog(fileLog, Str)
                        Else
                            Wlog.WriteLog(fileLog, Str)
                        End If
                    Catch ex As Exception
                        Str = "Step 3 : Insert Table baplie_bl_edi Field label_status_ops(varchar(1)) Error "
                        If File.Exists(fileLog) Then
                            Wlog.AppendLog(fileLog, Str)
                        Else
                            Wlog.WriteLog(fileLog, Str)
                        End If
                    End Try
                ElseIf i = 5 Then
                    Try
                        ' cancel_edi gets a differently named column, status_send_ops, in the last
                        ' branch of the loop.
                        SqlStmt = "Alter Table cancel_edi Add status_send_ops varchar(1)"
                        Update_Result = Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        Str = "Step 3 : Insert Table cancel_edi Field status_send_ops Completed "
                        If File.Exists(fileLog) Then
                            Wlog.AppendLog(fileLog, Str)
                        Else
                            Wlog.WriteLog(fileLog, Str)
                        End If
                    Catch ex As Exception
                        Str = "Step 3 : Insert Table cancel_edi Field status_send_ops(varchar(1)) Error "
                        If File.Exists(fileLog) Then
                            Wlog.AppendLog(fileLog, Str)
                        Else
                            Wlog.WriteLog(fileLog, Str)
                        End If
                    End Try
                End If

            Catch

            End Try
        Next

        ' Runs after the loop and outside any Try. With no WHERE clause it overwrites CARoom on
        ' every profile row with 'Update19', whatever the steps did. An exception here leaves the
        ' method before CloseConnection runs.
        SqlStmt = "Update profile Set CARoom = 'Update19'"
        Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
        ' Closes the SqlConn that was opened before the loop and shared by all six steps.
        Conn.CloseConnection(SqlConn)
    End Sub

    ''' <summary>
    ''' Runs eleven steps on the same pattern as UpdateStructure19. It reloads container_type with
    ''' twelve rows and department with eight, widens customer.cust_address, and adds
    ''' customer_all_detail and hman_bl_edi.applicant_detail. It then backfills the hman_bl_edi
    ''' detail and country columns, adds callsign.shipIMO_no, and widens four user-id and tax
    ''' columns to varchar(35). It ends by writing 'Update6' into CARoom on every profile row and
    ''' closing the connection.
    ''' </summary>
    Private Sub UpdateStructure3()
        Dim SqlStmt As String
        Dim UpdateshipperDs As New DataSet
        Dim UpdateCus As DataSet
        Dim UpdatecusDt As New DataTable

        Dim UpdateDt As DataTable
        Dim Update_Result As Boolean = False
        Dim Str, fileLog, Str_Error, Masterchk, str_Updatenullcode, str_err As String
        Dim i, j As Integer
        ' The log folder and per-day file name are set up the same way as in UpdateStructure19, so
        ' both methods write to the same file when run on the same day.
        If (Not System.IO.Directory.Exists(sPathLog)) Then
            MkDir(sPathLog)
        End If
        fileLog = sPathLog & Today.ToString("yyyyMMdd") & ".log"
        Str = ""
        Str_Error = ""
        Masterchk = ""
        str_Updatenullcode = ""
        UpdateCus = New DataSet
        UpdateDt = New DataTable

        ' Opens the connection shared by all eleven steps and by the final CARoom update.
        SqlConn = Conn.OpenConnection(StrConn)
        ' Eleven passes, indexes 0 to 10, each running one branch. Step 5 needs the
        ' applicant_detail column added in step 4, and steps 6 to 9 read customer.cust_country, so
        ' keep this order when adding or moving steps.
        For i = 0 To 10
            Try
                If i = 0 Then
                    Try
                        ' container_type is cleared and refilled with twelve code and description
                        ' pairs. A failing insert skips the rest and logs only the Error line; the
                        ' Delete and the earlier inserts are left in place by this method.
                        SqlStmt = "Delete from container_type"
                        Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        SqlStmt = "Insert Into container_type(CONTAINER_TYPE_CODE ,CONTAINER_TYPE_DESC)values('D','REEFER AS DRY')"
                        Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        SqlStmt = "Insert Into container_type(CONTAINER_TYPE_CODE ,CONTAINER_TYPE_DESC)values('C','COTTON')"
                        Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        SqlStmt = "Insert Into container_type(CONTAINER_TYPE_CODE ,CONTAINER_TYPE_DESC)values('H','HAZARDOUS')"
                        Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        SqlStmt = "Insert Into container_type(CONTAINER_TYPE_CODE ,CONTAINER_TYPE_DESC)values('HD','HAZARDOUS AND REEFER AS DRY')"
                        Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        SqlStmt = "Insert Into container_type(CONTAINER_TYPE_CODE ,CONTAINER_TYPE_DESC)values('HO','HAZARDOUS AND OVER-DIMENSION')"
                        Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        SqlStmt = "Insert Into container_type(CONTAINER_TYPE_CODE ,CONTAINER_TYPE_DESC)values('HQ','HAZARDOUS AND HI-CUBE')"
                        Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        SqlStmt = "Insert Into container_type(CONTAINER_TYPE_CODE ,CONTAINER_TYPE_DESC)values('OH','OVERHEIGHT')"
                        Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        SqlStmt = "Insert Into container_type(CONTAINER_TYPE_CODE ,CONTAINER_TYPE_DESC)values('OW','OVERWIDTH')"
                        Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        SqlStmt = "Insert Into container_type(CONTAINER_TYPE_CODE ,CONTAINER_TYPE_DESC)values('OL','OVERLENGTH')"
                        Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        SqlStmt = "Insert Into container_type(CONTAINER_TYPE_CODE ,CONTAINER_TYPE_DESC)values('Q','HI-CUBE')"
                        Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        SqlStmt = "Insert Into container_type(CONTAINER_TYPE_CODE ,CONTAINER_TYPE_DESC)values('U','RUBBER')"
                        Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        SqlStmt = "Insert Into container_type(CONTAINER_TYPE_CODE ,CONTAINER_TYPE_DESC)values('ZZ','IN OTHER CASES')"
                        Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        Str = "Step 0 : Update container_type Completed "
                        If File.Exists(fileLog) Then
                            Wlog.AppendLog(fileLog, Str)
                        Else
                            Wlog.WriteLog(fileLog, Str)
                        End If
                    Catch ex As Exception
                        Str = "Step 0 : Update container_type Error "
                        If File.Exists(fileLog) Then
                            Wlog.AppendLog(fileLog, Str)
                        Else
                            Wlog.WriteLog(fileLog, Str)
                        End If
                    End Try
                ElseIf i = 1 Then
                    Try
                        ' Reloads department with the same eight rows as the first step of
                        ' UpdateStructure19. Because of the Delete, running both methods still
                        ' leaves a single set of those rows.
                        SqlStmt = "Delete From department"
                        Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        SqlStmt = "Insert Into department (DepartID ,DepartName,ConversionID)values('TCD','กรมศุลกากร','TH0109940001630110000010021P8')"
                        Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        SqlStmt = "Insert Into department (DepartID ,DepartName,ConversionID)values('BKK','การท่าเรือแห่งประเทศไทย ท่าเรือกรุงเทพ','TH0109940001654800000010021P1')"
                        Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        SqlStmt = "Insert Into department (DepartID ,DepartName,ConversionID)values('LCB','การท่าเรือแห่งประเทศไทย ท่าเรือแหลมฉบัง','TH0109940001654800000000021P2')"
                        Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        SqlStmt = "Insert Into department (DepartID ,DepartName,ConversionID)values('MD','กรมเจ้าท่า','TH0109940001623160000010021P2')"
                        Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        SqlStmt = "Insert Into department (DepartID ,DepartName,ConversionID)values('TCD','กรมศุลกากร','TH0041010353980000000010001T5')"
                        Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        SqlStmt = "Insert Into department (DepartID ,DepartName,ConversionID)values('BKK','การท่าเรือแห่งประเทศไทย ท่าเรือกรุงเทพ','TH0009940001654800000010011T9')"
                        Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        SqlStmt = "Insert Into department (DepartID ,DepartName,ConversionID)values('LCB','การท่าเรือแห่งประเทศไทย ท่าเรือแหลมฉบัง','TH0009940001654800000000011T0')"
                        Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        SqlStmt = "Insert Into department (DepartID ,DepartName,ConversionID)values('MD','กรมเจ้าท่า','TH0009940001623160000010011T0')"
                        Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        Str = "Step 1 : Insert department ConversionID Test Completed "
                        If File.Exists(fileLog) Then
                            Wlog.AppendLog(fileLog, Str)
                        Else
                            Wlog.WriteLog(fileLog, Str)
                        End If
                    Catch ex As Exception
                        Str = "Step 1 : Insert department ConversionID Test Error "
                        If File.Exists(fileLog) Then
                            Wlog.AppendLog(fileLog, Str)
                        Else
                            Wlog.WriteLog(fileLog, Str)
                        End If
                    End Try
                ElseIf i = 2 Then
                    Try
                        ' Changes cust_address to varchar(70). If any stored value is longer than
                        ' 70 characters, SQL Server refuses the change rather than cutting it, and
                        ' this step logs Error.
                        SqlStmt = "Alter Table customer Alter Column cust_address varchar(70)"
                        Update_Result = Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        Str = "Step 2 : Update Table customer Field cust_address Completed "
                        If File.Exists(fileLog) Then
                            Wlog.AppendLog(fileLog, Str)
                        Else
                            Wlog.WriteLog(fileLog, Str)
                        End If
                    Catch ex As Exception
                        Str = "Step 2 : Update Table customer Field cust_address(varchar(70)) Error "
                        If File.Exists(fileLog) Then
                            Wlog.AppendLog(fileLog, Str)
                        Else
                            Wlog.WriteLog(fileLog, Str)
                        End If
                    End Try
                ElseIf i = 3 Then
                    Try
                        ' customer_all_detail is added as varchar(512). Nothing in this method
                        ' fills it, so existing rows hold no value in it after this step.
                        SqlStmt = "Alter Table customer Add customer_all_detail varchar(512)"
                        Update_Result = Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        Str = "Step 3 : Insert Table customer Field customer_all_detail Completed "
                        If File.Exists(fileLog) Then
                            Wlog.AppendLog(fileLog, Str)
                        Else
                            Wlog.WriteLog(fileLog, Str)
                        End If
                    Catch ex As Exception
                        Str = "Step 3 : Insert Table customer Field customer_all_detail(varchar(512)) Error "
                        If File.Exists(fileLog) Then
                            Wlog.AppendLog(fileLog, Str)
                        Else
                            Wlog.WriteLog(fileLog, Str)
                        End If
                    End Try
                ElseIf i = 4 Then
                    Try
                        ' applicant_detail must exist before step 5 sets it. If this ALTER fails
                        ' because the column is already there, step 5 still works on the existing
                        ' column. If hman_bl_edi itself is missing, both steps log Error.
                        SqlStmt = "Alter Table hman_bl_edi Add applicant_detail varchar(219)"
                        Update_Result = Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        Str = "Step 4 : Insert Table hman_bl_edi Field applicant_detail Completed "
                        If File.Exists(fileLog) Then
                            Wlog.AppendLog(fileLog, Str)
                        Else
                            Wlog.WriteLog(fileLog, Str)
                        End If
                    Catch ex As Exception
                        Str = "Step 4 : Insert Table hman_bl_edi Field applicant_detail(varchar(219)) Error "
                        If File.Exists(fileLog) Then
                            Wlog.AppendLog(fileLog, Str)
                        Else
                            Wlog.WriteLog(fileLog, Str)
                        End If
                    End Try
                ElseIf i = 5 Then
                    Try
                        SqlStmt = "Update hman_bl_edi"
                        ' Backfill rule, applied to four detail columns on every row, since there
                        ' is no WHERE clause. A value that is NULL or only spaces is replaced by
                        ' the first 219 characters of the matching all_desc column; any other
                        ' value is kept. Example: shipper_detail of three spaces with a
                        ' 300-character shipper_all_desc becomes that text's first 219 characters,
                        ' while shipper_detail 'ABC' stays 'ABC'. When the source column is NULL,
                        ' the result is NULL too.
                        SqlStmt &= " Set shipper_detail = case when RTRIM(LTRIM(shipper_detail)) = '' or shipper_detail is NULL then substring(shipper_all_desc,1,219) else shipper_detail END,"
                        SqlStmt &= "cnee_detail = case when RTRIM(LTRIM(cnee_detail)) = '' or cnee_detail is NULL then substring(consignee_all_desc,1,219) else cnee_detail END,"
                        SqlStmt &= "notify_detail = case when RTRIM(LTRIM(notify_detail)) = '' or notify_detail is NULL then substring(notify_all_desc,1,219) else notify_detail END,"
                        ' This last assignment has no trailing comma. A column added after it
                        ' needs a comma first, or the statement fails to parse and step 5 logs
                        ' Error.
                        SqlStmt &= "applicant_detail = case when RTRIM(LTRIM(applicant_detail)) = '' or applicant_detail is NULL then substring(applicant_all_desc,1,219) else applicant_detail END"
                        ' All four columns are set by one UPDATE statement, so either all are
                        ' backfilled or, if the statement fails, none are.
                        Update_Result = Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        Str = "Step 5 : Update Table hman_bl_edi shipper,consignee,Notify Completed "
                        If File.Exists(fileLog) Then
                            Wlog.AppendLog(fileLog, Str)
                        Else
                            Wlog.WriteLog(fileLog, Str)
                        End If
                    Catch ex As Exception
                        Str = "Step 5 : Update Table hman_bl_edi shipper,consignee,Notify Error "
                        If File.Exists(fileLog) Then
                            Wlog.AppendLog(fileLog, Str)
                        Else
                            Wlog.WriteLog(fileLog, Str)
                        End If
                    End Try
                ElseIf i = 6 Then
                    Try
                        ' Fills shipper_country from the customer whose cust_code equals the row's
                        ' shipping_code, but only where shipper_country is exactly empty. NULL
                        ' values do not match = '' and stay untouched. If no customer matches, the
                        ' subquery yields NULL and the column becomes NULL. If more than one
                        ' customer matches, SQL Server raises an error and the whole step logs
                        ' Error.
                        SqlStmt = "Update hman_bl_edi Set shipper_country = (select customer.cust_country from customer where cust_code = hman_bl_edi.shipping_code) where shipper_country = ''"
                        Update_Result = Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        Str = "Step 6 : Update Table hman_bl_edi Shipper Country Completed "
                        If File.Exists(fileLog) Then
                            Wlog.AppendLog(fileLog, Str)
                        Else
                            Wlog.WriteLog(fileLog, Str)
                        End If
                    Catch ex As Exception
                        Str = "Step 6 : Update Table hman_bl_edi Shipper Country Error "
                        If File.Exists(fileLog) Then
                            Wlog.AppendLog(fileLog, Str)
                        Else
                            Wlog.WriteLog(fileLog, Str)
                        End If
                    End Try
                ElseIf i = 7 Then
                    Try
                        ' Same lookup as step 6, keyed on consignee_code and writing cnee_country,
                        ' with the same filter that touches only empty values and the same results
                        ' for no match or several matches.
                        SqlStmt = "Update hman_bl_edi Set cnee_country = (select customer.cust_country from customer where cust_code = hman_bl_edi.consignee_code) where cnee_country = ''"
                        Update_Result = Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        Str = "Step 7 : Update Table hman_bl_edi Consignee Country Completed "
                        If File.Exists(fileLog) Then
                            Wlog.AppendLog(fileLog, Str)
                        Else
                            Wlog.WriteLog(fileLog, Str)
                        End If
                    Catch ex As Exception
                        Str = "Step 7 : Update Table hman_bl_edi Consignee Country Error "
                        If File.Exists(fileLog) Then
                            Wlog.AppendLog(fileLog, Str)
                        Else
                            Wlog.WriteLog(fileLog, Str)
                        End If
                    End Try
                ElseIf i = 8 Then
                    Try
                        ' Same lookup again, keyed on notify_code and writing notify_country only
                        ' where it is currently empty.
                        SqlStmt = "Update hman_bl_edi Set notify_country = (select customer.cust_country from customer where cust_code = hman_bl_edi.notify_code) where notify_country = ''"
                        Update_Result = Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        Str = "Step 8 : Update Table hman_bl_edi Notify Country Completed "
                        If File.Exists(fileLog) Then
                            Wlog.AppendLog(fileLog, Str)
                        Else
                            Wlog.WriteLog(fileLog, Str)
                        End If
                    Catch ex As Exception
                        Str = "Step 8 : Update Table hman_bl_edi Notify Country Error "
                        If File.Exists(fileLog) Then
                            Wlog.AppendLog(fileLog, Str)
                        Else
                            Wlog.WriteLog(fileLog, Str)
                        End If
                    End Try
                ElseIf i = 9 Then
                    Try
                        ' Uses the same cust_country lookup, keyed on applicant_code, to fill
                        ' container_opt_branch where it is empty. The logged text calls this the
                        ' transhipment country.
                        SqlStmt = "Update hman_bl_edi Set container_opt_branch = (select customer.cust_country from customer where cust_code = hman_bl_edi.applicant_code) where container_opt_branch = ''"
                        Update_Result = Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        Str = "Step 9 : Update Table hman_bl_edi Transhipment Country Completed "
                        If File.Exists(fileLog) Then
                            Wlog.AppendLog(fileLog, Str)
                        Else
                            Wlog.WriteLog(fileLog, Str)
                        End If
                    Catch ex As Exception
                        Str = "Step 9 : Update Table hman_bl_edi Transhipment Country Error "
                        If File.Exists(fileLog) Then
                            Wlog.AppendLog(fileLog, Str)
                        Else
                            Wlog.WriteLog(fileLog, Str)
                        End If
                    End Try
                ElseIf i = 10 Then
                    Try
                        ' This ALTER logs its own result as "Step 10_1". The widenings that follow
                        ' log each failure on its own, but success only through the last one.
                        SqlStmt = "Alter Table callsign Add shipIMO_no varchar(10)"
                        Update_Result = Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        Str = "Step 10_1 : Update Table callsign Field shipIMO_no Completed "
                        If File.Exists(fileLog) Then
                            Wlog.AppendLog(fileLog, Str)
                        Else
                            Wlog.WriteLog(fileLog, Str)
                        End If
                    Catch ex As Exception
                        Str = "Step 10_1 : Update Table callsign Field shipIMO_no(varchar(10)) Error "
                        If File.Exists(fileLog) Then
                            Wlog.AppendLog(fileLog, Str)
                        Else
                            Wlog.WriteLog(fileLog, Str)
                        End If
                    End Try

                    ' These three widenings log an Error line when they fail and log nothing when
                    ' they succeed.
                    Try
                        SqlStmt = "Alter Table vessel_edi Alter Column user_id varchar(35)"
                        Update_Result = Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                    Catch ex As Exception
                        Str = "Step 10_2 : Update Table vessel_edi Field user_id(varchar(35)) Error "
                        If File.Exists(fileLog) Then
                            Wlog.AppendLog(fileLog, Str)
                        Else
                            Wlog.WriteLog(fileLog, Str)
                        End If
                    End Try

                    Try
                        ' profile holds two of the widened columns, and each has its own Try, so a
                        ' failure on xml_user_id does not stop tax_registration_no from being
                        ' widened.
                        SqlStmt = "Alter Table profile Alter Column xml_user_id varchar(35)"
                        Update_Result = Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                    Catch ex As Exception
                        Str = "Step 10_3 : Update Table profile Field xml_user_id(varchar(35)) Error "
                        If File.Exists(fileLog) Then
                            Wlog.AppendLog(fileLog, Str)
                        Else
                            Wlog.WriteLog(fileLog, Str)
                        End If
                    End Try

                    Try
                        SqlStmt = "Alter Table profile Alter Column tax_registration_no varchar(35)"
                        Update_Result = Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                    Catch ex As Exception
                        Str = "Step 10_4 : Update Table profile Field tax_registration_no(varchar(35)) Error "
                        If File.Exists(fileLog) Then
                            Wlog.AppendLog(fileLog, Str)
                        Else
                            Wlog.WriteLog(fileLog, Str)
                        End If
                    End Try

                    Try
                        ' The 'Step 10' Completed line depends only on this ALTER. It can appear
                        ' in the log right after Error lines from steps 10_2 to 10_4.
                        SqlStmt = "Alter Table backup_gateway Alter Column xml_userid varchar(35)"
                        Update_Result = Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
                        Str = "Step 10 : Alter XML USER ID 35 Caracter Completed "
                        If File.Exists(fileLog) Then
                            Wlog.AppendLog(fileLog, Str)
                        Else
                            Wlog.WriteLog(fileLog, Str)
                        End If
                    Catch ex As Exception
                        Str = "Step 10 : Alter XML USER ID 35 Caracter Error "
                        If File.Exists(fileLog) Then
                            Wlog.AppendLog(fileLog, Str)
                        Else
                            Wlog.WriteLog(fileLog, Str)
                        End If
                    End Try

                End If

            Catch

            End Try
        Next

        ' As in UpdateStructure19, the marker is written to every profile row outside any Try.
        ' Here the value is 'Update6'.
        SqlStmt = "Update profile Set CARoom = 'Update6'"
        Conn.Update_Insert_Delete_Data(SqlStmt, SqlConn)
        Conn.CloseConnection(SqlConn)
    End Sub

End Class
