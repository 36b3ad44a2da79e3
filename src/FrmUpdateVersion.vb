' Upgrades an existing SQL Server database's schema and reference data in one pass, started from a
' button on a form that shows a progress bar. The button handler opens one shared connection
' through Cls_connection and walks a fixed sequence of 36 numbered steps (0 to 35). Each step
' sends DDL or DML strings through Conn.Update_Insert_Delete_Data and records a "Step n" line in a
' per-day log through Cls_WriteFile. Each step sits in its own Try that discards exceptions, so a
' statement that throws ends only its own step and the loop continues. Later steps fill columns
' that earlier steps add, so the numeric order matters. A separate group of helpers (CreateTable,
' AlterTable, ArrayField and the small array builders) opens its own connections, writes its own
' log file, and reads column lists written as "definition,flag" strings.
Option Explicit On

Imports System.Data
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Microsoft.Office.Interop
Imports System.IO
''' <summary>
''' The form-level fields below are shared by both button handlers and by the list-driven helpers,
''' so anything one of them leaves in a field is visible to the others.
''' </summary>
Public Class FrmUpdateVersion
    ''' <summary>
    ''' Path of the log that CreateTable and AlterTable write through WriteAllDAtaToFile and
    ''' AppenAllDAtaToFile. This is a different file from the dated log the button handlers write
    ''' through wlog, and it must hold a usable file path before either helper runs.
    ''' </summary>
    Dim sLogUpdate As String
    ''' <summary>
    ''' Overwritten by every statement, so after a step it reflects only the last statement run.
    ''' AlterTable's Catch blocks also set it True, so there it marks that an attempt was made
    ''' rather than that the attempt succeeded.
    ''' </summary>
    Dim FlagUpadte As Boolean
    ''' <summary>
    ''' Receives ExecuteNonQuery's return value in CreateTable and AlterTable. ADO.NET returns -1
    ''' for statements other than INSERT, UPDATE and DELETE, so for the DDL run here it carries no
    ''' row count.
    ''' </summary>
    Dim iUpFlag As Integer
    ''' <summary>
    ''' Constructed together with the form, so the shared StrConn must already be set when the form
    ''' is created. Both button handlers open the shared SqlConn through this object and close it
    ''' again at the end.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn)
    ''' <summary>
    ''' Writes the per-day step log. The handlers call WriteLog when the day's file does not exist
    ''' yet and AppendLog once it does.
    ''' </summary>
    Dim wlog As New Cls_WriteFile
    Dim sSQLrec As New DataSet
    ''' <summary>
    ''' Shadowed inside Button1_Click and btNewUpdate_Click by a local dt of the same name, so those
    ''' handlers never touch this field.
    ''' </summary>
    Dim dt As New DataTable
    ''' <summary>
    ''' Row variable shared by the For Each loops in steps 26 and 32 to 35. Because it is a field,
    ''' it still holds the last row visited after the handler returns.
    ''' </summary>
    Dim dr As DataRow

    ''' <summary>
    ''' Runs the whole upgrade. A single If/ElseIf chain picks the step from the loop counter, so
    ''' execution order is exactly 0 to 35. Adding a step means raising the loop bound, raising
    ''' ProgressBar1.Maximum in FrmUpdateVersion_Load, and adding a branch, all three together.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim strSql As String
        Dim ds As New DataSet
        ' Reassigned from the DataSet returned by each query in steps 22, 26 and 30 to 35. Each of
        ' those steps reads only the table it just loaded, so no state carries over between steps
        ' through this variable.
        Dim dt As New DataTable
        FlagUpadte = False
        Dim iLoop As Integer
        Dim pathLog As String
        Dim fileLog As String
        Dim message As String

        Dim pre_vsl As String

        ' Declared at method level but assigned only in step 35. A document code with no active
        ' row in reference_no leaves its variable, and pre_vsl above, as Nothing, which
        ' concatenates into the SQL text as an empty string.
        Dim run_vsl As String
        Dim run_com As String
        Dim run_men As String
        Dim run_bap As String
        Dim run_can As String

        ' The folder is created before the Try, so a failure here is not caught by this handler's
        ' Catch. sPathLog is later joined directly to the file name, so it has to end with a path
        ' separator for the log to land inside the folder.
        If Not System.IO.Directory.Exists(sPathLog) Then
            MkDir(sPathLog)
        End If
        Try
            pathLog = sPathLog
            ' One log file per calendar day, named yyyyMMdd.log under sPathLog. Several runs on
            ' the same day add their lines to the same file.
            fileLog = pathLog & Today.ToString("yyyyMMdd") & ".log"
            message = ""

            ' Opened once for all 36 steps. An exception here is outside the per-step Try, so it
            ' goes to the outer Catch, which shows it and skips the loop entirely.
            SqlConn = Conn.OpenConnection("")
            ' The bound must stay equal to ProgressBar1.Maximum (35, set in
            ' FrmUpdateVersion_Load). Assigning a Value above Maximum throws
            ' ArgumentOutOfRangeException outside the step guard, which would send control to the
            ' outer Catch and end the run.
            For iLoop = 0 To 35
                ' Per-step guard. If any statement in the chosen branch throws, the remaining
                ' statements of that branch and its log line are skipped, the bare Catch discards
                ' the error, and the loop moves to the next step. A missing "Step n" line in the
                ' day's log is the only trace such a failure leaves.
                Try
                    If iLoop = 0 Then
                        ' The clustered primary key spans five NOT NULL columns, so each
                        ' combination of reference, sequence, bl_no, container and rack appears
                        ' once. No DROP precedes this CREATE, so when the table already exists the
                        ' statement fails, and only this step's log line is lost with it.
                        strsql = "CREATE TABLE baplie_rack_det(reference_no varchar(13) NOT NULL,seq_no numeric(20, 0) NOT NULL,bl_no varchar(35) NOT NULL,container_no varchar(17) NOT NULL,"
                        strsql += "rack_no varchar(6) NOT NULL,rack_description varchar(256) NULL,container_wt decimal(11, 3) NULL,last_entry varchar(1) NULL,"
                        strsql += "CONSTRAINT [PK_baplie_rack_det] PRIMARY KEY CLUSTERED ([reference_no] ASC,[seq_no] ASC,[bl_no] ASC,[container_no] ASC,[rack_no] ASC"
                        strsql += ")WITH (PAD_INDEX  = OFF, STATISTICS_NORECOMPUTE  = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS  = ON, ALLOW_PAGE_LOCKS  = ON) ON [PRIMARY] ) ON [PRIMARY]"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        message = "Step 0 : Create baplie_rack_det Completed "
                        ' Every step ends with this same pattern: WriteLog when the day's file is
                        ' missing, AppendLog otherwise. The first step to finish on a given day
                        ' therefore creates the file.
                        If System.IO.File.Exists(fileLog) Then
                            wlog.AppendLog(fileLog, message)
                        Else
                            wlog.WriteLog(fileLog, message)
                        End If
                    ElseIf iLoop = 1 Then

                        ' SQL Server rejects ADD for a column that already exists. On a second
                        ' run, if the helper throws for that, the first statement fails and every
                        ' later statement in this step, including the edi_user_id widening, is
                        ' skipped with it. The same holds for each ADD-led step below.
                        strsql = "Alter Table vessel_edi Add shipagent_branch varchar(6)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Alter Table baplie_edi Add shipagent_branch varchar(6)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Alter Table baplie_edi Alter Column edi_user_id varchar(35)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        message = "Step 1 : Create baplie_rack_det Completed "
                        If System.IO.File.Exists(fileLog) Then
                            wlog.AppendLog(fileLog, message)
                        Else
                            wlog.WriteLog(fileLog, message)
                        End If
                    ElseIf iLoop = 2 Then

                        ' Widens the action code to varchar(2), which two-character codes such as
                        ' '11' in the container_action table built in step 17 need, and widens the
                        ' user and status sequence columns.
                        strsql = "Alter Table baplie_bl_edi Alter Column container_action varchar(2)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Alter Table baplie_edi Alter Column edi_user_id varchar(35)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Alter Table baplie_bl_edi Alter Column container_status_seq varchar(3)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)


                        ' Tax id and branch columns for the container operator on each BAPLIE B/L
                        ' row, added alongside the overlength, seal and commodity columns that
                        ' follow in the same step.
                        strsql = "Alter Table baplie_bl_edi Add container_opt_tax_id varchar(17)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        strsql = "Alter Table baplie_bl_edi Add conrtainer_opt_branch varchar(6)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Alter Table baplie_bl_edi Add overlength_fore varchar(3)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        strsql = "Alter Table baplie_bl_edi Add overlength_after varchar(3)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Alter Table baplie_bl_edi Add seal_no varchar(35)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        strsql = "Alter Table baplie_bl_edi Add commodity_name varchar(35)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)


                        message = "Step 2 : Create baplie_rack_det Completed "
                        If System.IO.File.Exists(fileLog) Then
                            wlog.AppendLog(fileLog, message)
                        Else
                            wlog.WriteLog(fileLog, message)
                        End If


                    ElseIf iLoop = 3 Then

                        ' Adds the agent branch and the IMO number to the CUSREP header and widens
                        ' its user id to 35 characters, matching the width used for the other
                        ' documents' user columns.
                        strsql = "Alter Table cusrep_edi Add shipagent_branch varchar(6)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Alter Table cusrep_edi Add shipIMO_no varchar(10)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Alter Table cusrep_edi Alter Column [user_id] varchar(35)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)


                        message = "Step 3 : Create baplie_rack_det Completed "
                        If System.IO.File.Exists(fileLog) Then
                            wlog.AppendLog(fileLog, message)
                        Else
                            wlog.WriteLog(fileLog, message)
                        End If

                    ElseIf iLoop = 4 Then

                        ' Two detail columns for the CUSREP lines. They stand alone in this step,
                        ' so an existing-column failure here affects only these two.
                        strsql = "Alter Table cusrep_det_edi Add ad_no varchar(5)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Alter Table cusrep_det_edi Add next_port varchar(5)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        message = "Step 4 : Create baplie_rack_det Completed "
                        If System.IO.File.Exists(fileLog) Then
                            wlog.AppendLog(fileLog, message)
                        Else
                            wlog.WriteLog(fileLog, message)
                        End If

                    ElseIf iLoop = 5 Then


                        ' Adds branch columns to the MMAN header and widens its user id. The first
                        ' ADD to fail stops the rest of this step.
                        strsql = "Alter Table mman_edi Add shipagent_branch varchar(6)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Alter Table mman_edi Add company_branch varchar(6)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Alter Table mman_edi Alter Column edi_user_id varchar(35)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)


                        ' This statement targets the B/L table rather than the header. It is
                        ' grouped in step 5, so it is lost whenever any of the three header
                        ' statements above throws.
                        strsql = "Alter Table mman_bl_edi Add container_opt_branch varchar(6)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        message = "Step 5 : Alter Table MMAN Completed "
                        If System.IO.File.Exists(fileLog) Then
                            wlog.AppendLog(fileLog, message)
                        Else
                            wlog.WriteLog(fileLog, message)
                        End If
                    ElseIf iLoop = 6 Then

                        ' HMAN header gets company and container operator branch columns and a
                        ' 35-character user id, the same width given to the other headers' user
                        ' columns.
                        strsql = "Alter Table hman_edi Add company_branch varchar(6)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Alter Table hman_edi Add container_opt_branch varchar(6)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)


                        strsql = "Alter Table hman_edi Alter Column [user_id] varchar(35)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)


                        message = "Step 6 : Completed "
                        If System.IO.File.Exists(fileLog) Then
                            wlog.AppendLog(fileLog, message)
                        Else
                            wlog.WriteLog(fileLog, message)
                        End If

                    ElseIf iLoop = 7 Then
                        ' Adds branch columns for shipper, consignee and notify party, followed by
                        ' UCR and applicant tax id and branch columns on the HMAN B/L table.
                        strsql = "Alter Table hman_bl_edi Add shipper_branch varchar(6)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Alter Table hman_bl_edi Add consignee_branch varchar(6)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Alter Table hman_bl_edi Add notify_branch varchar(6)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)


                        strsql = "Alter Table hman_bl_edi Add UCR varchar(35)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Alter Table hman_bl_edi Add applicant_comtaxno varchar(17)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        strsql = "Alter Table hman_bl_edi Add applicant_branch varchar(6)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Alter Table hman_bl_edi Add container_opt_branch varchar(512)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        message = "Step 7 : Completed "
                        If System.IO.File.Exists(fileLog) Then
                            wlog.AppendLog(fileLog, message)
                        Else
                            wlog.WriteLog(fileLog, message)
                        End If

                    ElseIf iLoop = 8 Then
                        ' Container status and rack indicator on the HMAN container detail, sized
                        ' varchar(3) and varchar(4).
                        strsql = "Alter Table hman_cont_det Add container_status varchar(3)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        strsql = "Alter Table hman_cont_det Add rack_indicator varchar(4)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        message = "Step 8 : Completed "
                        If System.IO.File.Exists(fileLog) Then
                            wlog.AppendLog(fileLog, message)
                        Else
                            wlog.WriteLog(fileLog, message)
                        End If
                    ElseIf iLoop = 9 Then
                        ' Adds branch and container columns to cancel_edi and widens its user id.
                        ' Step 14 adds one more cancel column in its own step, so a failure here
                        ' does not block that one.
                        strsql = "Alter Table cancel_edi Add company_branch varchar(6)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        strsql = "Alter Table cancel_edi Add shipagent_branch varchar(6)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        strsql = "Alter Table cancel_edi Add container_opt_branch varchar(6)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)


                        strsql = "Alter Table cancel_edi Add container_no varchar(17)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Alter Table cancel_edi Alter Column [user_id] varchar(35)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        message = "Step 9 : Completed "
                        If System.IO.File.Exists(fileLog) Then
                            wlog.AppendLog(fileLog, message)
                        Else
                            wlog.WriteLog(fileLog, message)
                        End If

                    ElseIf iLoop = 10 Then
                        ' Adds the description columns that step 13 fills. Step 13 must run after
                        ' this step, or its INSERT ... SELECT naming doc_name and doc_type fails.
                        strsql = "Alter Table reference_no Add doc_name varchar(255)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        strsql = "Alter Table reference_no Add doc_type varchar(3)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        message = "Step 10 : Completed "
                        If System.IO.File.Exists(fileLog) Then
                            wlog.AppendLog(fileLog, message)
                        Else
                            wlog.WriteLog(fileLog, message)
                        End If
                    ElseIf iLoop = 11 Then
                        ' Every existing profile row receives flag '1' right after the column is
                        ' added, so no row is left with NULL. If the ADD throws because the column
                        ' already exists, this UPDATE is skipped as well.
                        strsql = "Alter Table profile Add flag varchar(1)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Update profile Set flag = '1'"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        ' The auditlog_path column added here is written by step 22 with the fixed
                        ' audit folder.
                        strsql = "Alter Table xml_doc_path Add auditlog_path varchar(255)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        message = "Step 11 : Completed "
                        If System.IO.File.Exists(fileLog) Then
                            wlog.AppendLog(fileLog, message)
                        Else
                            wlog.WriteLog(fileLog, message)
                        End If
                    ElseIf iLoop = 12 Then

                        ' Adds the branch column to the customer and shipagent master tables.
                        strsql = "Alter Table customer Add company_branch varchar(6)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        strsql = "Alter Table shipagent Add shipagent_branch varchar(6)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        message = "Step 12 : Completed "
                        If System.IO.File.Exists(fileLog) Then
                            wlog.AppendLog(fileLog, message)
                        Else
                            wlog.WriteLog(fileLog, message)
                        End If
                    ElseIf iLoop = 13 Then
                        ' Both counters start at zero and are overwritten by SelectData's integer
                        ' result, which the code compares with zero as a row count.
                        Dim cn_CLIS As Integer = 0
                        Dim cn_SAOPER As Integer = 0
                        ' An active CLIS row is looked for first, so the copy below is inserted
                        ' only when none exists and a repeated run does not add a second one.
                        cn_CLIS = Conn.SelectData("select * from reference_no where doc_code = 'CLIS' and active_status = 'Y'", "cn_clis", SqlConn)
                        If cn_CLIS = 0 Then
                            ' Copies each active BAPLIE row's seq_no, prefix and running under the
                            ' new code CLIS, so CLIS starts from BAPLIE's counter. With no active
                            ' BAPLIE row nothing is inserted, and the count check tries again on
                            ' the next run.
                            strsql = "Insert INTO reference_no(seq_no, doc_code, prefix, running, active_status, doc_name, doc_type) "
                            strsql += " Select seq_no, 'CLIS', prefix, running, active_status, 'Container List (CLIS)', 'CLS' From reference_no Where doc_code = 'BAPLIE' and active_status = 'Y'"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        End If
                        ' Same check-then-copy for SAOPER, seeded from the active COMAN rows.
                        cn_SAOPER = Conn.SelectData("select * from reference_no where doc_code = 'SAOPER' and active_status = 'Y'", "cn_clis", SqlConn)
                        If cn_SAOPER = 0 Then
                            strsql = "Insert INTO reference_no(seq_no, doc_code, prefix, running, active_status, doc_name, doc_type) "
                            strsql += " Select seq_no, 'SAOPER', prefix, running, active_status, 'Ship Agent Operator List (SAOPER)', 'CTL' From reference_no Where doc_code = 'COMAN' and active_status = 'Y'"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        End If

                        ' Sets display names and type codes for the existing document codes. Where
                        ' doc_code is set to the value it is already filtered on, the code does
                        ' not change, so repeating these UPDATEs leaves the same rows.
                        strsql = "Update reference_no Set doc_name = 'Container List (BAPLIE)',doc_type = 'CLS' Where doc_code = 'BAPLIE' and active_status = 'Y'"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Update reference_no Set doc_name = 'Master Sea Cargo Manifest (MMAN)',doc_type = 'MBL',doc_code = 'MMAN' Where doc_code = 'MMAN' and active_status = 'Y'"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Update reference_no Set doc_name = 'Cancel Manifest (CANMAN)',doc_type = 'CCL',doc_code = 'CANCEL' Where doc_code = 'CANCEL' and active_status = 'Y'"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)


                        strsql = "Update reference_no Set doc_name = 'Vessel/Flight Schedule (CUSREP)',doc_type = 'VSL',doc_code = 'CUSREP' Where doc_code = 'CUSREP' and active_status = 'Y'"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Update reference_no Set doc_name = 'Container Operator Manifest (COMAN)',doc_type = 'CTL' Where doc_code = 'COMAN' and active_status = 'Y'"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        message = "Step 13 : Completed "
                        If System.IO.File.Exists(fileLog) Then
                            wlog.AppendLog(fileLog, message)
                        Else
                            wlog.WriteLog(fileLog, message)
                        End If

                    ElseIf iLoop = 14 Then

                        ' Kept in a step of its own, so its outcome does not depend on step 9's
                        ' statements.
                        strsql = "Alter Table cancel_edi Add reference_m varchar(13)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        message = "Step 14 : Completed "
                        If System.IO.File.Exists(fileLog) Then
                            wlog.AppendLog(fileLog, message)
                        Else
                            wlog.WriteLog(fileLog, message)
                        End If

                    ElseIf iLoop = 15 Then

                        ' Description and party code columns on the HMAN B/L table. The first ADD
                        ' that fails stops the rest of this list.
                        strsql = "Alter Table hman_bl_edi Add applicant_all_desc varchar(512)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        strsql = "Alter Table hman_bl_edi Add applicant_code varchar(10)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Alter Table hman_bl_edi Add shipping_code varchar(10)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        strsql = "Alter Table hman_bl_edi Add consignee_code varchar(10)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        strsql = "Alter Table hman_bl_edi Add notify_code varchar(10)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        message = "Step 15 : Completed "
                        If System.IO.File.Exists(fileLog) Then
                            wlog.AppendLog(fileLog, message)
                        Else
                            wlog.WriteLog(fileLog, message)
                        End If
                    ElseIf iLoop = 16 Then
                        ' The ALTER COLUMN on response_msg sets port_code to five characters, the
                        ' same width BerthPortCode uses in the table created below.
                        strsql = "Alter Table baplie_bl_edi Add label_status varchar(1)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Alter Table response_msg Alter Column port_code varchar(5)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        ' IDENTITY(1,1) numbers Seq from 1 as rows are inserted, and no rows are
                        ' seeded here. There is no DROP first, so on a later run this CREATE
                        ' fails, but it is the last statement of the step, so only the log line is
                        ' lost.
                        strsql = "CREATE TABLE BerthNumber(Seq bigint IDENTITY(1,1) NOT NULL,BerthNo varchar(5) NULL,BerthName varchar(200) NULL, "
                        strsql += "BerthPortNm varchar(200) NULL,BerthPortCode varchar(5) NULL,Province varchar(50) NULL,[Owner] varchar(200) NULL, "
                        strsql += "CONSTRAINT [PK_BerthNumber] PRIMARY KEY CLUSTERED([Seq] ASC )WITH (PAD_INDEX  = OFF, STATISTICS_NORECOMPUTE  = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS  = ON, ALLOW_PAGE_LOCKS  = ON) ON [PRIMARY]) ON [PRIMARY]"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        message = "Step 16 : Completed "
                        If System.IO.File.Exists(fileLog) Then
                            wlog.AppendLog(fileLog, message)
                        Else
                            wlog.WriteLog(fileLog, message)
                        End If

                    ElseIf iLoop = 17 Then
                        ' The DROP has its own Try, so a missing table on the first run does not
                        ' end the step. Because the table is dropped first, every run rebuilds it
                        ' and its seed rows from scratch, discarding any rows added since.
                        Try
                            strsql = "DROP TABLE [dbo].[container_action]"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        Catch

                        End Try
                        ' The key column is varchar(2), matching the width step 2 gives
                        ' container_action on baplie_bl_edi.
                        strsql = "CREATE TABLE [dbo].[container_action]([CONTAINER_ACTION_CODE] [varchar](2) NOT NULL,[CONTAINER_ACTION_DESC] [varchar](50) NULL,[REMARK] [varchar](50) NULL,"
                        strsql += " PRIMARY KEY CLUSTERED ([CONTAINER_ACTION_CODE] ASC)WITH (PAD_INDEX  = OFF, STATISTICS_NORECOMPUTE  = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS  = ON, ALLOW_PAGE_LOCKS  = ON) ON [PRIMARY]) ON [PRIMARY]"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        ' Each seed row is a separate statement. If one throws, the rows before it
                        ' stay and the rows after it are not inserted. Keys are strings, so '11'
                        ' fits the two-character column and sorts before '2' in key order.
                        strsql = "Insert Into container_action (CONTAINER_ACTION_CODE ,CONTAINER_ACTION_DESC)values('2','RE - Export')"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Insert Into container_action (CONTAINER_ACTION_CODE ,CONTAINER_ACTION_DESC)values('5','SHIFTING')"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Insert Into container_action (CONTAINER_ACTION_CODE ,CONTAINER_ACTION_DESC)values('6','TRANSHIPMENT')"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Insert Into container_action (CONTAINER_ACTION_CODE ,CONTAINER_ACTION_DESC)values('7','TRANSIT')"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Insert Into container_action (CONTAINER_ACTION_CODE ,CONTAINER_ACTION_DESC)values('11','DIRECT DELIVERY')"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        message = "Step 17 : Completed "
                        If System.IO.File.Exists(fileLog) Then
                            wlog.AppendLog(fileLog, message)
                        Else
                            wlog.WriteLog(fileLog, message)
                        End If
                    ElseIf iLoop = 18 Then
                        ' Same drop-and-recreate pattern as step 17: the drop may fail silently,
                        ' and the table is always rebuilt with only the seed rows below.
                        Try
                            strsql = "DROP TABLE [dbo].[ISOType]"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        Catch

                        End Try
                        strsql = "CREATE TABLE [dbo].[ISOType]([ISOType_Code] [varchar](2) NOT NULL,[ISOType_Desc] [varchar](255) NULL,CONSTRAINT [PK_ISOType] PRIMARY KEY CLUSTERED "
                        strsql += " ([ISOType_Code] ASC)WITH (PAD_INDEX  = OFF, STATISTICS_NORECOMPUTE  = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS  = ON, ALLOW_PAGE_LOCKS  = ON) ON [PRIMARY]) ON [PRIMARY]"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        ' Seventeen separate inserts follow, each with a two-character code that
                        ' fits the varchar(2) key. A code entered twice would make that insert
                        ' fail and skip every insert after it.
                        strsql = "Insert Into ISOType (ISOType_Code ,ISOType_Desc)values('G0','General container/high cube container (9,6)')"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Insert Into ISOType (ISOType_Code ,ISOType_Desc)values('G1','General container with ventilation holes')"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Insert Into ISOType (ISOType_Code ,ISOType_Desc)values('H1','Port hole reefer container')"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Insert Into ISOType (ISOType_Code ,ISOType_Desc)values('T0','Tank container - non dangerous liquid/half height')"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Insert Into ISOType (ISOType_Code ,ISOType_Desc)values('B0','Bulk - Dry container')"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Insert Into ISOType (ISOType_Code ,ISOType_Desc)values('H2','Thermal insulated external container')"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Insert Into ISOType (ISOType_Code ,ISOType_Desc)values('P0','Flat - Platform')"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Insert Into ISOType (ISOType_Code ,ISOType_Desc)values('P1','Flat rack with fixed ends')"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Insert Into ISOType (ISOType_Code ,ISOType_Desc)values('P2','Flat with fixed corner posts only')"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Insert Into ISOType (ISOType_Code ,ISOType_Desc)values('P3','Flat with collapsible ends')"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Insert Into ISOType (ISOType_Code ,ISOType_Desc)values('P5','Open sided container')"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Insert Into ISOType (ISOType_Code ,ISOType_Desc)values('R0','Integral reefer container')"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Insert Into ISOType (ISOType_Code ,ISOType_Desc)values('R1','Integral reefer/heated container/high cube reefer container (9,6)')"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Insert Into ISOType (ISOType_Code ,ISOType_Desc)values('T5','Tank container')"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Insert Into ISOType (ISOType_Code ,ISOType_Desc)values('U0','Open top container')"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Insert Into ISOType (ISOType_Code ,ISOType_Desc)values('U1','Open top container - removable top/half height open top container')"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Insert Into ISOType (ISOType_Code ,ISOType_Desc)values('V0','Highly ventilated container')"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        message = "Step 18 : Completed "
                        If System.IO.File.Exists(fileLog) Then
                            wlog.AppendLog(fileLog, message)
                        Else
                            wlog.WriteLog(fileLog, message)
                        End If
                    ElseIf iLoop = 19 Then
                        ' Adds one flag column per department suffix (bkk, lcb, md) to each
                        ' document table, plus DepartID on the response tables. The suffixes
                        ' correspond to the DepartID values BKK, LCB and MD seeded in step 20.
                        strsql = "Alter Table response_file Add DepartID varchar(35)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Alter Table response_msg Add DepartID varchar(35)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Alter Table cusrep_det_edi Add flag_accept_bkk varchar(1)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        strsql = "Alter Table cusrep_det_edi Add flag_accept_lcb varchar(1)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Alter Table cusrep_det_edi Add flag_accept_md varchar(1)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Alter Table baplie_bl_edi Add label_status_bkk varchar(1)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Alter Table baplie_bl_edi Add label_status_lcb varchar(1)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Alter Table baplie_bl_edi Add label_status_md varchar(1)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Alter Table hman_bl_edi Add label_status_bkk varchar(1)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Alter Table hman_bl_edi Add label_status_lcb varchar(1)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Alter Table hman_bl_edi Add label_status_md varchar(1)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Alter Table mman_bl_edi Add label_status_bkk varchar(1)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Alter Table mman_bl_edi Add label_status_lcb varchar(1)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Alter Table mman_bl_edi Add label_status_md varchar(1)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Alter Table cancel_edi Add status_send_bkk varchar(1)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Alter Table cancel_edi Add status_send_lcb varchar(1)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Alter Table cancel_edi Add status_send_md varchar(1)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        message = "Step 19 : Completed "
                        If System.IO.File.Exists(fileLog) Then
                            wlog.AppendLog(fileLog, message)
                        Else
                            wlog.WriteLog(fileLog, message)
                        End If

                    ElseIf iLoop = 20 Then
                        ' There is no DROP before this CREATE, so on a repeated run it fails and
                        ' the four seed inserts below are skipped, which keeps them from being
                        ' duplicated. The IDENTITY key by itself would accept a second copy of
                        ' each DepartID.
                        strsql = "CREATE TABLE [dbo].[department]([ID] [bigint] IDENTITY(1,1) NOT NULL,[DepartID] [varchar](35) NULL,[DepartName] [varchar](200) NULL,[ConversionID] [varchar](35) NULL,CONSTRAINT [PK_department] PRIMARY KEY CLUSTERED "
                        strsql += "([ID] ASC)WITH (PAD_INDEX  = OFF, STATISTICS_NORECOMPUTE  = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS  = ON, ALLOW_PAGE_LOCKS  = ON) ON [PRIMARY]) ON [PRIMARY]"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        ' Each row pairs a short DepartID with a display name and a ConversionID
                        ' string, all stored exactly as written.
                        strsql = "Insert Into department (DepartID ,DepartName,ConversionID)values('TCD','กรมศุลกากร','TH0041010353980000000010001T5')"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Insert Into department (DepartID ,DepartName,ConversionID)values('BKK','การท่าเรือแห่งประเทศไทย ท่าเรือกรุงเทพ','TH0009940001654800000010011T9')"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Insert Into department (DepartID ,DepartName,ConversionID)values('LCB','การท่าเรือแห่งประเทศไทย ท่าเรือแหลมฉบัง','TH0009940001654800000000011T0')"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Insert Into department (DepartID ,DepartName,ConversionID)values('MD','กรมเจ้าท่า','TH0009940001623160000010011T0')"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        message = "Step 20 : Completed "
                        If System.IO.File.Exists(fileLog) Then
                            wlog.AppendLog(fileLog, message)
                        Else
                            wlog.WriteLog(fileLog, message)
                        End If
                    ElseIf iLoop = 21 Then
                        ' Adds the audit path and the gateway columns that steps 22 and 30 later
                        ' fill.
                        strsql = "Alter Table backup_gateway Add auditlog_path varchar(255)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        strsql = "Alter Table xml_doc_path Add gateway varchar(10)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        strsql = "Alter Table reference_no Add gateway varchar(10)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        strsql = "Alter Table profile Add gateway varchar(10)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        message = "Step 21 : Completed "
                        If System.IO.File.Exists(fileLog) Then
                            wlog.AppendLog(fileLog, message)
                        Else
                            wlog.WriteLog(fileLog, message)
                        End If
                    ElseIf iLoop = 22 Then
                        ' Fixed audit folder, written here to xml_doc_path and to every
                        ' backup_gateway row. Step 30 writes the same literal to backup_gateway
                        ' again.
                        Dim Path_AUDITLOG As String = "C:\NetAgent\Auditlog\"
                        ' Rows with an empty or NULL shipagent_code are removed first because the
                        ' primary key added at the end of this step cannot hold NULL, and two rows
                        ' with an empty code would break uniqueness.
                        strsql = "Delete From shipagent where shipagent_code = '' or shipagent_code is null"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        strsql = "Update xml_doc_path Set auditlog_path = '" & Path_AUDITLOG & "' "
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        ds = Conn.SelectDataset("Select * from xml_doc_path ", "xml", SqlConn)
                        dt = ds.Tables("xml")
                        ' Only the first xml_doc_path row is read. If the table is empty, Rows(0)
                        ' throws and the rest of the step, including the primary key, is skipped.
                        ' Doubling single quotes keeps a path containing an apostrophe inside the
                        ' SQL literal.
                        Dim Path_pass As String = dt.Rows(0).Item("send_received_xml").ToString.Replace("'", "''")
                        Dim Path_txt As String = dt.Rows(0).Item("path_receive_text_file").ToString.Replace("'", "''")
                        ' There is no WHERE clause, so every backup_gateway row receives the same
                        ' three paths.
                        strsql = "Update backup_gateway Set send_receive_xml = '" & Path_pass & "',path_receive_text_file = '" & Path_txt & "',auditlog_path = '" & Path_AUDITLOG & "' "
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        ' Comes after the DELETE above. If duplicate non-empty codes remain, this
                        ' ALTER fails, but as the last statement it costs only the log line.
                        strsql = "alter table shipagent add primary key (shipagent_code)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        message = "Step 22 : Completed "
                        If System.IO.File.Exists(fileLog) Then
                            wlog.AppendLog(fileLog, message)
                        Else
                            wlog.WriteLog(fileLog, message)
                        End If
                    ElseIf iLoop = 23 Then
                        ' Description columns for running_cat, filled with fixed names when step
                        ' 32 rebuilds the table.
                        strsql = "Alter Table running_cat Add doc_name varchar(255)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        strsql = "Alter Table running_cat Add doc_type varchar(3)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        message = "Step 23 : Completed "
                        If System.IO.File.Exists(fileLog) Then
                            wlog.AppendLog(fileLog, message)
                        Else
                            wlog.WriteLog(fileLog, message)
                        End If
                    ElseIf iLoop = 24 Then
                        ' Description columns for running_nb, filled by step 33.
                        strsql = "Alter Table running_nb Add doc_name varchar(255)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        strsql = "Alter Table running_nb Add doc_type varchar(3)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        message = "Step 24 : Completed "
                        If System.IO.File.Exists(fileLog) Then
                            wlog.AppendLog(fileLog, message)
                        Else
                            wlog.WriteLog(fileLog, message)
                        End If
                    ElseIf iLoop = 25 Then
                        ' Description columns for running_ts, filled by step 34.
                        strsql = "Alter Table running_ts Add doc_name varchar(255)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        strsql = "Alter Table running_ts Add doc_type varchar(3)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        message = "Step 25 : Completed "
                        If System.IO.File.Exists(fileLog) Then
                            wlog.AppendLog(fileLog, message)
                        Else
                            wlog.WriteLog(fileLog, message)
                        End If
                    ElseIf iLoop = 26 Then
                        Dim line As Integer
                        ' Callsign rows with no transport type are given '11' before the orphan
                        ' check below.
                        strsql = "Update callsign Set type_transport = '11' Where type_transport is null "
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        ' Loads every callsign row into a snapshot. The DELETEs inside the loop do
                        ' not change the rows already being iterated.
                        ds = Conn.SelectDataset("Select * from callsign ", "callsign", SqlConn)
                        dt = ds.Tables("callsign")
                        For Each dr In dt.Rows
                            ' For each callsign, the matching shipagent rows are counted. A zero
                            ' result deletes every callsign row with that shipagent_code, leaving
                            ' only callsigns whose agent exists. Later rows for an agent already
                            ' removed just repeat a DELETE that affects no rows.
                            line = Conn.SelectData("select * from shipagent where shipagent_code = '" & dr("shipagent_code").ToString.Replace("'", "''") & "'", "shipa", SqlConn)
                            If line = 0 Then
                                strsql = "Delete From callsign where shipagent_code = '" & dr("shipagent_code").ToString.Replace("'", "''") & "'"
                                FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            End If
                        Next
                        ' The key columns are made NOT NULL first because SQL Server refuses a
                        ' primary key over nullable columns. Inactive rows are then deleted, so
                        ' only the active rows must be unique on (seq_no, doc_code, mailbox).
                        strsql = "ALTER TABLE running_ts ALTER COLUMN doc_code varchar(10) NOT NULL"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "ALTER TABLE running_ts ALTER COLUMN mailbox varchar(4) NOT NULL"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Delete From running_ts where active_status = 'N'"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        ' Applied last, after the NOT NULL changes and the DELETE, because it
                        ' depends on both.
                        strsql = "ALTER table running_ts add CONSTRAINT pk_running_ts primary key (seq_no,doc_code,mailbox)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        message = "Step 26 : Completed "
                        If System.IO.File.Exists(fileLog) Then
                            wlog.AppendLog(fileLog, message)
                        Else
                            wlog.WriteLog(fileLog, message)
                        End If
                    ElseIf iLoop = 27 Then
                        ' Same sequence as step 26, but running_cat is keyed by prefix where the
                        ' other running tables use mailbox.
                        strsql = "ALTER TABLE running_cat ALTER COLUMN doc_code varchar(10) NOT NULL"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "ALTER TABLE running_cat ALTER COLUMN prefix varchar(4) NOT NULL"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Delete From running_cat where active_status = 'N'"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        ' The key includes prefix, so two active rows for one doc_code may coexist
                        ' only if their prefixes differ.
                        strsql = "alter table running_cat add CONSTRAINT pk_running_cat primary key (seq_no,doc_code,prefix)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        message = "Step 27 : Completed "
                        If System.IO.File.Exists(fileLog) Then
                            wlog.AppendLog(fileLog, message)
                        Else
                            wlog.WriteLog(fileLog, message)
                        End If

                    ElseIf iLoop = 28 Then
                        ' Same NOT NULL, delete-inactive, then add-key sequence for running_nb.
                        strsql = "ALTER TABLE running_nb ALTER COLUMN doc_code varchar(10) NOT NULL"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "ALTER TABLE running_nb ALTER COLUMN mailbox varchar(4) NOT NULL"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "Delete From running_nb where active_status = 'N'"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "alter table running_nb add CONSTRAINT pk_running_nb primary key (seq_no,doc_code,mailbox)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        message = "Step 28 : Completed "
                        If System.IO.File.Exists(fileLog) Then
                            wlog.AppendLog(fileLog, message)
                        Else
                            wlog.WriteLog(fileLog, message)
                        End If
                    ElseIf iLoop = 29 Then
                        ' Each statement adds a single-column key to a lookup table. If a table
                        ' already has a key or holds duplicate values, its ALTER fails, and
                        ' because all of them share this step's Try, every statement after it in
                        ' the list is skipped.
                        strsql = "alter table CURRENCY add primary key (CURRENCY_CODE)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "alter table callsign add primary key (callsign)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        strsql = "alter table cargo_movement add primary key (CARGOMOVE_CODE)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "alter table customer add primary key (cust_code)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "alter table imoclass add primary key (imo_code)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "alter table message_function add primary key (message_function)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "alter table mode_of_transport add primary key (trans_code)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "alter table port add primary key (port_code)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "alter table port_lodgement add primary key (lodgement_code)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "alter table processing_indicator add primary key (processing_indicator)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "alter table type_of_transport add primary key (type_of_transport)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "alter table unclass add primary key (un_code)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "alter table unit add primary key (unit_code)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "alter table users add primary key (user_id)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "alter table cargo_type add primary key (CARGOTYPE_CODE)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "alter table container_material add primary key (material_code)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "alter table container_sizetype add primary key (ISO_CODE)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        ' Rows described as LCL are deleted just before the key is added on
                        ' STATUS, so they do not take part in the uniqueness check.
                        strsql = "Delete From container_status where STATUS_DESC = 'LCL'"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "alter table container_status add primary key (STATUS)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "alter table container_type add primary key (CONTAINER_TYPE_CODE)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                        strsql = "alter table country add primary key (country_code)"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        message = "Step 29 : Completed "
                        If System.IO.File.Exists(fileLog) Then
                            wlog.AppendLog(fileLog, message)
                        Else
                            wlog.WriteLog(fileLog, message)
                        End If
                    ElseIf iLoop = 30 Then
                        Try
                            ' The DROP has its own Try, so a missing constraint does not stop the
                            ' step.
                            strsql = "ALTER TABLE backup_gateway DROP CONSTRAINT PK_backup_gateway "
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        Catch ex As Exception
                        End Try
                        ds = Conn.SelectDataset("Select * from xml_doc_path ", "PathDoc", SqlConn)
                        dt = ds.Tables("PathDoc")
                        ' The gateway is inferred from the first xml_doc_path row's sent_path.
                        ' InStr with vbTextCompare ignores case, and NB is tested before TS.
                        ' Example: "D:\edi\nb\out" gives NB; "D:\Documents\out" gives TS because
                        ' "Documents" contains "ts"; a path with neither substring falls back to
                        ' CAT.
                        Dim path_sent As String = dt.Rows(0).Item("sent_path").ToString
                        Dim gateway As String
                        If InStr(path_sent, "NB", vbTextCompare) > 0 Then
                            gateway = "NB"
                        ElseIf InStr(path_sent, "TS", vbTextCompare) > 0 Then
                            gateway = "TS"
                        Else
                            gateway = "CAT"
                        End If
                        Dim cs_BAP As Integer = 0
                        ' When backup_gateway has no rows, three rows are created with the
                        ' detected gateway at Seq 1. Otherwise only the gateway rows that are
                        ' missing are added.
                        cs_BAP = Conn.SelectData("select * from backup_gateway", "cn_clis", SqlConn)
                        If cs_BAP = 0 Then
                            Select Case gateway
                                Case "CAT"
                                    ' Cross join of xml_doc_path and profile: with one row in
                                    ' each, each INSERT adds one row, and with more it adds one
                                    ' per pair. The detected gateway gets profile's xml_user_id
                                    ' and flag_default '1', while the other two gateways get '0'
                                    ' for both.
                                    strsql = "Insert INTO backup_gateway(Seq, gateway, mailbox, xml_userid, Company_tax_id, shipagent_code, sent_path, receive_path, backup_path, send_receive_xml, backup_text_response, path_receive_text_file, flag_default) "
                                    strsql += " select 1,'CAT','',p.xml_user_id,p.company_tax_no,p.shipagent_code,x.sent_path,x.receive_path,x.backup_path,x.send_received_xml,x.backup_text_response,x.path_receive_text_file,'1' from xml_doc_path x,profile p"
                                    FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                                    strsql = "Insert INTO backup_gateway(Seq, gateway, mailbox, xml_userid, Company_tax_id, shipagent_code, sent_path, receive_path, backup_path, send_receive_xml, backup_text_response, path_receive_text_file, flag_default) "
                                    strsql += " select 2,'NETBAY','','0',p.company_tax_no,p.shipagent_code,x.sent_path,x.receive_path,x.backup_path,x.send_received_xml,x.backup_text_response,x.path_receive_text_file,'0' from xml_doc_path x,profile p"
                                    FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                                    strsql = "Insert INTO backup_gateway(Seq, gateway, mailbox, xml_userid, Company_tax_id, shipagent_code, sent_path, receive_path, backup_path, send_receive_xml, backup_text_response, path_receive_text_file, flag_default) "
                                    strsql += " select 3,'TRADESIAM','','0',p.company_tax_no,p.shipagent_code,x.sent_path,x.receive_path,x.backup_path,x.send_received_xml,x.backup_text_response,x.path_receive_text_file,'0' from xml_doc_path x,profile p"
                                    FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                                ' Each of the three branches inserts the same three gateway names
                                ' and differs only in which one is Seq 1 and the default.
                                Case "NB"
                                    strsql = "Insert INTO backup_gateway(Seq, gateway, mailbox, xml_userid, Company_tax_id, shipagent_code, sent_path, receive_path, backup_path, send_receive_xml, backup_text_response, path_receive_text_file, flag_default) "
                                    strsql += " select 1,'NETBAY','',p.xml_user_id,p.company_tax_no,p.shipagent_code,x.sent_path,x.receive_path,x.backup_path,x.send_received_xml,x.backup_text_response,x.path_receive_text_file,'1' from xml_doc_path x,profile p"
                                    FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                                    strsql = "Insert INTO backup_gateway(Seq, gateway, mailbox, xml_userid, Company_tax_id, shipagent_code, sent_path, receive_path, backup_path, send_receive_xml, backup_text_response, path_receive_text_file, flag_default) "
                                    strsql += " select 2,'CAT','','0',p.company_tax_no,p.shipagent_code,x.sent_path,x.receive_path,x.backup_path,x.send_received_xml,x.backup_text_response,x.path_receive_text_file,'0' from xml_doc_path x,profile p"
                                    FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                                    strsql = "Insert INTO backup_gateway(Seq, gateway, mailbox, xml_userid, Company_tax_id, shipagent_code, sent_path, receive_path, backup_path, send_receive_xml, backup_text_response, path_receive_text_file, flag_default) "
                                    strsql += " select 3,'TRADESIAM','','0',p.company_tax_no,p.shipagent_code,x.sent_path,x.receive_path,x.backup_path,x.send_received_xml,x.backup_text_response,x.path_receive_text_file,'0' from xml_doc_path x,profile p"
                                    FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                                Case "TS"
                                    strsql = "Insert INTO backup_gateway(Seq, gateway, mailbox, xml_userid, Company_tax_id, shipagent_code, sent_path, receive_path, backup_path, send_receive_xml, backup_text_response, path_receive_text_file, flag_default) "
                                    strsql += " select 1,'TRADESIAM','',p.xml_user_id,p.company_tax_no,p.shipagent_code,x.sent_path,x.receive_path,x.backup_path,x.send_received_xml,x.backup_text_response,x.path_receive_text_file,'1' from xml_doc_path x,profile p"
                                    FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                                    strsql = "Insert INTO backup_gateway(Seq, gateway, mailbox, xml_userid, Company_tax_id, shipagent_code, sent_path, receive_path, backup_path, send_receive_xml, backup_text_response, path_receive_text_file, flag_default) "
                                    strsql += " select 2,'NETBAY','','0',p.company_tax_no,p.shipagent_code,x.sent_path,x.receive_path,x.backup_path,x.send_received_xml,x.backup_text_response,x.path_receive_text_file,'0' from xml_doc_path x,profile p"
                                    FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                                    strsql = "Insert INTO backup_gateway(Seq, gateway, mailbox, xml_userid, Company_tax_id, shipagent_code, sent_path, receive_path, backup_path, send_receive_xml, backup_text_response, path_receive_text_file, flag_default) "
                                    strsql += " select 3,'CAT','','0',p.company_tax_no,p.shipagent_code,x.sent_path,x.receive_path,x.backup_path,x.send_received_xml,x.backup_text_response,x.path_receive_text_file,'0' from xml_doc_path x,profile p"
                                    FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            End Select
                        Else
                            ' Existing rows are kept as they are. Each of the three gateway names
                            ' is counted separately, and a missing one is added as a non-default
                            ' row.
                            Dim csCAT As Integer = 0
                            Dim csNB As Integer = 0
                            Dim csTS As Integer = 0
                            csCAT = Conn.SelectData("select * from backup_gateway where gateway = 'CAT'", "cn_clis", SqlConn)
                            csNB = Conn.SelectData("select * from backup_gateway where gateway = 'NETBAY'", "cn_clis", SqlConn)
                            csTS = Conn.SelectData("select * from backup_gateway where gateway = 'TRADESIAM'", "cn_clis", SqlConn)
                            If csCAT = 0 Then
                                strsql = "Insert INTO backup_gateway(Seq, gateway, mailbox, xml_userid, Company_tax_id, shipagent_code, sent_path, receive_path, backup_path, send_receive_xml, backup_text_response, path_receive_text_file, flag_default) "
                                strsql += " select 1,'CAT','','0',p.company_tax_no,p.shipagent_code,x.sent_path,x.receive_path,x.backup_path,x.send_received_xml,x.backup_text_response,x.path_receive_text_file,'0' from xml_doc_path x,profile p"
                                FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            Else
                            End If
                            If csNB = 0 Then
                                strsql = "Insert INTO backup_gateway(Seq, gateway, mailbox, xml_userid, Company_tax_id, shipagent_code, sent_path, receive_path, backup_path, send_receive_xml, backup_text_response, path_receive_text_file, flag_default) "
                                ' Missing rows added on this path use Seq 10 and 20, not the 2 and
                                ' 3 used when the table starts empty.
                                strsql += " select 10,'NETBAY','','0',p.company_tax_no,p.shipagent_code,x.sent_path,x.receive_path,x.backup_path,x.send_received_xml,x.backup_text_response,x.path_receive_text_file,'0' from xml_doc_path x,profile p"
                                FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            Else
                            End If
                            If csTS = 0 Then
                                strsql = "Insert INTO backup_gateway(Seq, gateway, mailbox, xml_userid, Company_tax_id, shipagent_code, sent_path, receive_path, backup_path, send_receive_xml, backup_text_response, path_receive_text_file, flag_default) "
                                strsql += " select 20,'TRADESIAM','','0',p.company_tax_no,p.shipagent_code,x.sent_path,x.receive_path,x.backup_path,x.send_received_xml,x.backup_text_response,x.path_receive_text_file,'0' from xml_doc_path x,profile p"
                                FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            Else
                            End If
                        End If
                        ' Runs whichever branch was taken, overwriting the audit path on every
                        ' row, including rows that were already there.
                        strsql = "Update backup_gateway Set auditlog_path = 'C:\NetAgent\Auditlog\'"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        message = "Step 30 : Completed "
                        If System.IO.File.Exists(fileLog) Then
                            wlog.AppendLog(fileLog, message)
                        Else
                            wlog.WriteLog(fileLog, message)
                        End If
                    ElseIf iLoop = 31 Then
                        ' Sets the same fixed file path on every profile row.
                        strsql = "Update profile Set baplie_xml_file = 'C:\Program Files\VALRONIX\EzyManNXMLLAN\Txt\XML\BAPLIE95.TXT'"
                        FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        message = "Step 31 : Completed "
                        If System.IO.File.Exists(fileLog) Then
                            wlog.AppendLog(fileLog, message)
                        Else
                            wlog.WriteLog(fileLog, message)
                        End If
                    ElseIf iLoop = 32 Then
                        ' Rebuilds running_cat from its active rows. Five slots collect the
                        ' counters: 0 CUSREP, 1 COMAN or SAOPER, 2 MMAN, 3 BAPLIE or CLIS, 4
                        ' CANCEL. Where two codes share a slot, the row read last wins.
                        ds = Conn.SelectDataset("Select * from running_cat where active_status = 'Y' ", "CAT", SqlConn)
                        dt = ds.Tables("CAT")
                        Dim cat_prefix(4) As String
                        Dim docCode(4) As String
                        Dim run(4) As String
                        ' Existing counters are carried over only when more than four active rows
                        ' exist. With four or fewer, the table is reset to prefix 'AAAA' and
                        ' running 0 for all seven codes. Example: three active rows leads to the
                        ' reset, five leads to the carry-over.
                        If dt.Rows.Count > 4 Then
                            For Each dr In dt.Rows
                                ' doc_code is trimmed before it is compared, so trailing padding
                                ' in the stored code still matches.
                                If Trim(dr("doc_code").ToString) = "CUSREP" Then
                                    cat_prefix(0) = dr("prefix").ToString.Replace("'", "''")
                                    docCode(0) = dr("doc_code").ToString
                                    run(0) = dr("running").ToString
                                ElseIf Trim(dr("doc_code").ToString) = "COMAN" Or Trim(dr("doc_code").ToString) = "SAOPER" Then
                                    cat_prefix(1) = dr("prefix").ToString.Replace("'", "''")
                                    ' Stored as COMAN whichever of the two codes filled the slot.
                                    ' The separate SAOPER insert below reuses this prefix and
                                    ' counter.
                                    docCode(1) = "COMAN"
                                    run(1) = dr("running").ToString
                                ElseIf Trim(dr("doc_code").ToString) = "MMAN" Then
                                    cat_prefix(2) = dr("prefix").ToString.Replace("'", "''")
                                    docCode(2) = dr("doc_code").ToString
                                    run(2) = dr("running").ToString
                                ElseIf Trim(dr("doc_code").ToString) = "BAPLIE" Or Trim(dr("doc_code").ToString) = "CLIS" Then
                                    cat_prefix(3) = dr("prefix").ToString.Replace("'", "''")
                                    docCode(3) = "BAPLIE"
                                    run(3) = dr("running").ToString
                                ElseIf Trim(dr("doc_code").ToString) = "CANCEL" Then
                                    cat_prefix(4) = dr("prefix").ToString.Replace("'", "''")
                                    docCode(4) = dr("doc_code").ToString
                                    run(4) = dr("running").ToString
                                End If
                            Next
                            ' Every row, active or not, is removed before the seven inserts. If
                            ' one of the inserts throws, the codes after it stay missing until the
                            ' step runs again.
                            strsql = "Delete From running_cat "
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            ' running is concatenated without quotes, so it enters the SQL as a
                            ' numeric literal. A slot no row filled is still Nothing and
                            ' contributes empty text.
                            strsql = "Insert Into running_cat(seq_no,doc_code,prefix,running,doc_name,doc_type,active_status)values(1,'" & docCode(0) & "','" & cat_prefix(0) & "'," & run(0) & ",'Vessel/Flight Schedule (CUSREP)','VSL','Y')"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            strsql = "Insert Into running_cat(seq_no,doc_code,prefix,running,doc_name,doc_type,active_status)values(1,'" & docCode(1) & "','" & cat_prefix(1) & "'," & run(1) & ",'Container Operator List (COMAN)(EDI=MMAN)','CTL','Y')"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            ' SAOPER takes COMAN's prefix and counter, and CLIS below takes
                            ' BAPLIE's, so each pair continues from the same number.
                            strsql = "Insert Into running_cat(seq_no,doc_code,prefix,running,doc_name,doc_type,active_status)values(1,'SAOPER','" & cat_prefix(1) & "'," & run(1) & ",'Ship Agent Operator List (SAOPER)','CTL','Y')"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            strsql = "Insert Into running_cat(seq_no,doc_code,prefix,running,doc_name,doc_type,active_status)values(1,'" & docCode(2) & "','" & cat_prefix(2) & "'," & run(2) & ",'Master Sea Cargo Manifest (MMAN)','MBL','Y')"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            strsql = "Insert Into running_cat(seq_no,doc_code,prefix,running,doc_name,doc_type,active_status)values(1,'" & docCode(3) & "','" & cat_prefix(3) & "'," & run(3) & ",'Container List (BAPLIE)','CLS','Y')"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            strsql = "Insert Into running_cat(seq_no,doc_code,prefix,running,doc_name,doc_type,active_status)values(1,'CLIS','" & cat_prefix(3) & "'," & run(3) & ",'Container List (CLIS)','CLS','Y')"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            strsql = "Insert Into running_cat(seq_no,doc_code,prefix,running,doc_name,doc_type,active_status)values(1,'" & docCode(4) & "','" & cat_prefix(4) & "'," & run(4) & ",'Cancel Manifest (CANMAN)','CCL','Y')"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        Else
                            ' Reset path. All seven codes start at prefix 'AAAA' with running 0
                            ' and active_status 'Y'.
                            strsql = "Delete From running_cat "
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            strsql = "Insert Into running_cat(seq_no,doc_code,prefix,running,doc_name,doc_type,active_status)values(1,'CUSREP','AAAA',0,'Vessel/Flight Schedule (CUSREP)','VSL','Y')"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            strsql = "Insert Into running_cat(seq_no,doc_code,prefix,running,doc_name,doc_type,active_status)values(1,'COMAN','AAAA',0,'Container Operator List (COMAN)(EDI=MMAN)','CTL','Y')"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            strsql = "Insert Into running_cat(seq_no,doc_code,prefix,running,doc_name,doc_type,active_status)values(1,'SAOPER','AAAA',0,'Ship Agent Operator List (SAOPER)','CTL','Y')"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            strsql = "Insert Into running_cat(seq_no,doc_code,prefix,running,doc_name,doc_type,active_status)values(1,'MMAN','AAAA',0,'Master Sea Cargo Manifest (MMAN)','MBL','Y')"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            strsql = "Insert Into running_cat(seq_no,doc_code,prefix,running,doc_name,doc_type,active_status)values(1,'BAPLIE','AAAA',0,'Container List (BAPLIE)','CLS','Y')"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            strsql = "Insert Into running_cat(seq_no,doc_code,prefix,running,doc_name,doc_type,active_status)values(1,'CLIS','AAAA',0,'Container List (CLIS)','CLS','Y')"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            strsql = "Insert Into running_cat(seq_no,doc_code,prefix,running,doc_name,doc_type,active_status)values(1,'CANCEL','AAAA',0,'Cancel Manifest (CANMAN)','CCL','Y')"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        End If
                        message = "Step 32 : Completed "
                        If System.IO.File.Exists(fileLog) Then
                            wlog.AppendLog(fileLog, message)
                        Else
                            wlog.WriteLog(fileLog, message)
                        End If
                    ElseIf iLoop = 33 Then
                        ' Same rebuild as step 32, storing mailbox instead of prefix.
                        ds = Conn.SelectDataset("Select * from running_nb where active_status = 'Y' ", "NB", SqlConn)
                        dt = ds.Tables("NB")
                        Dim mailbox(4) As String
                        Dim docCode(4) As String
                        Dim run(4) As String
                        ' Unlike running_cat, a single active row is enough to trigger the
                        ' carry-over here.
                        If dt.Rows.Count > 0 Then
                            For Each dr In dt.Rows
                                If Trim(dr("doc_code").ToString) = "CUSREP" Then
                                    mailbox(0) = dr("mailbox").ToString.Replace("'", "''")
                                    docCode(0) = dr("doc_code").ToString
                                    run(0) = dr("running").ToString
                                ElseIf Trim(dr("doc_code").ToString) = "COMAN" Or Trim(dr("doc_code").ToString) = "SAOPER" Then
                                    mailbox(1) = dr("mailbox").ToString.Replace("'", "''")
                                    docCode(1) = "COMAN"
                                    run(1) = dr("running").ToString
                                ElseIf Trim(dr("doc_code").ToString) = "MMAN" Then
                                    mailbox(2) = dr("mailbox").ToString.Replace("'", "''")
                                    docCode(2) = dr("doc_code").ToString
                                    run(2) = dr("running").ToString
                                ElseIf Trim(dr("doc_code").ToString) = "BAPLIE" Or Trim(dr("doc_code").ToString) = "CLIS" Then
                                    mailbox(3) = dr("mailbox").ToString.Replace("'", "''")
                                    docCode(3) = "BAPLIE"
                                    run(3) = dr("running").ToString
                                ElseIf Trim(dr("doc_code").ToString) = "CANCEL" Then
                                    mailbox(4) = dr("mailbox").ToString.Replace("'", "''")
                                    docCode(4) = dr("doc_code").ToString
                                    run(4) = dr("running").ToString
                                End If
                            Next
                            strsql = "Delete From running_nb "
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            strsql = "Insert Into running_nb(seq_no,doc_code,mailbox,running,doc_name,doc_type,active_status)values(1,'" & docCode(0) & "','" & mailbox(0) & "'," & run(0) & ",'Vessel/Flight Schedule (CUSREP)','VSL','Y')"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            strsql = "Insert Into running_nb(seq_no,doc_code,mailbox,running,doc_name,doc_type,active_status)values(1,'" & docCode(1) & "','" & mailbox(1) & "'," & run(1) & ",'Container Operator List (COMAN)(EDI=MMAN)','CTL','Y')"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            strsql = "Insert Into running_nb(seq_no,doc_code,mailbox,running,doc_name,doc_type,active_status)values(1,'SAOPER','" & mailbox(1) & "'," & run(1) & ",'Ship Agent Operator List (SAOPER)','CTL','Y')"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            strsql = "Insert Into running_nb(seq_no,doc_code,mailbox,running,doc_name,doc_type,active_status)values(1,'" & docCode(2) & "','" & mailbox(2) & "'," & run(2) & ",'Master Sea Cargo Manifest (MMAN)','MBL','Y')"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            strsql = "Insert Into running_nb(seq_no,doc_code,mailbox,running,doc_name,doc_type,active_status)values(1,'" & docCode(3) & "','" & mailbox(3) & "'," & run(3) & ",'Container List (BAPLIE)','CLS','Y')"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            strsql = "Insert Into running_nb(seq_no,doc_code,mailbox,running,doc_name,doc_type,active_status)values(1,'CLIS','" & mailbox(3) & "'," & run(3) & ",'Container List (CLIS)','CLS','Y')"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            strsql = "Insert Into running_nb(seq_no,doc_code,mailbox,running,doc_name,doc_type,active_status)values(1,'" & docCode(4) & "','" & mailbox(4) & "'," & run(4) & ",'Cancel Manifest (CANMAN)','CCL','Y')"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        Else
                            ' With no active rows the defaults are inserted without a DELETE
                            ' first. Step 28 removed the inactive rows, so unless that step
                            ' failed, nothing remains to clash with the (seq_no, doc_code,
                            ' mailbox) key.
                            strsql = "Insert Into running_nb(seq_no,doc_code,mailbox,running,doc_name,doc_type,active_status)values(1,'CUSREP','AAAA',0,'Vessel/Flight Schedule (CUSREP)','VSL','Y')"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            strsql = "Insert Into running_nb(seq_no,doc_code,mailbox,running,doc_name,doc_type,active_status)values(1,'COMAN','AAAA',0,'Container Operator List (COMAN)(EDI=MMAN)','CTL','Y')"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            strsql = "Insert Into running_nb(seq_no,doc_code,mailbox,running,doc_name,doc_type,active_status)values(1,'SAOPER','AAAA',0,'Ship Agent Operator List (SAOPER)','CTL','Y')"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            strsql = "Insert Into running_nb(seq_no,doc_code,mailbox,running,doc_name,doc_type,active_status)values(1,'MMAN','AAAA',0,'Master Sea Cargo Manifest (MMAN)','MBL','Y')"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            strsql = "Insert Into running_nb(seq_no,doc_code,mailbox,running,doc_name,doc_type,active_status)values(1,'BAPLIE','AAAA',0,'Container List (BAPLIE)','CLS','Y')"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            strsql = "Insert Into running_nb(seq_no,doc_code,mailbox,running,doc_name,doc_type,active_status)values(1,'CLIS','AAAA',0,'Container List (CLIS)','CLS','Y')"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            strsql = "Insert Into running_nb(seq_no,doc_code,mailbox,running,doc_name,doc_type,active_status)values(1,'CANCEL','AAAA',0,'Cancel Manifest (CANMAN)','CCL','Y')"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        End If
                        message = "Step 33 : Completed "
                        If System.IO.File.Exists(fileLog) Then
                            wlog.AppendLog(fileLog, message)
                        Else
                            wlog.WriteLog(fileLog, message)
                        End If

                    ElseIf iLoop = 34 Then
                        ' Same mailbox-based rebuild for running_ts, relying on step 26 for its
                        ' key and its cleanup of inactive rows.
                        ds = Conn.SelectDataset("Select * from running_ts where active_status = 'Y' ", "TS", SqlConn)
                        dt = ds.Tables("TS")
                        Dim mailbox(4) As String
                        Dim docCode(4) As String
                        Dim run(4) As String
                        ' As in step 33, one active row is enough to carry the counters over
                        ' instead of seeding defaults.
                        If dt.Rows.Count > 0 Then
                            For Each dr In dt.Rows
                                If Trim(dr("doc_code").ToString) = "CUSREP" Then
                                    mailbox(0) = dr("mailbox").ToString.Replace("'", "''")
                                    docCode(0) = dr("doc_code").ToString
                                    run(0) = dr("running").ToString
                                ElseIf Trim(dr("doc_code").ToString) = "COMAN" Or Trim(dr("doc_code").ToString) = "SAOPER" Then
                                    mailbox(1) = dr("mailbox").ToString.Replace("'", "''")
                                    docCode(1) = "COMAN"
                                    run(1) = dr("running").ToString
                                ElseIf Trim(dr("doc_code").ToString) = "MMAN" Then
                                    mailbox(2) = dr("mailbox").ToString.Replace("'", "''")
                                    docCode(2) = dr("doc_code").ToString
                                    run(2) = dr("running").ToString
                                ElseIf Trim(dr("doc_code").ToString) = "BAPLIE" Or Trim(dr("doc_code").ToString) = "CLIS" Then
                                    mailbox(3) = dr("mailbox").ToString.Replace("'", "''")
                                    docCode(3) = "BAPLIE"
                                    run(3) = dr("running").ToString
                                ElseIf Trim(dr("doc_code").ToString) = "CANCEL" Then
                                    mailbox(4) = dr("mailbox").ToString.Replace("'", "''")
                                    docCode(4) = dr("doc_code").ToString
                                    run(4) = dr("running").ToString
                                End If
                            Next
                            strsql = "Delete From running_ts "
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            strsql = "Insert Into running_ts(seq_no,doc_code,mailbox,running,doc_name,doc_type,active_status)values(1,'" & docCode(0) & "','" & mailbox(0) & "'," & run(0) & ",'Vessel/Flight Schedule (CUSREP)','VSL','Y')"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            strsql = "Insert Into running_ts(seq_no,doc_code,mailbox,running,doc_name,doc_type,active_status)values(1,'" & docCode(1) & "','" & mailbox(1) & "'," & run(1) & ",'Container Operator List (COMAN)(EDI=MMAN)','CTL','Y')"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            strsql = "Insert Into running_ts(seq_no,doc_code,mailbox,running,doc_name,doc_type,active_status)values(1,'SAOPER','" & mailbox(1) & "'," & run(1) & ",'Ship Agent Operator List (SAOPER)','CTL','Y')"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            strsql = "Insert Into running_ts(seq_no,doc_code,mailbox,running,doc_name,doc_type,active_status)values(1,'" & docCode(2) & "','" & mailbox(2) & "'," & run(2) & ",'Master Sea Cargo Manifest (MMAN)','MBL','Y')"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            strsql = "Insert Into running_ts(seq_no,doc_code,mailbox,running,doc_name,doc_type,active_status)values(1,'" & docCode(3) & "','" & mailbox(3) & "'," & run(3) & ",'Container List (BAPLIE)','CLS','Y')"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            strsql = "Insert Into running_ts(seq_no,doc_code,mailbox,running,doc_name,doc_type,active_status)values(1,'CLIS','" & mailbox(3) & "'," & run(3) & ",'Container List (CLIS)','CLS','Y')"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            strsql = "Insert Into running_ts(seq_no,doc_code,mailbox,running,doc_name,doc_type,active_status)values(1,'" & docCode(4) & "','" & mailbox(4) & "'," & run(4) & ",'Cancel Manifest (CANMAN)','CCL','Y')"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        Else
                            ' No DELETE precedes these default inserts. This path runs only when
                            ' running_ts has no active rows.
                            strsql = "Insert Into running_ts(seq_no,doc_code,mailbox,running,doc_name,doc_type,active_status)values(1,'CUSREP','AAAA',0,'Vessel/Flight Schedule (CUSREP)','VSL','Y')"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            strsql = "Insert Into running_ts(seq_no,doc_code,mailbox,running,doc_name,doc_type,active_status)values(1,'COMAN','AAAA',0,'Container Operator List (COMAN)(EDI=MMAN)','CTL','Y')"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            strsql = "Insert Into running_ts(seq_no,doc_code,mailbox,running,doc_name,doc_type,active_status)values(1,'SAOPER','AAAA',0,'Ship Agent Operator List (SAOPER)','CTL','Y')"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            strsql = "Insert Into running_ts(seq_no,doc_code,mailbox,running,doc_name,doc_type,active_status)values(1,'MMAN','AAAA',0,'Master Sea Cargo Manifest (MMAN)','MBL','Y')"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            strsql = "Insert Into running_ts(seq_no,doc_code,mailbox,running,doc_name,doc_type,active_status)values(1,'BAPLIE','AAAA',0,'Container List (BAPLIE)','CLS','Y')"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            strsql = "Insert Into running_ts(seq_no,doc_code,mailbox,running,doc_name,doc_type,active_status)values(1,'CLIS','AAAA',0,'Container List (CLIS)','CLS','Y')"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                            strsql = "Insert Into running_ts(seq_no,doc_code,mailbox,running,doc_name,doc_type,active_status)values(1,'CANCEL','AAAA',0,'Cancel Manifest (CANMAN)','CCL','Y')"
                            FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        End If
                        message = "Step 34 : Completed "
                        If System.IO.File.Exists(fileLog) Then
                            wlog.AppendLog(fileLog, message)
                        Else
                            wlog.WriteLog(fileLog, message)
                        End If
                    ElseIf iLoop = 35 Then
                        ' Same detection rule as step 30. It is repeated here because local
                        ' variables do not carry over between steps, so this step does not depend
                        ' on step 30 having finished.
                        ds = Conn.SelectDataset("Select * from xml_doc_path ", "PathDoc", SqlConn)
                        dt = ds.Tables("PathDoc")
                        Dim path_sent As String = dt.Rows(0).Item("sent_path").ToString
                        Dim gateway As String
                        If InStr(path_sent, "NB", vbTextCompare) > 0 Then
                            gateway = "NB"
                        ElseIf InStr(path_sent, "TS", vbTextCompare) > 0 Then
                            gateway = "TS"
                        Else
                            gateway = "CAT"
                        End If
                        ' Reads the active reference_no counters into per-code variables. As in
                        ' steps 32 to 34, COMAN/SAOPER and BAPLIE/CLIS share a variable, and the
                        ' last row read wins.
                        ds = Conn.SelectDataset("Select * from reference_no where active_status = 'Y' ", "ref", SqlConn)
                        dt = ds.Tables("ref")
                        ' These four prefixes start as empty strings, while pre_vsl and the run_
                        ' values start as Nothing; both concatenate as empty text.
                        Dim pre_com As String = ""
                        Dim pre_men As String = ""
                        Dim pre_bap As String = ""
                        Dim pre_can As String = ""
                        For Each dr In dt.Rows
                            If Trim(dr("doc_code").ToString) = "CUSREP" Then
                                run_vsl = dr("running").ToString
                                pre_vsl = dr("prefix").ToString.Replace("'", "''")
                            ElseIf Trim(dr("doc_code").ToString) = "COMAN" Or Trim(dr("doc_code").ToString) = "SAOPER" Then
                                run_com = dr("running").ToString
                                pre_com = dr("prefix").ToString.Replace("'", "''")
                            ElseIf Trim(dr("doc_code").ToString) = "MMAN" Then
                                run_men = dr("running").ToString
                                pre_men = dr("prefix").ToString.Replace("'", "''")
                            ElseIf Trim(dr("doc_code").ToString) = "BAPLIE" Or Trim(dr("doc_code").ToString) = "CLIS" Then
                                run_bap = dr("running").ToString
                                pre_bap = dr("prefix").ToString.Replace("'", "''")
                            ElseIf Trim(dr("doc_code").ToString) = "CANCEL" Then
                                run_can = dr("running").ToString
                                pre_can = dr("prefix").ToString.Replace("'", "''")
                            End If
                        Next
                        ' Only the running table for the detected gateway is updated. For CAT the
                        ' reference prefix goes into running_cat.prefix; for NB and TS the same
                        ' value goes into the mailbox column, which is part of those tables'
                        ' primary key since steps 26 and 28.
                        Select Case gateway
                            Case "CAT"
                                strsql = "Update running_cat Set running = " & run_vsl & ",prefix = '" & pre_vsl & "' Where doc_code = 'CUSREP' and active_status = 'Y'"
                                FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                                strsql = "Update running_cat Set running = " & run_com & ",prefix = '" & pre_com & "' Where doc_code = 'COMAN' and active_status = 'Y'"
                                FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                                strsql = "Update running_cat Set running = " & run_men & ",prefix = '" & pre_men & "' Where doc_code = 'MMAN' and active_status = 'Y'"
                                FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                                strsql = "Update running_cat Set running = " & run_bap & ",prefix = '" & pre_bap & "' Where doc_code = 'BAPLIE' and active_status = 'Y'"
                                FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                                ' SAOPER gets COMAN's values and CLIS below gets BAPLIE's,
                                ' matching the pairing used when steps 32 to 34 rebuilt the
                                ' tables.
                                strsql = "Update running_cat Set running = " & run_com & ",prefix = '" & pre_com & "' Where doc_code = 'SAOPER' and active_status = 'Y'"
                                FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                                strsql = "Update running_cat Set running = " & run_bap & ",prefix = '" & pre_bap & "' Where doc_code = 'CLIS' and active_status = 'Y'"
                                FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                                strsql = "Update running_cat Set running = " & run_can & ",prefix = '" & pre_can & "' Where doc_code = 'CANCEL' and active_status = 'Y'"
                                FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                            Case "NB"
                                strsql = "Update running_nb Set running = " & run_vsl & ",mailbox = '" & pre_vsl & "' Where doc_code = 'CUSREP' and active_status = 'Y'"
                                FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                                strsql = "Update running_nb Set running = " & run_com & ",mailbox = '" & pre_com & "' Where doc_code = 'COMAN' and active_status = 'Y'"
                                FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                                strsql = "Update running_nb Set running = " & run_men & ",mailbox = '" & pre_men & "' Where doc_code = 'MMAN' and active_status = 'Y'"
                                FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                                strsql = "Update running_nb Set running = " & run_bap & ",mailbox = '" & pre_bap & "' Where doc_code = 'BAPLIE' and active_status = 'Y'"
                                FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                                strsql = "Update running_nb Set running = " & run_com & ",mailbox = '" & pre_com & "' Where doc_code = 'SAOPER' and active_status = 'Y'"
                                FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                                strsql = "Update running_nb Set running = " & run_bap & ",mailbox = '" & pre_bap & "' Where doc_code = 'CLIS' and active_status = 'Y'"
                                FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                                strsql = "Update running_nb Set running = " & run_can & ",mailbox = '" & pre_can & "' Where doc_code = 'CANCEL' and active_status = 'Y'"
                                FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                            Case "TS"
                                strsql = "Update running_ts Set running = " & run_vsl & ",mailbox = '" & pre_vsl & "' Where doc_code = 'CUSREP' and active_status = 'Y'"
                                FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                                strsql = "Update running_ts Set running = " & run_com & ",mailbox = '" & pre_com & "' Where doc_code = 'COMAN' and active_status = 'Y'"
                                FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                                strsql = "Update running_ts Set running = " & run_men & ",mailbox = '" & pre_men & "' Where doc_code = 'MMAN' and active_status = 'Y'"
                                FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                                strsql = "Update running_ts Set running = " & run_bap & ",mailbox = '" & pre_bap & "' Where doc_code = 'BAPLIE' and active_status = 'Y'"
                                FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                                strsql = "Update running_ts Set running = " & run_com & ",mailbox = '" & pre_com & "' Where doc_code = 'SAOPER' and active_status = 'Y'"
                                FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                                strsql = "Update running_ts Set running = " & run_bap & ",mailbox = '" & pre_bap & "' Where doc_code = 'CLIS' and active_status = 'Y'"
                                FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                                strsql = "Update running_ts Set running = " & run_can & ",mailbox = '" & pre_can & "' Where doc_code = 'CANCEL' and active_status = 'Y'"
                                FlagUpadte = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                        End Select
                        message = "Step 35 : Completed "
                        If System.IO.File.Exists(fileLog) Then
                            wlog.AppendLog(fileLog, message)
                        Else
                            wlog.WriteLog(fileLog, message)
                        End If
                    End If
                Catch
                End Try
                ' Advances after every step whether it succeeded or not, since the inner Catch has
                ' already absorbed any error.
                ProgressBar1.Value = iLoop
            Next
            ' Reached after all 36 steps whatever happened inside them, so the success message
            ' appears even when steps were skipped. The day's log shows which steps finished.
            Conn.CloseConnection(SqlConn)
            MsgBox("Database had been updated to ZenneLin version 1.0.0.1 successfully")
            ' Reset before the form closes, so a reopened form starts from zero.
            ProgressBar1.Value = 0
            Me.Close()

        Catch ex As Exception
            ' Only errors outside the step guards end up here: opening the connection, setting the
            ' progress bar, or the final message. The form stays open in that case.
            MsgBox(ex.ToString)
            Conn.CloseConnection(SqlConn)

        End Try

    End Sub

    Private Sub FrmUpdateVersion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The range 0 to 35 matches the loop counters in both button handlers, which assign the
        ' step number straight to Value.
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = 35
        ProgressBar1.Value = 0


    End Sub

    ''' <summary>
    ''' Runs one DDL string on a new SqlConnection of its own, not the shared SqlConn, and returns 0
    ''' on success or 1 on any exception. Both outcomes are logged to sLogUpdate, and every failure
    ''' is recorded with the same "already Exist" wording whatever the exception was.
    ''' </summary>
    Public Function CreateTable(ByVal sStrsql As String, ByVal tablename As String, ByVal iLoop As Integer) As Integer

        Dim OLEconn As SqlClient.SqlConnection
        Dim cmdNewTable As SqlClient.SqlCommand
        Dim dacommand As SqlClient.SqlDataAdapter
        Dim drstemp As SqlClient.SqlDataReader
        Dim strsql As String
        Dim sSave As String

        Try
            ' If the constructor throws, OLEconn stays Nothing and the Finally's check skips
            ' Close.
            OLEconn = New SqlClient.SqlConnection(StrConn)
            OLEconn.Open()

            cmdNewTable = New SqlClient.SqlCommand(sStrsql, OLEconn)
            iUpFlag = cmdNewTable.ExecuteNonQuery

            CreateTable = 0

            FlagUpadte = True
            ' Format's "hh" is the 12-hour clock with no AM/PM marker, so morning and afternoon
            ' entries carry the same-looking times.
            sSave = Format(Now(), "hh:mm:ss") & " : Create Table " & Trim(tablename) & " Success"
            If System.IO.File.Exists(sLogUpdate) Then
                AppenAllDAtaToFile(sLogUpdate, sSave)
            Else
                WriteAllDAtaToFile(sLogUpdate, sSave)
            End If

        Catch ex As Exception
            ' The returned 1 is the only signal the caller gets; the exception itself is not
            ' rethrown or logged.
            sSave = Format(Now(), "hh:mm:ss") & " : Create Table Fail : Table " & Trim(tablename) & " already Exist"
            CreateTable = 1
            If System.IO.File.Exists(sLogUpdate) Then
                AppenAllDAtaToFile(sLogUpdate, sSave)
            Else
                WriteAllDAtaToFile(sLogUpdate, sSave)
            End If

        Finally
            ' Closes the private connection on both paths, so each call opens and closes exactly
            ' one connection.
            If OLEconn IsNot Nothing Then OLEconn.Close()

        End Try

    End Function

    ''' <summary>
    ''' Applies a column list to one table, entry by entry, on its own connection. Entries with an
    ''' empty flag are modified in place or, failing that, added; entries with a non-empty flag are
    ''' dropped.
    ''' </summary>
    Public Function AlterTable(ByVal arrField() As String, ByVal TableName As String) As Integer

        Dim i As Integer
        Dim OLEconn As SqlClient.SqlConnection
        Dim daCommand As SqlClient.SqlDataAdapter
        Dim cmdAdd As SqlClient.SqlCommand
        Dim drstemp As SqlClient.SqlDataReader
        Dim arrField2(1) As String
        Dim arrField1(17) As String

        Dim sSave As String

        ' The caller's array replaces the 18-slot allocation above, so whatever length it has is
        ' what gets read. ArrayField always supplies 18 slots, which matches the loop's upper
        ' limit.
        arrField1 = arrField
        OLEconn = New SqlClient.SqlConnection(StrConn)
        OLEconn.Open()

        i = 0

        Do
            ' Stops at the first empty or Nothing entry (Trim of Nothing gives an empty string),
            ' so entries after a gap are never processed. ArrayField fills slots from 0 upward for
            ' this reason.
            If Len(Trim(arrField1(i))) > 0 Then
                ' Each entry is "definition,flag". Example: "Type_Title text(30)," splits into
                ' "Type_Title text(30)" and "" and takes the modify-or-add path, while "CreateDate
                ' DATETIME,DROP" has a non-empty flag and goes to DROP. Every entry must contain a
                ' comma, because index 1 is read with no check.
                arrField2 = Split(arrField1(i), ",")
                If Trim(arrField2(1)) = "" Then
                    Try
                        ' Tries to modify the column first. If that throws, the Catch tries to add
                        ' it, so one entry covers both columns that exist and columns that do not.
                        strsql = "ALTER TABLE " & Trim(TableName) & " ALTER " & arrField2(0)
                        cmdAdd = New SqlClient.SqlCommand(strsql, OLEconn)
                        iUpFlag = cmdAdd.ExecuteNonQuery
                        FlagUpadte = True
                        sSave = Format(Now(), "hh:mm:ss") & " : MODIFY Column In Table " & Trim(TableName) & " Complete : Column " & Trim(arrField2(0))
                        If System.IO.File.Exists(sLogUpdate) Then
                            AppenAllDAtaToFile(sLogUpdate, sSave)
                        Else
                            WriteAllDAtaToFile(sLogUpdate, sSave)
                        End If
                    Catch ex As Exception
                        If drstemp IsNot Nothing Then drstemp.Close()
                        ' The ADD is the fallback. Its log line reads "ADD", so the log shows
                        ' which of the two statements was accepted.
                        Try
                            strsql = "ALTER TABLE " & Trim(TableName) & " ADD " & arrField2(0)
                            cmdAdd = New SqlClient.SqlCommand(strsql, OLEconn)
                            iUpFlag = cmdAdd.ExecuteNonQuery
                            FlagUpadte = True

                            sSave = Format(Now(), "hh:mm:ss") & " : ADD Column In Table " & Trim(TableName) & " Complete : Column " & Trim(arrField2(0))
                            If System.IO.File.Exists(sLogUpdate) Then
                                AppenAllDAtaToFile(sLogUpdate, sSave)
                            Else
                                WriteAllDAtaToFile(sLogUpdate, sSave)
                            End If
                        Catch ex1 As Exception
                            ' When both modify and add fail, the exception text is logged and Exit
                            ' Do abandons all remaining entries for this table.
                            FlagUpadte = True
                            sSave = Format(Now(), "hh:mm:ss") & " : " & ex1.ToString
                            If System.IO.File.Exists(sLogUpdate) Then
                                AppenAllDAtaToFile(sLogUpdate, sSave)
                            Else
                                WriteAllDAtaToFile(sLogUpdate, sSave)
                            End If
                            Exit Do

                        End Try

                    End Try
                Else
                    Try
                        ' The whole first part, type included, follows DROP. For example,
                        ' "HeaderRowsFlag YesNO,DROP" builds ALTER TABLE t DROP HeaderRowsFlag
                        ' YesNO.
                        strsql = "ALTER TABLE " & Trim(TableName) & " DROP " & arrField2(0)
                        cmdAdd = New SqlClient.SqlCommand(strsql, OLEconn)

                        iUpFlag = cmdAdd.ExecuteNonQuery
                        FlagUpadte = True
                        sSave = Format(Now(), "hh:mm:ss") & " : DROP Column In Table " & Trim(TableName) & " Complete : Column " & Trim(arrField2(0))
                        If System.IO.File.Exists(sLogUpdate) Then
                            AppenAllDAtaToFile(sLogUpdate, sSave)
                        Else
                            WriteAllDAtaToFile(sLogUpdate, sSave)
                        End If

                    Catch ex As Exception
                        ' A failed drop is logged as incomplete and, unlike a failed add, the loop
                        ' continues with the next entry.
                        FlagUpadte = True
                        sSave = Format(Now(), "hh:mm:ss") & " : DROP Column In Table " & Trim(TableName) & " Incomplete : Column " & Trim(arrField2(0))
                        If System.IO.File.Exists(sLogUpdate) Then
                            AppenAllDAtaToFile(sLogUpdate, sSave)
                        Else
                            WriteAllDAtaToFile(sLogUpdate, sSave)
                        End If
                    End Try
                End If
            Else
                Exit Do
            End If
            i = i + 1
        Loop Until i > 17
        OLEconn.Close()

    End Function

    ''' <summary>
    ''' Creates or truncates the file through a FileStream and closes it at once, then reopens it
    ''' through the VB file-number API in Output mode and prints one CRLF-terminated line. Callers
    ''' use it only when the file does not exist yet, and use AppenAllDAtaToFile after that.
    ''' </summary>
    Private Sub WriteAllDAtaToFile(ByVal str As String, ByVal detail As String)
        ' Sits outside the Try, so if the path cannot be created the exception goes to the caller
        ' rather than to the message box.
        Dim f As New System.IO.FileStream(str, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.Read)
        Dim f1 As Integer

        Try
            f.Close()
            f1 = FreeFile()
            FileOpen(f1, str, OpenMode.Output)
            ' Print writes no line terminator of its own, hence the explicit vbCrLf.
            Print(f1, detail + vbCrLf)

        Catch ex As System.Exception
            ' Errors are shown to the user and not rethrown, so the calling helper carries on as
            ' if the line had been written.
            System.Windows.Forms.MessageBox.Show(ex.Message)

        Finally
            FileClose(f1)

        End Try
    End Sub

    ''' <summary>
    ''' Adds one CRLF-terminated line using a fresh file number from FreeFile, releasing the number
    ''' in Finally so repeated calls do not use up file handles.
    ''' </summary>
    Private Sub AppenAllDAtaToFile(ByVal str As String, ByVal detail As String)
        Dim fs As Integer
        Try
            fs = FreeFile()
            ' Append mode adds the line after the existing content instead of replacing it.
            FileOpen(fs, str, OpenMode.Append)
            Print(fs, detail + vbCrLf)

        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)

        Finally
            FileClose(fs)

        End Try

    End Sub

    ''' <summary>
    ''' Returns an 18-slot column list for the table numbered sCase, in the "definition,flag" form
    ''' AlterTable reads. An empty flag means modify or add, and DROP means remove. Unfilled slots
    ''' stay Nothing and mark the end of the list, and an sCase outside 0 to 22 returns all Nothing,
    ''' which AlterTable treats as nothing to do.
    ''' </summary>
    Private Function ArrayField(ByVal sCase As Integer) As Array

        Dim arrField(17) As String
        ' The explicit reset to Nothing matters because that value is what makes AlterTable stop.
        For iLoop As Integer = 0 To 17
            arrField(iLoop) = Nothing
        Next

        Select Case sCase
            Case 0

                ' Type names such as text(n), number, YesNO and DATETIME are passed into the ALTER
                ' statement exactly as written.
                arrField(0) = "User_Name text(20),"
                arrField(1) = "Passwd text(20),"
                arrField(2) = "UserType_ID number,"
                arrField(3) = "Spaciel_Module YesNO,"

                arrField(4) = "CreateDateTime DATETIME,"
                arrField(5) = "CreateUser text(20),"
                arrField(6) = "LastUpdateDateTime DATETIME,"
                arrField(7) = "LastUser text(20),"
            Case 1
                arrField(0) = "Type_Title text(30),"
            Case 2
                arrField(0) = "FieldName text(50),"
                arrField(1) = "Length number,"
                arrField(2) = "Format text(10),"
                arrField(3) = "CheckFormat YesNO,"
                arrField(4) = "FZF YesNO,"
                arrField(5) = "FZA YesNO,"
                arrField(6) = "FBF YesNO,"
                arrField(7) = "FBA YesNO,"
                arrField(8) = "Decl_Flag YesNO,"
                arrField(9) = "CheckNull YesNO,"
                arrField(10) = "Mapping text(20),"
                arrField(11) = "CreateDateTime DATETIME,"
                arrField(12) = "CreateUser text(20),"
                arrField(13) = "LastUpdateDateTime DATETIME,"
                arrField(14) = "LastUser text(20),"
                arrField(15) = "Description text(255),"
                ' The two DROP entries sit at the end, so AlterTable removes these columns only
                ' after all the other entries in the list have been processed.
                arrField(16) = "CreateDate DATETIME,DROP"
                arrField(17) = "ModifyDate DATETIME,DROP"
            Case 3
                arrField(0) = "Name text(50),"
                arrField(1) = "Format text(10),"
                ' Here the DROP entries sit in slots 2 and 3, so these drops run between other
                ' changes. A failed drop does not stop the rest of the list.
                arrField(2) = "HeaderRowsFlag YesNO,DROP"
                arrField(3) = "RowNumber number,DROP"
                arrField(4) = "SeparateSymbol text(3),"
                arrField(5) = "Valderia_Module YesNO,"
                arrField(6) = "CreateDateTime DATETIME,"
                arrField(7) = "CreateUser text(20),"
                arrField(8) = "LastUpdateDateTime DATETIME,"
                arrField(9) = "LastUser text(20),"
            Case 4
                arrField(0) = "FieldID number,"
                arrField(1) = "LayoutID number,"
                arrField(2) = "Name text(50),"
                arrField(3) = "ItemNo number,"
                arrField(4) = "Properties text(20),"
                arrField(5) = "YearCode text(1),"
            Case 5
                arrField(0) = "FieldName text(50),"
                arrField(1) = "Length number,"
                ' These definitions carry only the column name before ",DROP", giving for example
                ' ALTER TABLE t DROP FlagDefault.
                arrField(2) = "FlagDefault,DROP"
                arrField(3) = "DefaultValue,DROP"

                arrField(4) = "CreateDateTime DATETIME,"
                arrField(5) = "CreateUser text(20),"
                arrField(6) = "LastUpdateDateTime DATETIME,"
                arrField(7) = "LastUser text(20),"
                arrField(8) = "Description text(255),"
                arrField(9) = "FieldFormat text(10),"
                arrField(10) = "CreateDate DATETIME,DROP"
                arrField(11) = "ModifyDate DATETIME,DROP"
                arrField(12) = "CheckFormat YesNO,"
                arrField(13) = "FZF YesNO,"
                arrField(14) = "FZA YesNO,"
                arrField(15) = "FBF YesNO,"
                arrField(16) = "FBA YesNO,"
            Case 6
                arrField(0) = "Name text(50),"
                arrField(1) = "Format text(10),"
                arrField(2) = "CreateDateTime DATETIME,"
                arrField(3) = "CreateUser text(20),"
                arrField(4) = "LastUpdateDateTime DATETIME,"
                arrField(5) = "LastUser text(20),"
            Case 7
                arrField(0) = "FieldID number,"
                arrField(1) = "LayoutID number,"
                arrField(2) = "Name text(50),"
                arrField(3) = "ItemNo number,"
                arrField(4) = "Properties text(20),"
                arrField(5) = "YearCode text(1),"
            ' Case 8 fills all 18 slots, so here AlterTable's upper limit, not an empty slot, ends
            ' the loop.
            Case 8
                arrField(0) = "Name text(50),"
                arrField(1) = "SourceID number,"
                arrField(2) = "OutputID number,"
                arrField(3) = "SourcePath text(50),"
                arrField(4) = "SourceHeader text(20),"
                arrField(5) = "SourceExt text(5),"
                arrField(6) = "OutputPath text(50),"
                arrField(7) = "OutputHeader text(20),"
                arrField(8) = "OutpuExt text(5),"
                arrField(9) = "RunningFlag YesNO,"
                arrField(10) = "Running number,"
                arrField(11) = "DTStampFlag YesNO,"
                arrField(12) = "StartRow number,"
                arrField(13) = "EndRow number,"
                arrField(14) = "CreateDateTime DATETIME,"
                arrField(15) = "CreateUser text(20),"
                arrField(16) = "LastUpdateDateTime DATETIME,"
                arrField(17) = "LastUser text(20),"
            Case 9
                arrField(0) = "Country text(100),"
                arrField(1) = "CountryRTC text(100),"
            Case 10
                arrField(0) = "CurrencyID text(100),"
                arrField(1) = "CurrencyRTC text(100),"
            Case 11
                arrField(0) = "Unit text(100),"
                arrField(1) = "UnitRTC text(100),"
            Case 12
                arrField(0) = "Sourcefield_ID number,"
                arrField(1) = "Outputfield_ID number,"
                arrField(2) = "MapingList_ID number,"
                arrField(3) = "FlagDefault YesNO,"
                arrField(4) = "DefaultValue text(100),"
            Case 13
                arrField(0) = "DeclName text(50),"
                arrField(1) = "OutputCol number,"
            Case 14
                arrField(0) = "CustomerNo text(8),"
                arrField(1) = "ShipToNo text(2),"
                arrField(2) = "SoldTo text(100),"
                arrField(3) = "Country_SoldTo text(50),"
                arrField(4) = "CompanyCode text(10),"
                arrField(5) = "ShipTo text(100),"
                arrField(6) = "Country_ShipTo text(50),"
                arrField(7) = "Payment_Term text(50),"
                arrField(8) = "Price_Term text(50),"
                arrField(9) = "LastUser text(50),"
                arrField(10) = "LastDatetime DATETIME,"

            ' The list for case 15 is identical to case 14's, as 17 is to 16 and 7 is to 4.
            ' Changing one of a pair does not change the other.
            Case 15
                arrField(0) = "CustomerNo text(8),"
                arrField(1) = "ShipToNo text(2),"
                arrField(2) = "SoldTo text(100),"
                arrField(3) = "Country_SoldTo text(50),"
                arrField(4) = "CompanyCode text(10),"
                arrField(5) = "ShipTo text(100),"
                arrField(6) = "Country_ShipTo text(50),"
                arrField(7) = "Payment_Term text(50),"
                arrField(8) = "Price_Term text(50),"
                arrField(9) = "LastUser text(50),"
                arrField(10) = "LastDatetime DATETIME,"

            Case 16
                arrField(0) = "CustomerNo text(50),"
                arrField(1) = "Company text(50),"
                arrField(2) = "PartNo text(50),"
                arrField(3) = "PartName text(100),"
                arrField(4) = "ThaiDesc text(100),"
                arrField(5) = "TariffCode text(50),"
                arrField(6) = "TariffStat text(50),"
                arrField(7) = "TariffUnit text(50),"
                arrField(8) = "UnitPrice number,"
                arrField(9) = "CurrencyValue text(50),"
                arrField(10) = "BOILicence text(50),"
                arrField(11) = "DeclarationType text(50),"
                arrField(12) = "Fornula_no text(250),"
                arrField(13) = "PrivilegeTable text(250),"
                arrField(14) = "Country_of_Origin text(55),"
                arrField(15) = "LastUser text(50),"
                arrField(16) = "LastDatetime DATETIME,"
            Case 17
                arrField(0) = "CustomerNo text(50),"
                arrField(1) = "Company text(50),"
                arrField(2) = "PartNo text(50),"
                arrField(3) = "PartName text(100),"
                arrField(4) = "ThaiDesc text(100),"
                arrField(5) = "TariffCode text(50),"
                arrField(6) = "TariffStat text(50),"
                arrField(7) = "TariffUnit text(50),"
                arrField(8) = "UnitPrice number,"
                arrField(9) = "CurrencyValue text(50),"
                arrField(10) = "BOILicence text(50),"
                arrField(11) = "DeclarationType text(50),"
                arrField(12) = "Fornula_no text(250),"
                arrField(13) = "PrivilegeTable text(250),"
                arrField(14) = "Country_of_Origin text(55),"
                arrField(15) = "LastUser text(50),"
                arrField(16) = "LastDatetime DATETIME,"
            Case 18
                arrField(0) = "Format text(10),"
                arrField(1) = "Properties text(50),"
                arrField(2) = "CDigit number,"
            Case 19
                arrField(0) = "Format text(10),"
                arrField(1) = "Properties text(50),"

            Case 20
                arrField(0) = "Version text(50),"
                arrField(1) = "LastUser text(50),"
                arrField(2) = "LastDatetime DATETIME,"
            Case 21
                arrField(0) = "YearCode text(1),"
                arrField(1) = "YearDescription text(50),"
            Case 22
                arrField(0) = "ValderiaPassword text(50),"

        End Select


        ' Assigning to the function name sets the return value; the 18-slot array goes back as an
        ' untyped Array.
        ArrayField = arrField
    End Function

    ''' <summary>
    ''' Builds the 18 date format choices as "Date,pattern", with the category before the comma and
    ''' the pattern after it. Slots 0 to 8 use four-digit years and 9 to 17 two-digit years, and
    ''' each group cycles through slash, no separator, and hyphen for the day-month-year,
    ''' month-day-year and year-month-day orders.
    ''' </summary>
    Private Function arrayProDate() As Array

        Dim arrField(17) As String
        For iLoop As Integer = 0 To 17
            arrField(iLoop) = Nothing
        Next

        arrField(0) = "Date,dd/mm/yyyy"
        arrField(1) = "Date,mm/dd/yyyy"
        arrField(2) = "Date,yyyy/mm/dd"
        arrField(3) = "Date,ddmmyyyy"
        arrField(4) = "Date,mmddyyyy"
        arrField(5) = "Date,yyyymmdd"
        arrField(6) = "Date,dd-mm-yyyy"
        arrField(7) = "Date,mm-dd-yyyy"
        arrField(8) = "Date,yyyy-mm-dd"
        arrField(9) = "Date,dd/mm/yy"
        arrField(10) = "Date,mm/dd/yy"
        arrField(11) = "Date,yy/mm/dd"
        arrField(12) = "Date,ddmmyy"
        arrField(13) = "Date,mmddyy"
        arrField(14) = "Date,yymmdd"
        arrField(15) = "Date,dd-mm-yy"
        arrField(16) = "Date,mm-dd-yy"
        arrField(17) = "Date,yy-mm-dd"

        arrayProDate = arrField
    End Function

    ''' <summary>
    ''' Five entries for one to five decimal places. Splitting "Numeric,Decimal(3),3" on commas
    ''' gives Numeric, Decimal(3) and 3, so the place count appears both inside the parentheses and
    ''' as a bare number.
    ''' </summary>
    Private Function arrayProNumeric() As Array

        Dim arrField(4) As String
        For iLoop As Integer = 0 To 4
            arrField(iLoop) = Nothing
        Next

        arrField(0) = "Numeric,Decimal(1),1"
        arrField(1) = "Numeric,Decimal(2),2"
        arrField(2) = "Numeric,Decimal(3),3"
        arrField(3) = "Numeric,Decimal(4),4"
        arrField(4) = "Numeric,Decimal(5),5"

        arrayProNumeric = arrField
    End Function

    ''' <summary>
    ''' Two entries, each a one-letter code (B or C), a comma and a display label, in the same comma
    ''' layout as the other builders.
    ''' </summary>
    Private Function ConvertYear() As Array
        Dim arrField(1) As String
        For iLoop As Integer = 0 To 1
            arrField(iLoop) = Nothing
        Next
        arrField(0) = "B,พุทธศักราช"
        arrField(1) = "C,คริสตศักราช"
        ConvertYear = arrField
    End Function

    ''' <summary>
    ''' Same frame as Button1_Click: log folder check, dated log path, shared connection, a
    ''' 36-iteration loop with a per-step guard, and progress updates. Its step 0 branch holds no
    ''' statements, so the loop only advances the progress bar before the connection closes and the
    ''' success message appears.
    ''' </summary>
    Private Sub btNewUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNewUpdate.Click

        Dim strSql As String
        Dim ds As New DataSet
        Dim dt As New DataTable
        FlagUpadte = False
        Dim iLoop As Integer
        Dim pathLog As String
        Dim fileLog As String
        Dim message As String

        If Not System.IO.Directory.Exists(sPathLog) Then
            MkDir(sPathLog)
        End If
        Try
            pathLog = sPathLog
            fileLog = pathLog & Today.ToString("yyyyMMdd") & ".log"
            message = ""

            SqlConn = Conn.OpenConnection("")
            ' Shares the 0-to-35 bound with Button1_Click and ProgressBar1.Maximum, so all three
            ' must change together.
            For iLoop = 0 To 35
                Try
                    If iLoop = 0 Then

                    End If
                Catch
                End Try
                ProgressBar1.Value = iLoop
            Next
            ' Runs after the loop whatever happened inside it, just as in Button1_Click.
            Conn.CloseConnection(SqlConn)
            MsgBox("Database had been updated to ZenneLin version 1.0.0.1 successfully")
            ProgressBar1.Value = 0
            Me.Close()

        Catch ex As Exception
            MsgBox(ex.ToString)
            Conn.CloseConnection(SqlConn)

        End Try
    End Sub
End Class
