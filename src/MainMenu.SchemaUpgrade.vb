Imports Microsoft.Win32
Imports System.Xml
Imports System.Security.Cryptography
Imports eman.ImportNCTSData
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Imports Microsoft.Office.Interop
Imports TarCode
Imports System.Security.Cryptography.X509Certificates

Partial Public Class MainMenu

    ''' <summary>
    ''' Brings the database to the current layout on every start. Each step sits in its own Try with
    ''' an empty Catch. A step that throws, such as creating a table that already exists or adding a
    ''' column that is already there, is skipped and the next step still runs. Nothing is logged,
    ''' and the value kept in res is never read, so a step that fails for any other reason is
    ''' skipped just as silently. The steps are in dependency order: a column must be added before
    ''' any index, key or backfill further down uses it.
    ''' </summary>
    Private Sub AlterField()
        ' sqlStr is reused by every step. Each step starts it with a plain assignment before the
        ' += appends, so text built for an earlier step never carries into the next statement.
        Dim sqlStr As String
        ' ds and dt are shared holders for every select in the method. Each block that reads rows
        ' assigns both from its own SelectDataset call before touching any row, so a later block
        ' never reads an earlier block's rows. If that select throws, the block's Catch is reached
        ' before any row is read.
        Dim ds As New DataSet
        Dim dt As New DataTable
        Dim res As Boolean = False
        Dim sqlsel As String


        ' The connection stays open for the whole method and is closed at the end. Every statement
        ' in between sits in a Try, so the close is reached unless opening the connection itself
        ' throws.
        SqlConn = Conn.OpenConnection(StrConn)

        ' No later step in this method reads or alters baplie_rack_det, so whether this CREATE
        ' succeeds has no effect on the steps after it.
        Try
            ' The key spans five columns, so one container can be recorded on several racks for
            ' the same reference, sequence and bill.
            sqlStr = "CREATE TABLE [dbo].[baplie_rack_det]("
            sqlStr += "[reference_no] [varchar](13) NOT NULL,"
            ' seq_no is numeric(20, 0), which holds whole numbers of up to 20 digits. That is one
            ' digit more than bigint allows, since bigint's largest value, 9223372036854775807,
            ' has 19. The rmman detail tables created further down use bigint for their seq_no
            ' instead.
            sqlStr += "[seq_no] [numeric](20, 0) NOT NULL,"
            sqlStr += "[bl_no] [varchar](35) NOT NULL,"
            sqlStr += "[container_no] [varchar](17) NOT NULL,"
            sqlStr += "[rack_no] [varchar](6) NOT NULL,"
            sqlStr += "[rack_description] [varchar](256) NULL,"
            sqlStr += "[container_wt] [decimal](11, 3) NULL,"
            sqlStr += "[last_entry] [varchar](1) NULL,  "
            sqlStr += "CONSTRAINT [PK_baplie_rack_det] PRIMARY KEY CLUSTERED "
            sqlStr += "("
            sqlStr += "[reference_no] ASC,"
            sqlStr += "[seq_no] ASC,"
            sqlStr += "[bl_no] ASC,"
            sqlStr += "[container_no] ASC,"
            sqlStr += "[rack_no] ASC"
            ' The first ") ON [PRIMARY]" closes the key column list and puts the key's index on
            ' the PRIMARY filegroup. The second closes the CREATE TABLE column list and puts the
            ' table there. If either parenthesis is missing, the text is invalid, the CREATE
            ' throws and the table is not made.
            sqlStr += ") ON [PRIMARY]"
            sqlStr += ") ON [PRIMARY]"

            Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)

        Catch ex As Exception

        End Try

        Try
            sqlStr = "CREATE TABLE [dbo].[container_action]("
            sqlStr += "[CONTAINER_ACTION_CODE] [varchar](2) NOT NULL,"
            sqlStr += "[CONTAINER_ACTION_DESC] [varchar](50) NULL,"
            sqlStr += "[REMARK] [varchar](50) NULL,"
            ' This key has no CONSTRAINT name, so SQL Server generates one. Later steps drop keys
            ' by fixed names such as PK_REFTRC or PK_tship_imp_edi, and a key built this way could
            ' not be dropped like that without first looking up its name.
            sqlStr += "PRIMARY KEY CLUSTERED "
            sqlStr += "("
            sqlStr += "[CONTAINER_ACTION_CODE] ASC"
            sqlStr += ") ON [PRIMARY]"
            sqlStr += ") ON [PRIMARY]"


            Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)

        Catch ex As Exception

        End Try

        Try
            sqlStr = "CREATE TABLE [dbo].[department]("
            ' ID is IDENTITY(1,1), so the server numbers rows 1, 2, 3 and so on, and an insert
            ' must leave ID out of its column list. DepartID is outside the key and nullable, so
            ' two rows may carry the same DepartID. Its width of 35 matches the DepartID columns
            ' added to response_file and response_msg further down.
            sqlStr += "[ID] [bigint] IDENTITY(1,1) NOT NULL,"
            sqlStr += "[DepartID] [varchar](35) NULL,"
            sqlStr += "[DepartName] [varchar](200) NULL,"
            sqlStr += "[ConversionID] [varchar](35) NULL,"
            sqlStr += "CONSTRAINT [PK_department] PRIMARY KEY CLUSTERED "
            sqlStr += "("
            sqlStr += "[ID] ASC"
            sqlStr += ") ON [PRIMARY]"
            sqlStr += ") ON [PRIMARY]"

            Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)

        Catch ex As Exception

        End Try

        Try
            ' ISOType is keyed on a two-character code and the description allows 255 characters.
            ' Nothing in this method seeds it, so it starts empty on a new database.
            sqlStr = "CREATE TABLE [dbo].[ISOType]("
            sqlStr += "[ISOType_Code] [varchar](2) NOT NULL,"
            sqlStr += "[ISOType_Desc] [varchar](255) NULL,"
            sqlStr += "CONSTRAINT [PK_ISOType] PRIMARY KEY CLUSTERED "
            sqlStr += "("
            sqlStr += "[ISOType_Code] ASC"
            ' Both closing parentheses sit in one fragment here. The text sent to the server has
            ' the same shape as the two-fragment ending used in the other CREATEs.
            sqlStr += ") ON [PRIMARY]) ON [PRIMARY]"

            Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)

        Catch ex As Exception

        End Try

        Try
            sqlStr = "CREATE TABLE [dbo].[BerthNumber]("
            ' Seq is an identity column, so the server numbers berth rows. BerthNo is five
            ' characters, the same width as the berth_no columns added to five header tables
            ' further down, so a berth number copied from here fits there.
            sqlStr += "[Seq] [bigint] IDENTITY(1,1) NOT NULL,"
            sqlStr += "[BerthNo] [varchar](5) NULL,"
            sqlStr += "[BerthName] [varchar](200) NULL, "
            sqlStr += "[BerthPortNm] [varchar](200) NULL,"
            sqlStr += "[BerthPortCode] [varchar](5) NULL,"
            sqlStr += "[Province] [varchar](50) NULL,"
            sqlStr += "[Owner] [varchar](200) NULL, "
            sqlStr += "CONSTRAINT [PK_BerthNumber] PRIMARY KEY CLUSTERED "
            sqlStr += "("
            sqlStr += "[Seq] ASC"
            sqlStr += ") ON [PRIMARY]"
            sqlStr += ") ON [PRIMARY]"

            ' The Catch sends exactly the same CREATE again. When the first attempt threw because
            ' BerthNumber already exists, the second throws for the same reason and its own Catch
            ' ends the step, so the outcome is the same as one attempt.
            Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception
            Try
                sqlStr = "CREATE TABLE [dbo].[BerthNumber]("
                sqlStr += "[Seq] [bigint] IDENTITY(1,1) NOT NULL,"
                sqlStr += "[BerthNo] [varchar](5) NULL,"
                sqlStr += "[BerthName] [varchar](200) NULL, "
                sqlStr += "[BerthPortNm] [varchar](200) NULL,"
                sqlStr += "[BerthPortCode] [varchar](5) NULL,"
                sqlStr += "[Province] [varchar](50) NULL,"
                sqlStr += "[Owner] [varchar](200) NULL, "
                sqlStr += "CONSTRAINT [PK_BerthNumber] PRIMARY KEY CLUSTERED "
                sqlStr += "("
                sqlStr += "[Seq] ASC"
                sqlStr += ") ON [PRIMARY]"
                sqlStr += ") ON [PRIMARY]"

                Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            Catch ex2 As Exception

            End Try
        End Try

        Try
            ' Alter Column steps like this one run on every start. If any stored value is longer
            ' than the new width, the Alter fails and the column keeps its old type. The statement
            ' gives neither NULL nor NOT NULL, so nullability follows the session default rather
            ' than keeping a NOT NULL the column had before.
            sqlStr = "Alter Table customer Alter Column cust_address varchar(70)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try

        Try
            ' Each Add in this method declares neither a default nor NOT NULL. Existing rows
            ' therefore read NULL in the new column until other code fills it, unless a step in
            ' this method writes it straight after the Add.
            sqlStr = "Alter Table customer Add customer_all_detail varchar(512)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table hman_bl_edi Add applicant_detail varchar(219)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            ' applicant_code is ten characters wide. That is the same width as the shipping_code,
            ' consignee_code and notify_code columns added to hman_bl_edi further down, and as
            ' ApplicantCode in tship_edi.
            sqlStr = "Alter Table hman_bl_edi Add applicant_code varchar(10)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            ' callsign gets shipIMO_no varchar(10). cusrep_edi gets a column of the same name and
            ' width further down, so a value copied between the two tables fits.
            sqlStr = "Alter Table callsign Add shipIMO_no varchar(10)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            ' Same as the widening above: this runs on every start and fails if any stored value
            ' is longer than 35 characters.
            sqlStr = "Alter Table vessel_edi Alter Column user_id varchar(35)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            ' At 35 characters, xml_user_id matches xml_user_id_appli, which is added to profile
            ' and backup_gateway further down. It also matches XMLUserID in tblPrivatePort.
            sqlStr = "Alter Table profile Alter Column xml_user_id varchar(35)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table profile Alter Column tax_registration_no varchar(35)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table backup_gateway Alter Column xml_userid varchar(35)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        ' Each suffixed flag column is added in its own step, so one that already exists does not
        ' block the rest.
        Try
            sqlStr = "Alter Table cusrep_det_edi Add flag_accept varchar(1)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table cusrep_det_edi Add flag_accept_bkk varchar(1)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table cusrep_det_edi Add flag_accept_lcb varchar(1)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table cusrep_det_edi Add flag_accept_md varchar(1)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table cusrep_det_edi Add flag_accept_ops varchar(1)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            ' Five suffixes (none, _bkk, _lcb, _md, _ops) are added as label_status columns to
            ' mman_bl_edi, hman_bl_edi and baplie_bl_edi, and as status_send columns to
            ' cancel_edi, each in its own step. A sixth suffix, _b2b, is added to these and to
            ' cusrep_det_edi further down. tship_bl_edi and tgds_bl_edi get all six label_status
            ' columns in their CREATE.
            sqlStr = "Alter Table mman_bl_edi Add label_status varchar(1)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table mman_bl_edi Add label_status_bkk varchar(1)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table mman_bl_edi Add label_status_lcb varchar(1)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table mman_bl_edi Add label_status_md varchar(1)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table mman_bl_edi Add label_status_ops varchar(1)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table hman_bl_edi Add label_status varchar(1)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table hman_bl_edi Add label_status_bkk varchar(1)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table hman_bl_edi Add label_status_lcb varchar(1)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table hman_bl_edi Add label_status_md varchar(1)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table hman_bl_edi Add label_status_ops varchar(1)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table baplie_bl_edi Add label_status varchar(1)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table baplie_bl_edi Add label_status_bkk varchar(1)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table baplie_bl_edi Add label_status_lcb varchar(1)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table baplie_bl_edi Add label_status_md varchar(1)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table baplie_bl_edi Add label_status_ops varchar(1)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            ' cancel_edi tracks the same per-suffix set under the name status_send rather than
            ' label_status. Code that handles all of these tables has to switch the column prefix
            ' for this one.
            sqlStr = "Alter Table cancel_edi Add status_send varchar(1)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table cancel_edi Add status_send_bkk varchar(1)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table cancel_edi Add status_send_lcb varchar(1)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table cancel_edi Add status_send_md varchar(1)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table cancel_edi Add status_send_ops varchar(1)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            ' Every branch column added or created in this method is varchar(6). Tax number
            ' columns such as company_tax_no, ApplicantTaxno and the container_opt_tax_id added on
            ' the next step are varchar(17).
            sqlStr = "Alter Table baplie_edi Add shipagent_branch varchar(6)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table baplie_bl_edi Add container_opt_tax_id varchar(17)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table baplie_bl_edi Add conrtainer_opt_branch varchar(6)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            ' overlength_fore and overlength_after are three characters each and are stored as
            ' text, not numbers. A value such as 120 is stored as '120' and orders as a string.
            sqlStr = "Alter Table baplie_bl_edi Add overlength_fore varchar(3)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table baplie_bl_edi Add overlength_after varchar(3)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            ' seal_no is 35 characters, the same width as SealNo in tgds_edi. commodity_name on
            ' the next step is also 35.
            sqlStr = "Alter Table baplie_bl_edi Add seal_no varchar(35)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table baplie_bl_edi Add commodity_name varchar(35)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            ' company_branch, shipagent_branch and container_opt_branch give cancel_edi the same
            ' branch columns the header tables get. container_no and reference_m below link a
            ' cancel row to a container and a reference.
            sqlStr = "Alter Table cancel_edi Add company_branch varchar(6)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table cancel_edi Add shipagent_branch varchar(6)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table cancel_edi Add container_opt_branch varchar(6)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            ' container_no here is 17 characters, matching container_no in baplie_rack_det and
            ' rmman_edi_det. ContNo in tgds_edi is wider, at 35.
            sqlStr = "Alter Table cancel_edi Add container_no varchar(17)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            ' reference_m is 13 characters. Every reference_no and ReferenceNo column created in
            ' this method has that width, so it can hold another row's reference as it stands.
            sqlStr = "Alter Table cancel_edi Add reference_m varchar(13)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            ' next_port is five characters. pod_pol in rmman_edi and POL and POD in the tship
            ' import and export tables have the same width. The tgds tables use four-character
            ' LoadPort and DischargePort columns, so a five-character code does not fit there.
            sqlStr = "Alter Table cusrep_det_edi Add ad_no varchar(5)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table cusrep_det_edi Add next_port varchar(5)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table cusrep_edi Add shipagent_branch varchar(6)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table cusrep_edi Add shipIMO_no varchar(10)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try

        Try
            sqlStr = "Alter Table customer Add company_branch varchar(6)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table customer Add company_branch varchar(6)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            ' Shipper, consignee and notify each get a six-character branch column here and a
            ' ten-character code column further down, every column in its own step.
            sqlStr = "Alter Table hman_bl_edi Add shipper_branch varchar(6)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table hman_bl_edi Add consignee_branch varchar(6)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table hman_bl_edi Add notify_branch varchar(6)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table hman_bl_edi Add UCR varchar(35)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            ' applicant_comtaxno, applicant_branch and applicant_all_desc use the same widths as
            ' customer's tax, branch and all-detail columns: 17, 6 and 512.
            sqlStr = "Alter Table hman_bl_edi Add applicant_comtaxno varchar(17)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table hman_bl_edi Add applicant_branch varchar(6)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table hman_bl_edi Add applicant_all_desc varchar(512)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table hman_bl_edi Add shipping_code varchar(10)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table hman_bl_edi Add consignee_code varchar(10)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table hman_bl_edi Add notify_code varchar(10)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            ' container_status is three characters, the same width as ContStatusCode in tgds_edi.
            ' The rack_indicator on the next step is four.
            sqlStr = "Alter Table hman_cont_det Add container_status varchar(3)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table hman_cont_det Add rack_indicator varchar(4)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try

        ' hman_edi, like mman_edi and cancel_edi, receives its company and party branch columns
        ' one per step. A header that already has one of them still gets the rest.
        Try
            sqlStr = "Alter Table hman_edi Add company_branch varchar(6)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table hman_edi Add container_opt_branch varchar(6)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table mman_bl_edi Add container_opt_branch varchar(6)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table mman_edi Add company_branch varchar(6)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table mman_edi Add shipagent_branch varchar(6)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            ' DepartID on response_file and response_msg is 35 characters, the width of
            ' department.DepartID, so a value taken from department fits here.
            sqlStr = "Alter Table response_file Add DepartID varchar(35)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table response_msg Add DepartID varchar(35)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table shipagent Add shipagent_branch varchar(6)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table vessel_edi Add shipagent_branch varchar(6)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            ' auditlog_path is added to xml_doc_path here and is part of the CREATE for
            ' xml_doc_path_app and backup_gateway_app further down. The older and the _app
            ' configuration tables both end up with it.
            sqlStr = "Alter Table xml_doc_path Add auditlog_path varchar(255)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table gateway Add auditlog_path varchar(10)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table backup_gateway Add auditlog_path varchar(255)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            ' reference_no, running_cat, running_nb and running_ts need doc_name and doc_type
            ' before the RMMAN seeding further down, because those inserts list both columns. If a
            ' column is missing, that insert throws. The four inserts share one Try, so any
            ' inserts after it are skipped as well.
            sqlStr = "Alter Table reference_no Add doc_name varchar(255)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table reference_no Add doc_type varchar(3)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            ' gateway is ten characters here, as in reference_no_app and xml_doc_path_app.
            ' backup_gateway_app stores it as char(10), which pads with spaces.
            sqlStr = "Alter Table reference_no Add gateway varchar(10)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table profile Add flag varchar(1)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table profile Add gateway varchar(10)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table running_cat Add doc_name varchar(255)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table running_cat Add doc_type varchar(3)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table running_nb Add doc_name varchar(255)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table running_nb Add doc_type varchar(3)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table running_ts Add doc_name varchar(255)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table running_ts Add doc_type varchar(3)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            ' ConSizeType is four characters, the width of ContSizeType in tgds_edi and of CTRCDE
            ' in REFCTC, so codes from either table fit here.
            sqlStr = "CREATE TABLE [dbo].[tblContainerTypeCustomsRelease]("
            sqlStr += "[ID] [bigint] IDENTITY(1,1) NOT NULL,"
            sqlStr += "[ConSizeType] [varchar](4) NULL,"
            sqlStr += "[ContainerType] [varchar](100) NULL,"
            sqlStr += " CONSTRAINT [PK_tblContainerTypeCustomsRelease] PRIMARY KEY CLUSTERED "
            sqlStr += "(	[ID] ASC "
            sqlStr += ") ON [PRIMARY]"
            sqlStr += ") ON [PRIMARY]"
            Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            ' backup_gateway and xml_doc_path each get the same six Audi columns with the same
            ' widths: a one-character flag, 50-character server and database names, a
            ' ten-character port, and 30-character user and password fields. Each Add is its own
            ' step, so a table that already has some of them still gets the rest.
            sqlStr = "Alter Table backup_gateway Add AudiFg varchar(1)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table backup_gateway Add AudiServer varchar(50)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table backup_gateway Add AudiDB varchar(50)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table backup_gateway Add AudiPort varchar(10)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table backup_gateway Add AudiUser varchar(30)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table backup_gateway Add AudiPass varchar(30)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table xml_doc_path Add AudiFg varchar(1)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table xml_doc_path Add AudiServer varchar(50)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table xml_doc_path Add AudiDB varchar(50)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table xml_doc_path Add AudiPort varchar(10)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table xml_doc_path Add AudiUser varchar(30)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table xml_doc_path Add AudiPass varchar(30)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            ' pathEDIFile and pathXMLFile hold up to 255 characters, the same limit as sent_path,
            ' receive_path and the *_xml_file columns in this method.
            sqlStr = "Alter Table profile Add pathEDIFile varchar(255)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table profile Add pathXMLFile varchar(255)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            ' Each row records one edit: which field of which document changed, the old and new
            ' text, and who changed it and when. RefNo is 13 characters, like the reference
            ' columns elsewhere. OldData and NewData hold at most 255 characters each, so a longer
            ' value does not fit.
            sqlStr = "CREATE TABLE [dbo].[tblLogEditField]("
            sqlStr += "[ID] [bigint] IDENTITY(1,1) NOT NULL,"
            sqlStr += "[DocType] [varchar](10) NULL,"
            sqlStr += "[RefNo] [varchar](13) NULL,"
            sqlStr += " [FieldNameEdit] [varchar](100) NULL,"
            sqlStr += "[OldData] [varchar](255) NULL,"
            sqlStr += "[NewData] [varchar](255) NULL,"
            sqlStr += "[LastUser] [varchar](20) NULL,"
            sqlStr += "[LastUpdate] [datetime] NULL,"
            sqlStr += " CONSTRAINT [PK_tblLogEditField] PRIMARY KEY CLUSTERED "
            sqlStr += "("
            sqlStr += "[ID] ASC"
            ' The key has no ON clause of its own, so its index is placed with the table on
            ' PRIMARY.
            sqlStr += ")) ON [PRIMARY]"

            Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try

            sqlStr = "Alter Table hman_bl_edi Add RedStatus varchar(1)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)

        Catch ex As Exception

        End Try
        ' The seed row is inserted only when the CREATE did not throw, so later starts do not add
        ' a second row.
        Try
            ' The table name has no [dbo] prefix, so SQL Server creates it in the default schema
            ' of the login the connection uses. Every other CREATE TABLE in this method names dbo
            ' explicitly.
            sqlStr = "CREATE TABLE tblPrivatePort("
            sqlStr += "[ID] [bigint] IDENTITY(1,1) NOT NULL,"
            sqlStr += "[TaxNo] [varchar](17) NULL,"
            sqlStr += "[FULLNAME] [varchar](255) NULL,"
            sqlStr += "[SHNAME] [varchar](10) NULL, "
            sqlStr += " [XMLUserID] [varchar](35) NULL,"
            sqlStr += "[NSWIDTest] [varchar](50) NULL,"
            sqlStr += "[NSWIDProd] [varchar](50) NULL, "
            sqlStr += " CONSTRAINT [PK_tblPrivatePort] PRIMARY KEY CLUSTERED "
            sqlStr += "("
            sqlStr += "[ID] ASC"
            sqlStr += ")) ON [PRIMARY]"

            Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)

            ' ID is left out of the column list because it is an identity column. On a newly
            ' created table this first row gets ID 1.
            sqlStr = "Insert Into tblPrivatePort (TaxNo ,FULLNAME,SHNAME,XMLUserID,NSWIDTest,NSWIDProd)"
            sqlStr += "values('0000000000000','SAMPLE PORT CO.,LTD.','SAMPLE','00000000000000000'"
            sqlStr += ",'NSW_ID_PLACEHOLDER','NSW_ID_PLACEHOLDER')"

            Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try

            ' The b2b suffix goes to the same columns the earlier suffixes went to: flag_accept on
            ' cusrep_det_edi, label_status on the three bill tables and status_send on cancel_edi.
            ' Each is a separate step.
            sqlStr = "Alter Table cusrep_det_edi Add flag_accept_b2b varchar(1)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)

        Catch ex As Exception

        End Try
        Try

            sqlStr = "Alter Table mman_bl_edi Add label_status_b2b varchar(1)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)

        Catch ex As Exception

        End Try
        Try

            sqlStr = "Alter Table hman_bl_edi Add label_status_b2b varchar(1)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)

        Catch ex As Exception

        End Try
        Try

            sqlStr = "Alter Table baplie_bl_edi Add label_status_b2b varchar(1)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)

        Catch ex As Exception

        End Try
        Try

            sqlStr = "Alter Table cancel_edi Add status_send_b2b varchar(1)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)

        Catch ex As Exception

        End Try
        Try
            ' rmman_edi is the header, with one row per reference_no. rmman_edi_det and
            ' rmman_rea_det below start their keys with the same reference_no.
            sqlStr = "CREATE TABLE [dbo].[rmman_edi]("
            sqlStr += "[reference_no] [varchar](13) NOT NULL,"
            sqlStr += "[doctype] [varchar](10) NULL,"
            sqlStr += "[received_ctrn_no] [varchar](17) NULL,"
            sqlStr += "[company_tax_no] [varchar](17) NULL, "
            sqlStr += " [company_branch] [varchar](6) NULL,"
            sqlStr += "[shipagent_tax_no] [varchar](17) NULL,"
            sqlStr += "[shipagent_branch] [varchar](6) NULL,"
            sqlStr += "[callsign] [varchar](35) NULL,"
            sqlStr += "[vessel] [varchar](35) NULL,"
            sqlStr += "[voyage] [varchar](17) NULL,"

            sqlStr += " [arrival_date] [datetime] NULL,"
            sqlStr += "[pod_pol] [varchar](5) NULL,"
            sqlStr += "[processing_indicator] [varchar](2) NULL,"
            sqlStr += "[mod_of_transport] [varchar](1) NULL,"


            sqlStr += " [xml_user_id] [varchar](35) NULL,"
            sqlStr += "[status] [varchar](1) NULL,"
            sqlStr += "[last_user] [varchar](50) NULL,"
            sqlStr += "[last_update] [datetime] NULL,"
            ' refer_referenceno is 13 characters, so it can hold a reference_no from this or
            ' another table unchanged.
            sqlStr += " [refer_referenceno] [varchar](13) NULL,"


            sqlStr += " CONSTRAINT [PK_rmman_edi] PRIMARY KEY CLUSTERED "
            sqlStr += "("
            sqlStr += "[reference_no] ASC"
            sqlStr += ")"
            sqlStr += ") ON [PRIMARY] "

            Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)

        Catch ex As Exception

        End Try

        Try
            ' Detail rows are keyed on reference_no and seq_no, so each header can have many
            ' numbered lines. Only three label_status columns (none, _bkk and _lcb) are created
            ' here, and no step in this method adds the other suffixes to this table.
            sqlStr = "CREATE TABLE [dbo].[rmman_edi_det]("
            sqlStr += "[reference_no] [varchar](13) NOT NULL,"
            sqlStr += "[seq_no] [bigint] NOT NULL,"
            sqlStr += "[doctype] [varchar](10) NULL, "
            sqlStr += " [action] [varchar](1) NULL,"
            sqlStr += "[operator_tax_no] [varchar](17) NULL,"
            sqlStr += "[operator_branch] [varchar](6) NULL,"
            ' NOHBL is given neither NULL nor NOT NULL, so its nullability follows the session
            ' default when the table is created.
            sqlStr += "[NOHBL] [int], "
            sqlStr += " [container_no] [varchar](17) NULL,"
            sqlStr += "[bl_no] [varchar](35) NULL,"
            sqlStr += "[last_entry] [varchar](1) NULL,"
            sqlStr += " [last_user] [varchar](50) NULL,"
            sqlStr += "[last_update] [datetime] NULL,"
            sqlStr += "[label_status] [varchar](1) NULL,"
            sqlStr += "[label_status_bkk] [varchar](1) NULL,"
            sqlStr += " [label_status_lcb] [varchar](1) NULL,"


            sqlStr += " CONSTRAINT [PK_rmman_edi_det] PRIMARY KEY CLUSTERED "
            sqlStr += "("
            sqlStr += "[reference_no] ASC,"
            sqlStr += "[seq_no] ASC"
            sqlStr += ")"
            sqlStr += ") ON [PRIMARY] "

            Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)

        Catch ex As Exception

        End Try

        Try
            ' Reason rows are keyed on reference_no, Item_no and seq_no, so one item can carry
            ' several numbered reasons. reatype is two characters and reacode ten, the widths of
            ' the keys of ReasonType and ReasonCode created further down.
            sqlStr = "CREATE TABLE [dbo].[rmman_rea_det]("
            sqlStr += "[reference_no] [varchar](13) NOT NULL,"
            sqlStr += "[Item_no] [bigint] NOT NULL,"
            sqlStr += "[seq_no] [bigint] NOT NULL, "
            sqlStr += " [keyDdata] [varchar](35) NULL,"
            sqlStr += "[doctype] [varchar](10) NULL,"
            sqlStr += "[reatype] [varchar](2) NULL,"
            sqlStr += "[reacode] [varchar](10) NULL,"
            sqlStr += "[last_entry] [varchar](1) NULL,"

            sqlStr += " CONSTRAINT [PK_rmman_rea_det] PRIMARY KEY CLUSTERED "
            sqlStr += "("
            sqlStr += "[reference_no] ASC,"
            sqlStr += "[Item_no] ASC,"
            sqlStr += "[seq_no] ASC"
            sqlStr += ")) ON [PRIMARY]"

            Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try

        ' The seeding in this block is reached only if adding rmman_xml_file does not throw. Once
        ' the column exists the Alter throws and nothing below it runs, so the RMMAN
        ' running-number rows are inserted at most on the start that adds the column.
        Try
            sqlStr = "Alter Table profile Add rmman_xml_file varchar(255)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            ' There is no Where clause, so every profile row gets this path.
            sqlStr = "Update profile Set rmman_xml_file = 'C:\Program Files\TIFFAEDI\EzyManNXMLLAN\Txt\XML\RMMAN95.TXT'"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)


            Dim puConfCat As String
            Dim puEMailCat As String
            Dim puConfNetBay As String
            Dim puEMailNetBay As String
            Dim puEMailTS As String

            Dim puConfCatDf As String
            Dim puConfNetBayDf As String
            Dim puConfTSDf As String

            ' Only gateway, mailbox and flag_default are read from each backup_gateway row. If the
            ' table has no rows, the loop does nothing and the three mailbox variables keep their
            ' starting values.
            sqlsel = "Select * from backup_gateway"

            puConfCat = ""
            puEMailCat = ""
            puEMailNetBay = ""
            puEMailTS = ""
            puConfNetBay = ""

            puConfCatDf = ""
            puConfNetBayDf = ""
            puConfTSDf = ""

            ' The second argument names the DataTable inside the returned DataSet, and the next
            ' line reads it back under that name. Every later select in this method pairs the two
            ' names the same way.
            ds = Conn.SelectDataset(sqlsel, "gw", SqlConn)
            dt = ds.Tables("gw")

            ' Mailboxes are taken per gateway. The gateway name is trimmed and upper-cased before
            ' comparing, so " netbay" matches NETBAY. Gateways other than CAT, NETBAY and
            ' TRADESIAM are ignored. If two rows name the same gateway, the later row's mailbox is
            ' kept.
            For Each dr In dt.Rows

                ' The three gateway tests are nested in Else branches, so each row is taken by at
                ' most one of them.
                If UCase(Trim(dr.Item("gateway").ToString)) = "CAT" Then
                    puEMailCat = Trim(dr.Item("mailbox").ToString)

                    ' flag_default counts as set only when its trimmed text is exactly "1". A NULL
                    ' reaches this test as an empty string, because ToString on DBNull returns
                    ' one, and so it falls into the Else branch.
                    If Trim(dr.Item("flag_default").ToString) = "1" Then
                        puConfCatDf = "Y"
                    Else
                        puConfCatDf = "N"
                    End If


                Else
                    If UCase(Trim(dr.Item("gateway").ToString)) = "NETBAY" Then
                        puEMailNetBay = Trim(dr.Item("mailbox").ToString)
                        If Trim(dr.Item("flag_default").ToString) = "1" Then
                            puConfNetBayDf = "Y"
                        Else
                            puConfNetBayDf = ""
                        End If

                    Else
                        If UCase(Trim(dr.Item("gateway").ToString)) = "TRADESIAM" Then
                            puEMailTS = Trim(dr.Item("mailbox").ToString)
                            If Trim(dr.Item("flag_default").ToString) = "1" Then
                                puConfTSDf = "Y"
                            Else
                                puConfTSDf = "N"
                            End If

                        End If
                    End If
                End If

            Next

            ' Each running-number table gets an RMMAN row with seq_no 1 and running 0.
            ' reference_no and running_cat receive the value in prefix, while running_nb and
            ' running_ts receive it in mailbox. All four inserts share one Try, so if one throws,
            ' the inserts after it are skipped.
            sqlStr = "Insert Into reference_no (seq_no, doc_code, prefix, running, active_status, doc_name, doc_type)"
            ' Doubling single quotes keeps a value such as AB'C inside one SQL literal, sent as
            ' 'AB''C'. Every value in this method that is taken from a row or variable and pasted
            ' into SQL gets the same doubling.
            sqlStr += "values(1,'RMMAN','" & puEMailCat.Replace("'", "''") & "',0,'Y','Change Manifest (RMMAN)','RMM')"

            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            ' running_cat also takes the CAT mailbox, in its prefix column, so reference_no and
            ' running_cat start with the same value.
            sqlStr = "Insert Into running_cat (seq_no, doc_code, prefix, running, active_status, doc_name, doc_type)"
            sqlStr += "values(1,'RMMAN','" & puEMailCat.Replace("'", "''") & "',0,'Y','Change Manifest (RMMAN)','RMM')"

            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            ' running_nb takes the NETBAY mailbox, and running_ts below takes the TRADESIAM one.
            ' If backup_gateway has no row for that gateway, the insert goes ahead with the
            ' variable's starting value.
            sqlStr = "Insert Into running_nb (seq_no, doc_code, mailbox, running, active_status, doc_name, doc_type)"
            sqlStr += "values(1,'RMMAN','" & puEMailNetBay.Replace("'", "''") & "',0,'Y','Change Manifest (RMMAN)','RMM')"

            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            sqlStr = "Insert Into running_ts (seq_no, doc_code, mailbox, running, active_status, doc_name, doc_type)"
            sqlStr += "values(1,'RMMAN','" & puEMailTS.Replace("'", "''") & "',0,'Y','Change Manifest (RMMAN)','RMM')"

            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)


        Catch ex As Exception

        End Try


        Try
            sqlStr = "CREATE TABLE [dbo].[ReasonCode]("
            sqlStr += "[ReasonCode] [varchar](10) NOT NULL,"
            sqlStr += "[ReasonDesc] [varchar](255) NULL, "
            sqlStr += " CONSTRAINT [PK_ReasonCode] PRIMARY KEY CLUSTERED "
            sqlStr += "("
            sqlStr += "[ReasonCode] ASC"
            sqlStr += ")) ON [PRIMARY] "

            Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try

        Try
            sqlStr = "CREATE TABLE [dbo].[ReasonType]("
            ' ReasonType codes are two characters, so each seeded code, such as 'VR', fills the
            ' key column exactly.
            sqlStr += "[ReasonType] [varchar](2) NOT NULL,"
            sqlStr += "[ReasonName] [varchar](255) NULL, "
            sqlStr += " CONSTRAINT [PK_ReasonType] PRIMARY KEY CLUSTERED "
            sqlStr += "("
            sqlStr += "[ReasonType] ASC"
            sqlStr += ")) ON [PRIMARY] "

            Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)

            ' The five reason types are seeded only on the start that creates the table; on later
            ' starts the CREATE throws and these inserts are skipped. ReasonCode above gets no
            ' rows here.
            sqlStr = "Insert Into ReasonType (ReasonType, ReasonName)values('VR','Vessel Report')"

            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            sqlStr = "Insert Into ReasonType (ReasonType, ReasonName)values('SB','Should be')"

            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            sqlStr = "Insert Into ReasonType (ReasonType, ReasonName)values('ST','State')"

            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            sqlStr = "Insert Into ReasonType (ReasonType, ReasonName)values('SL','Short Land')"

            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            sqlStr = "Insert Into ReasonType (ReasonType, ReasonName)values('OL','Over Land')"

            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try


        ' berth_no is added to five header tables, each as a separate step, so a column that
        ' already exists in one table does not stop the others.
        Try
            sqlStr = "Alter Table vessel_edi Add berth_no varchar(5)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try

        Try
            sqlStr = "Alter Table mman_edi Add berth_no varchar(5)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try

        Try
            sqlStr = "Alter Table baplie_edi Add berth_no varchar(5)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table hman_edi Add berth_no varchar(5)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table cancel_edi Add berth_no varchar(5)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try

        ' This index needs DepartID, which is added to response_msg above. CREATE INDEX throws
        ' once the index exists, so it takes effect only once.
        Try
            sqlStr = "CREATE NONCLUSTERED INDEX [in_Response] ON [dbo].[response_msg]"
            sqlStr += "("
            sqlStr += "[reference_no] ASC,"
            sqlStr += "[doc_type] ASC,"
            sqlStr += "[DepartID] ASC,"
            sqlStr += "[doc_no] ASC"
            sqlStr += ") ON [PRIMARY]"

            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            ' Dec_no is 14 characters, the width of tship_dec_no in tship_edi and in the tgds
            ' tables, so a declaration number from those tables fits here.
            sqlStr = "Alter Table hman_bl_edi Add Dec_no varchar(14)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            ' Index names only need to be unique within a table, so in_Sorting can be used again
            ' on baplie_bl_edi below.
            sqlStr = "CREATE NONCLUSTERED INDEX [in_Sorting] ON [dbo].[hman_bl_edi]"
            sqlStr += "("
            sqlStr += "[reference_no] ASC,"
            sqlStr += "[bl_no] ASC"
            sqlStr += ") ON [PRIMARY]"

            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            ' This index uses container_no as its second column, where the hman_bl_edi index above
            ' uses bl_no. Both start with reference_no.
            sqlStr = "CREATE NONCLUSTERED INDEX [in_Sorting] ON [dbo].[baplie_bl_edi]"
            sqlStr += "("
            sqlStr += "[reference_no] ASC,"
            sqlStr += "[container_no] ASC"
            sqlStr += ") ON [PRIMARY]"

            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        ' Runs on every start, so TSHIP and TGDS rows in these four tables are removed each time.
        ' Those codes are seeded into the _app tables created below.
        Try
            sqlStr = "Delete from reference_no where doc_code in ('TSHIP','TGDS')"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Delete from running_cat where doc_code in ('TSHIP','TGDS')"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Delete from running_nb where doc_code in ('TSHIP','TGDS')"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Delete from running_ts where doc_code in ('TSHIP','TGDS')"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            ' profile gets tship_xml_file and tgds_xml_file here, with no value written. The
            ' copies of these columns added to profile_applicant further down are the ones given
            ' default paths.
            sqlStr = "Alter Table profile Add tship_xml_file varchar(255)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table profile Add tgds_xml_file varchar(255)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try

        Try
            ' tship_edi is the header, with one row per ReferenceNo. The bl, exp, imp and permit
            ' tables below add item-level columns after ReferenceNo in their keys.
            ' TranshipmentType is nchar(10), fixed-width Unicode, so a shorter value is read back
            ' padded with spaces to ten characters.
            sqlStr = "CREATE TABLE [dbo].[tship_edi]("
            sqlStr += "[ReferenceNo] [varchar](13) NOT NULL,"
            sqlStr += "[ProcessingIndicator] [varchar](2) NULL,"
            sqlStr += "[TranshipmentType] [nchar](10) NULL,"
            sqlStr += "[ApplicantCode] [varchar](10) NULL,"
            sqlStr += "[ApplicantTaxno] [varchar](17) NULL,"
            sqlStr += "[ApplicantBranch] [varchar](6) NULL,"
            sqlStr += "[ApplicantNameEN] [varchar](70) NULL,"

            ' The applicant name has a 70-character English column and a 120-character Thai
            ' column. The same pair, with the same widths, appears in profile_applicant, tgds_edi
            ' and tblBroker_Applicant.
            sqlStr += "[ApplicantNameTH] [varchar](120) NULL,"
            sqlStr += "[ApplicantAddress] [varchar](70) NULL,"
            sqlStr += "[ApplicantDistrict] [varchar](35) NULL,"
            sqlStr += "[ApplicantSubprovince] [varchar](35) NULL,"
            sqlStr += "[ApplicantProvince] [varchar](35) NULL,"
            sqlStr += "[ApplicantPostcode] [varchar](9) NULL,"
            sqlStr += "[ApplicantCountry] [varchar](2) NULL,"
            sqlStr += "[BrokerTaxno] [varchar](17) NULL,"
            sqlStr += "[BrokerBranch] [varchar](6) NULL,"
            sqlStr += "[GuaranteeMethod] [varchar](1) NULL,"
            sqlStr += "[GuaranteeType] [varchar](1) NULL,"
            ' GuaranteeBankCode (3) and GuaranteeBankBranch (6) match BankCode and BankBranchCode
            ' in tblBank. GuaranteeBankAccount allows 35 characters but tblBank.BankAccountNumber
            ' allows 20, so an account longer than 20 characters has no matching tblBank row.
            sqlStr += "[GuaranteeBankCode] [varchar](3) NULL,"
            sqlStr += "[GuaranteeBankBranch] [varchar](6) NULL,"
            sqlStr += "[GuaranteeBankAccount] [varchar](35) NULL,"
            ' decimal(16,2) holds values up to 99999999999999.99.
            sqlStr += "[TotalDepositAmt] [decimal](16, 2) NULL,"
            sqlStr += "[TaxIncentivesID] [varchar](17) NULL,"
            sqlStr += "[BondedPort] [varchar](4) NULL,"
            sqlStr += "[SenderRegistrationID] [varchar](35) NULL,"
            sqlStr += "[active_status] [varchar](1) NULL,"
            sqlStr += "[last_user] [varchar](30) NULL,"
            sqlStr += "[last_update] [datetime] NULL,"
            sqlStr += "[tship_dec_no] [varchar](14) NULL,"
            sqlStr += "CONSTRAINT [PK_tship_edi] PRIMARY KEY CLUSTERED "
            sqlStr += "([ReferenceNo] ASC"
            sqlStr += ")"

            sqlStr += ") ON [PRIMARY]"

            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            ' ItemNo is text of up to four characters, not a number, so items order as strings.
            ' The exp, imp and permit tables use the same ItemNo type, so their keys line up with
            ' this one.
            sqlStr = "CREATE TABLE [dbo].[tship_bl_edi]("
            sqlStr += "[ReferenceNo] [varchar](13) NOT NULL,"
            sqlStr += "[ItemNo] [varchar](4) NOT NULL,"
            sqlStr += "[TariffCode] [varchar](12) NULL,"
            sqlStr += "[TariffSequence] [varchar](5) NULL,"
            sqlStr += "[StatisticalCode] [varchar](3) NULL,"
            sqlStr += "[GoodsDescEN] [varchar](512) NULL,"
            sqlStr += "[GoodsDescTH] [varchar](512) NULL,"
            sqlStr += "[InvoiceValueForeign] [decimal](16, 2) NULL,"
            sqlStr += "[InvoiceCurrencyCode] [varchar](3) NULL,"
            sqlStr += "[Remark] [varchar](256) NULL,"
            sqlStr += "[LastEntry] [varchar](1) NULL,"
            sqlStr += "[label_status] [varchar](1) NULL,"
            sqlStr += "[label_status_bkk] [varchar](1) NULL,"
            sqlStr += "[label_status_lcb] [varchar](1) NULL,"
            sqlStr += "[label_status_md] [varchar](1) NULL,"
            sqlStr += "[label_status_ops] [varchar](1) NULL,"
            sqlStr += "[label_status_b2b] [varchar](1) NULL,"
            sqlStr += "[last_user] [varchar](30) NULL,"
            sqlStr += "[last_update] [datetime] NULL,"
            ' active_status must be NOT NULL because it is part of the key. The same ReferenceNo
            ' and ItemNo can be stored once per active_status value.
            sqlStr += "[active_status] [varchar](1) NOT NULL,"
            sqlStr += "[arrivalDate] [datetime] NULL,"
            sqlStr += "CONSTRAINT [PK_tship_bl_edi] PRIMARY KEY CLUSTERED "
            sqlStr += "("
            sqlStr += "[ReferenceNo] ASC,"
            sqlStr += "[ItemNo] ASC,"
            sqlStr += "[active_status] ASC"
            sqlStr += ")"
            sqlStr += ") ON [PRIMARY]"

            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            ' The first key is ReferenceNo, ItemNo and bl_no. Steps further down widen it with
            ' bl_no_im and then replace it with ReferenceNo, ItemNo and Seq, so this CREATE gives
            ' only the starting point on a new database.
            sqlStr = "CREATE TABLE [dbo].[tship_exp_edi]("
            sqlStr += "[ReferenceNo] [varchar](13) NOT NULL,"
            sqlStr += "[ItemNo] [varchar](4) NOT NULL,"
            sqlStr += "[bl_no] [varchar](35) NOT NULL,"
            sqlStr += "[mbl_no] [varchar](35) NULL,"
            sqlStr += "[ModeofTransport] [varchar](1) NULL,"
            sqlStr += "[VesselName] [varchar](35) NULL,"
            sqlStr += "[Voyage] [varchar](17) NULL,"
            sqlStr += "[POL] [varchar](5) NULL,"
            sqlStr += "[DepartureDate] [datetime] NULL,"
            sqlStr += "[ShipperCode] [varchar](10) NULL,"
            sqlStr += "[ShipperName] [varchar](70) NULL,"
            sqlStr += "[ShipperAddress] [varchar](70) NULL,"
            sqlStr += "[ShipperDistrict] [varchar](35) NULL,"
            sqlStr += "[ShipperSubprovince] [varchar](35) NULL,"
            sqlStr += "[ShipperProvince] [varchar](35) NULL,"
            sqlStr += "[ShipperPostcode] [varchar](9) NULL,"
            sqlStr += "[ShipperTel] [varchar](15) NULL,"
            sqlStr += "[ShipperCountry] [varchar](2) NULL,"
            ' Package is a whole-number int count. PackageUnit is two characters, the width of
            ' G_UNITC in RFPKG.
            sqlStr += "[Package] [int] NULL,"
            sqlStr += "[PackageUnit] [varchar](2) NULL,"
            ' decimal(11,3) holds values up to 99999999.999. Quantity as decimal(14,3) holds up to
            ' 99999999999.999.
            sqlStr += "[NetWeight] [decimal](11, 3) NULL,"
            sqlStr += "[NetWeightUnit] [varchar](3) NULL,"
            sqlStr += "[GrossWeight] [decimal](11, 3) NULL,"
            sqlStr += "[GrossWeightUnit] [varchar](3) NULL,"
            sqlStr += "[Quantity] [decimal](14, 3) NULL,"
            sqlStr += "[QuantityUnit] [varchar](3) NULL,"
            sqlStr += "[PurchaseCountry] [varchar](2) NULL,"
            sqlStr += "[DestinationCountry] [varchar](2) NULL,"
            sqlStr += "[ShedNo] [varchar](4) NULL,"
            sqlStr += "[LastEntry] [varchar](1) NULL,"
            sqlStr += "CONSTRAINT [PK_tship_exp_edi] PRIMARY KEY CLUSTERED "
            sqlStr += "("
            sqlStr += "[ReferenceNo] ASC,"
            sqlStr += "[ItemNo] ASC,"
            sqlStr += "[bl_no] ASC"
            sqlStr += ")"
            sqlStr += ") ON [PRIMARY]"

            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try

        Try
            ' Import lines start with the same three-column key as the export table above and go
            ' through the same later changes: bl_no_ex is added and joined to the key, then the
            ' key is replaced by one on Seq. The Consinee columns are spelled as they stand, and
            ' code must use them that way.
            sqlStr = "CREATE TABLE [dbo].[tship_imp_edi]("
            sqlStr += "[ReferenceNo] [varchar](13) NOT NULL,"
            sqlStr += "[ItemNo] [varchar](4) NOT NULL,"
            sqlStr += "[bl_no] [varchar](35) NOT NULL,"
            sqlStr += "[mbl_no] [varchar](35) NULL,"
            sqlStr += "[ModeofTransport] [varchar](1) NULL,"
            sqlStr += "[VesselName] [varchar](35) NULL,"
            sqlStr += "[POD] [varchar](5) NULL,"
            sqlStr += "[ArrivalDate] [datetime] NULL,"
            sqlStr += "[ConsigneeCode] [varchar](10) NULL,"
            sqlStr += "[ConsineeName] [varchar](70) NULL,"
            sqlStr += "[ConsineeAddress] [varchar](70) NULL,"
            sqlStr += "[ConsineeDistrict] [varchar](35) NULL,"
            sqlStr += "[ConsineeSubprovince] [varchar](35) NULL,"
            sqlStr += "[ConsineeProvince] [varchar](35) NULL,"
            sqlStr += "[ConsineePostcode] [varchar](9) NULL,"
            sqlStr += "[ConsineeTel] [varchar](15) NULL,"
            sqlStr += "[ConsineeCountry] [varchar](2) NULL,"
            sqlStr += "[ShippingMarks] [varchar](512) NULL,"
            sqlStr += "[Package] [int] NULL,"
            sqlStr += "[PackageUnit] [varchar](2) NULL,"
            sqlStr += "[NetWeight] [decimal](11, 3) NULL,"
            sqlStr += "[NetWeightUnit] [varchar](3) NULL,"
            sqlStr += "[GrossWeight] [decimal](11, 3) NULL,"
            sqlStr += "[GrossWeightUnit] [varchar](3) NULL,"
            sqlStr += "[Quantity] [decimal](14, 3) NULL,"
            sqlStr += "[QuantityUnit] [varchar](3) NULL,"
            sqlStr += "[OriginCountry] [varchar](2) NULL,"
            sqlStr += "[ConsigmentCountry] [varchar](2) NULL,"
            sqlStr += "[POL] [varchar](5) NULL,"
            sqlStr += "[ShedNo] [varchar](4) NULL,"
            sqlStr += "[LastEntry] [varchar](1) NULL,"
            sqlStr += "CONSTRAINT [PK_tship_imp_edi] PRIMARY KEY CLUSTERED "
            sqlStr += "("
            sqlStr += "[ReferenceNo] ASC,"
            sqlStr += "[ItemNo] ASC,"
            sqlStr += "[bl_no] ASC"
            sqlStr += ")"
            sqlStr += ") ON [PRIMARY]"

            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            ' PermitNo is part of the key, so one item can list several permits, each once.
            ' PermitIssueAuthority is 17 characters, the width of AuthorityTaxNo in tblAuthority
            ' further down.
            sqlStr = "CREATE TABLE [dbo].[tship_permit_edi]("
            sqlStr += "[ReferenceNo] [varchar](13) NOT NULL,"
            sqlStr += "[ItemNo] [varchar](4) NOT NULL,"
            sqlStr += "[PermitNo] [varchar](35) NOT NULL,"
            sqlStr += "[IssueDate] [datetime] NULL,"
            sqlStr += "[PermitIssueAuthority] [varchar](17) NULL,"
            sqlStr += "[LastEntry] [varchar](1) NULL,"
            sqlStr += "[last_user] [varchar](30) NULL,"
            sqlStr += "[last_update] [datetime] NULL,"
            sqlStr += "[active_status] [varchar](1) NULL,"
            sqlStr += "CONSTRAINT [PK_tship_permit_edi] PRIMARY KEY CLUSTERED "
            sqlStr += "("
            sqlStr += "[ReferenceNo] ASC,"
            sqlStr += "[ItemNo] ASC,"
            sqlStr += "[PermitNo] ASC"
            sqlStr += ")"
            sqlStr += ") ON [PRIMARY]"

            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            ' CarType has a two-part key, MANCDE and SUBCDE, of two characters each. DTESTR and
            ' DTEFIN are eight-character text, so any comparison on them is a string comparison.
            sqlStr = "CREATE TABLE [dbo].[CarType]("
            sqlStr += "[MANCDE] [varchar](2) NOT NULL,"
            sqlStr += "[SUBCDE] [varchar](2) NOT NULL,"
            sqlStr += "[TYPDSC] [varchar](256) NULL,"
            sqlStr += "[DTESTR] [varchar](8) NULL,"
            sqlStr += "[DTEFIN] [varchar](8) NULL,"
            sqlStr += "[MNT] [varchar](1) NULL,"
            sqlStr += "CONSTRAINT [PK_CarType] PRIMARY KEY CLUSTERED "
            sqlStr += "("
            sqlStr += "[MANCDE] ASC,"
            sqlStr += "[SUBCDE] ASC"
            sqlStr += ")"
            sqlStr += ") ON [PRIMARY]"

            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            ' REFDRT uses nvarchar, so its text is stored as Unicode. AD_V and SPEC_DUTY are
            ' numeric(18, 3) and hold up to 999999999999999.999. DESCR allows up to 3000
            ' characters.
            sqlStr = "CREATE TABLE [dbo].[REFDRT]("
            sqlStr += "[TAR_CL] [nvarchar](12) NOT NULL,"
            sqlStr += "[TAR_SE] [nvarchar](5) NOT NULL,"
            sqlStr += "[PRIVILEGE] [nvarchar](3) NULL,"
            sqlStr += "[DUTY_CODE] [nvarchar](1) NULL,"
            sqlStr += "[AD_V] [numeric](18, 3) NULL,"
            sqlStr += "[SPEC_DUTY] [numeric](18, 3) NULL,"
            sqlStr += "[SPEC_CODE] [nvarchar](3) NULL,"
            sqlStr += "[ANN_NO] [nvarchar](10) NULL,"
            sqlStr += "[ANN_DATE] [datetime] NULL,"
            sqlStr += "[ANN_REMARK] [nvarchar](256) NULL,"
            sqlStr += "[STR_DATE] [datetime] NULL,"
            sqlStr += "[FIN_DATE] [datetime] NULL,"
            sqlStr += "[CRE_AME] [nvarchar](8) NULL,"
            sqlStr += "[DESCR] [nvarchar](3000) NULL,"
            sqlStr += "[ANN_REMARK2] [nvarchar](512) NULL,"
            ' This primary key is NONCLUSTERED, so the statement gives the table no clustered
            ' index.
            sqlStr += "CONSTRAINT [PK_REFDRT] PRIMARY KEY NONCLUSTERED "
            sqlStr += "("
            sqlStr += "[TAR_CL] ASC,"
            sqlStr += "[TAR_SE] ASC"
            sqlStr += ")"
            sqlStr += ") ON [PRIMARY]"

            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            ' REFTRC is created with a key on TAR_CL alone and a nullable STR_DATE. On every
            ' start, the drop, NOT NULL and re-add steps further down change both.
            sqlStr = "CREATE TABLE [dbo].[REFTRC]("
            sqlStr += "[TAR_CL] [nvarchar](12) NOT NULL,"
            sqlStr += "[THAIDESCR] [ntext] NULL,"
            sqlStr += "[ENGDESCR] [ntext] NULL,"
            sqlStr += "[STR_DATE] [datetime] NULL,"
            sqlStr += "[FIN_DATE] [datetime] NULL,"
            sqlStr += "[CRE_AME] [nvarchar](8) NULL,"
            sqlStr += "CONSTRAINT [PK_REFTRC] PRIMARY KEY NONCLUSTERED "
            sqlStr += "("
            sqlStr += "[TAR_CL] ASC"
            sqlStr += ")) ON [PRIMARY] "

            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try

        Try
            ' REFTRS is created with a key on TAR_CL and TAR_ST, then rebuilt further down on
            ' TAR_CL, TAR_ST and STR_DATE.
            sqlStr = "CREATE TABLE [dbo].[REFTRS]("
            sqlStr += "[TAR_CL] [nvarchar](12) NOT NULL,"
            sqlStr += "[TAR_ST] [nvarchar](3) NOT NULL,"
            sqlStr += "[THAIDESCR] [nvarchar](256) NULL,"
            sqlStr += "[ENGDESCR] [nvarchar](256) NULL,"
            sqlStr += "[G_UNIT] [nvarchar](3) NULL,"
            sqlStr += "[ANN_NO] [nvarchar](10) NULL,"
            sqlStr += "[ANN_DATE] [datetime] NULL,"
            sqlStr += "[STR_DATE] [datetime] NULL,"
            sqlStr += "[FIN_DATE] [datetime] NULL,"
            sqlStr += "[CRE_AME] [nvarchar](8) NULL,"
            sqlStr += "CONSTRAINT [PK_REFTRS] PRIMARY KEY NONCLUSTERED "
            sqlStr += "("
            sqlStr += "[TAR_CL] ASC,"
            sqlStr += "[TAR_ST] ASC"
            sqlStr += ")"
            sqlStr += ") ON [PRIMARY]"

            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try

        Try
            ' The key is BankCode with BankAccountNumber, so the same account number can exist
            ' once under each bank code. BankBranchCode is outside the key and nullable.
            sqlStr = "CREATE TABLE [dbo].[tblBank]("
            sqlStr += "[BankCode] [varchar](3) NOT NULL,"
            sqlStr += "[BankBranchCode] [varchar](6) NULL,"
            sqlStr += "[BankAccountNumber] [varchar](20) NOT NULL,"
            sqlStr += "[BankName] [varchar](512) NULL,"
            sqlStr += "[Owner_Tax] [varchar](17) NULL,"
            sqlStr += "CONSTRAINT [PK_tblBank] PRIMARY KEY CLUSTERED "
            sqlStr += "("
            sqlStr += "[BankCode] ASC,"
            sqlStr += "[BankAccountNumber] ASC"
            sqlStr += ")"
            sqlStr += ") ON [PRIMARY]"

            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try

        Try
            ' BaseCurrency has two decimal places and BathCurrency six. EndDate is nullable, so a
            ' rate row with no end date is allowed.
            sqlStr = "CREATE TABLE [dbo].[tblExchangeRateIM]("
            sqlStr += "[CurrencyCountryCode] [varchar](3) NOT NULL,"
            sqlStr += "[BaseCurrency] [numeric](16, 2) NULL,"
            sqlStr += "[BathCurrency] [numeric](10, 6) NULL,"
            sqlStr += "[StartDate] [datetime] NOT NULL,"
            sqlStr += "[EndDate] [datetime] NULL,"
            sqlStr += "CONSTRAINT [PK_tblExchangeRateIM] PRIMARY KEY CLUSTERED "
            sqlStr += "("
            sqlStr += "[CurrencyCountryCode] ASC,"
            sqlStr += "[StartDate] ASC"
            sqlStr += ")"

            ' StartDate is in the key, so a currency has one row per start date. BathCurrency as
            ' numeric(10,6) holds at most 9999.999999.
            sqlStr += ") ON [PRIMARY]"

            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try

        Try
            ' xml_user_id_appli is 35 characters on profile, backup_gateway, profile_applicant and
            ' backup_gateway_app alike.
            sqlStr = "Alter Table profile Add xml_user_id_appli varchar(35)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table backup_gateway Add xml_user_id_appli varchar(35)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            ' Runs on every start. It touches only indicator '28' and changes nothing if that row
            ' is absent.
            sqlStr = "Update processing_indicator Set processing_desc = 'Transshipment' Where processing_indicator = '28'"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            ' profile_applicant is keyed on ApplicantTaxno alone, so two branches of one tax
            ' number cannot both be stored. The brokerFlag backfill further down updates by
            ' ApplicantTaxno only and, because of this key, changes one row per update.
            sqlStr = "CREATE TABLE [dbo].[profile_applicant]("
            sqlStr += "[ApplicantTaxno] [varchar](17) NOT NULL,"
            sqlStr += "[ApplicantBranch] [varchar](6) NULL,"
            sqlStr += "[ApplicantNameEN] [varchar](70) NULL,"

            sqlStr += "[ApplicantNameTH] [varchar](120) NULL,"
            sqlStr += "[ApplicantAddress] [varchar](70) NULL,"
            sqlStr += "[ApplicantDistrict] [varchar](35) NULL,"
            sqlStr += "[ApplicantSubprovince] [varchar](35) NULL,"
            sqlStr += "[ApplicantProvince] [varchar](35) NULL,"
            sqlStr += "[ApplicantPostcode] [varchar](9) NULL,"
            sqlStr += "[ApplicantCountry] [varchar](2) NULL,"
            sqlStr += "[BrokerTaxno] [varchar](17) NULL,"
            sqlStr += "[BrokerBranch] [varchar](6) NULL,"
            sqlStr += "[BrokerName] [varchar](70) NULL,"
            sqlStr += "CONSTRAINT [PK_profile_applicant] PRIMARY KEY CLUSTERED "
            sqlStr += "("
            sqlStr += "[ApplicantTaxno] ASC"
            sqlStr += ")"
            sqlStr += ") ON [PRIMARY]"

            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            ' tship_exp_edi as created above has no bl_no_im. This Add supplies the column, and
            ' the backfill and key rebuild further down read it.
            sqlStr = "Alter Table tship_exp_edi Add bl_no_im varchar(35)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        ' tship_imp_edi as created above has no Shipper columns. These Adds supply them on both
        ' new and older databases.
        Try
            sqlStr = "Alter Table tship_imp_edi Add ShipperCode varchar(10)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table tship_imp_edi Add ShipperName varchar(70)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table tship_imp_edi Add ShipperAddress varchar(70)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table tship_imp_edi Add ShipperDistrict varchar(35)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table tship_imp_edi Add ShipperSubprovince varchar(35)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table tship_imp_edi Add ShipperProvince varchar(35)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table tship_imp_edi Add ShipperPostcode varchar(9)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table tship_imp_edi Add ShipperTel varchar(15)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table tship_imp_edi Add ShipperCountry varchar(2)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table profile_applicant Add xml_user_id_appli varchar(35)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try

        ' The Updates below have no Where clause. Every profile_applicant row gets the path, and
        ' only on the start that adds the column, because later the Alter throws first.
        Try
            sqlStr = "Alter Table profile_applicant Add tship_xml_file varchar(255)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            sqlStr = "Update profile_applicant Set tship_xml_file = 'C:\Program Files\TIFFAEDI\ZenneLin\Txt\XML\TSHIP95.TXT'"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table profile_applicant Add tgds_xml_file varchar(255)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            sqlStr = "Update profile_applicant Set tgds_xml_file = 'C:\Program Files\TIFFAEDI\ZenneLin\Txt\XML\TGDS95.TXT'"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try


        Try
            ' reference_no_app is keyed on seq_no, doc_code and mailbox. The seed rows below leave
            ' gateway out, so it is NULL in them. The CANCEL block further down reads that gateway
            ' back from the active TSHIP row.
            sqlStr = "CREATE TABLE [dbo].[reference_no_app]("
            sqlStr += "[seq_no] [int] NOT NULL,"
            sqlStr += "[doc_code] [varchar](10) NOT NULL,"
            ' mailbox is five characters wide here but four in the running_*_app tables below. A
            ' five-character mailbox therefore fits only this table.
            sqlStr += "[mailbox] [varchar](5) NOT NULL,"
            ' float holds whole numbers exactly only up to 2^53, which is 9007199254740992.
            sqlStr += "[running] [float] NULL,"
            sqlStr += "[active_status] [varchar](1) NULL,"
            sqlStr += "[doc_name] [varchar](255) NULL,"
            sqlStr += "[doc_type] [varchar](3) NULL,"
            sqlStr += "[gateway] [varchar](10) NULL,"

            sqlStr += "PRIMARY KEY CLUSTERED "
            sqlStr += "("
            sqlStr += "[seq_no] ASC,"
            sqlStr += "[doc_code] ASC,"
            sqlStr += "[mailbox] ASC"
            sqlStr += ")"
            sqlStr += ") ON [PRIMARY]"

            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            ' The seed inserts sit inside the Try of the CREATE, so they run only when the CREATE
            ' did not throw, in practice on the start that creates the table. Each insert has its
            ' own Try, so a failing TSHIP insert does not stop the TGDS one.
            Try
                sqlStr = "Insert Into reference_no_app (seq_no, doc_code, mailbox, running,"
                ' Both seed rows use seq_no 1 and running 0. Their different doc_code values keep
                ' them apart in the key.
                sqlStr += " active_status, doc_name, doc_type)values(1,'TSHIP','HHHH',0,'Y',"
                sqlStr += "'Transhipment/Transit Entry Message (TSHIP)','TSH')"
                res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            Catch ex As Exception

            End Try
            Try
                sqlStr = "Insert Into reference_no_app (seq_no, doc_code, mailbox, running,"
                sqlStr += " active_status, doc_name, doc_type)values(1,'TGDS','HHHH',0,'Y',"
                sqlStr += "'Transition Control Message (TGDS)','TGD')"
                res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            Catch ex As Exception

            End Try


        Catch ex As Exception

        End Try

        Try

            ' The running_*_app tables have no gateway column, unlike reference_no_app, so their
            ' seed and CANCEL inserts never list one. active_status is char(1) here and varchar(1)
            ' in reference_no_app; a one-character value is stored the same way in both.
            sqlStr = "CREATE TABLE [dbo].[running_cat_app]("
            sqlStr += "[seq_no] [int] NOT NULL,"
            sqlStr += "[doc_code] [varchar](10) NOT NULL,"
            sqlStr += "[mailbox] [varchar](4) NOT NULL,"
            sqlStr += "[running] [float] NULL,"
            sqlStr += "[active_status] [char](1) NULL,"
            sqlStr += "[doc_name] [varchar](255) NULL,"
            sqlStr += "[doc_type] [varchar](3) NULL,"

            sqlStr += "CONSTRAINT [pk_running_cat_app] PRIMARY KEY CLUSTERED "
            sqlStr += "("
            sqlStr += "[seq_no] ASC,"
            sqlStr += "[doc_code] ASC,"
            sqlStr += "[mailbox] ASC"
            sqlStr += ")"
            sqlStr += ") ON [PRIMARY]"

            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            ' Seeded only when the CREATE above did not throw. These are the same TSHIP and TGDS
            ' rows as in reference_no_app, with mailbox 'HHHH'.
            Try
                sqlStr = "Insert Into running_cat_app (seq_no, doc_code, mailbox, running,"
                sqlStr += " active_status, doc_name, doc_type)values(1,'TSHIP','HHHH',0,'Y',"
                sqlStr += "'Transhipment/Transit Entry Message (TSHIP)','TSH')"
                res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            Catch ex As Exception

            End Try
            Try
                sqlStr = "Insert Into running_cat_app (seq_no, doc_code, mailbox, running,"
                sqlStr += " active_status, doc_name, doc_type)values(1,'TGDS','HHHH',0,'Y',"
                sqlStr += "'Transition Control Message (TGDS)','TGD')"
                res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            Catch ex As Exception

            End Try
        Catch ex As Exception

        End Try

        Try

            sqlStr = "CREATE TABLE [dbo].[running_nb_app]("
            sqlStr += "[seq_no] [int] NOT NULL,"
            sqlStr += "[doc_code] [varchar](10) NOT NULL,"
            sqlStr += "[mailbox] [varchar](4) NOT NULL,"
            sqlStr += "[running] [float] NULL,"
            sqlStr += "[active_status] [char](1) NULL,"
            sqlStr += "[doc_name] [varchar](255) NULL,"
            sqlStr += "[doc_type] [varchar](3) NULL,"

            sqlStr += "CONSTRAINT [pk_running_nb_app] PRIMARY KEY CLUSTERED"
            sqlStr += "("
            sqlStr += "[seq_no] ASC,"
            sqlStr += "[doc_code] ASC,"
            sqlStr += "[mailbox] ASC"

            sqlStr += ")"
            sqlStr += ") ON [PRIMARY]"

            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            ' Seeded only when the CREATE above did not throw, with the same rows as
            ' running_cat_app.
            Try
                sqlStr = "Insert Into running_nb_app (seq_no, doc_code, mailbox, running,"
                sqlStr += " active_status, doc_name, doc_type)values(1,'TSHIP','HHHH',0,'Y',"
                sqlStr += "'Transhipment/Transit Entry Message (TSHIP)','TSH')"
                res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            Catch ex As Exception

            End Try
            Try
                sqlStr = "Insert Into running_nb_app (seq_no, doc_code, mailbox, running,"
                sqlStr += " active_status, doc_name, doc_type)values(1,'TGDS','HHHH',0,'Y',"
                sqlStr += "'Transition Control Message (TGDS)','TGD')"
                res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            Catch ex As Exception

            End Try
        Catch ex As Exception

        End Try

        Try

            sqlStr = "CREATE TABLE [dbo].[running_ts_app]("
            sqlStr += "[seq_no] [int] NOT NULL,"
            sqlStr += "[doc_code] [varchar](10) NOT NULL,"
            sqlStr += "[mailbox] [varchar](4) NOT NULL,"
            sqlStr += "[running] [float] NULL,"
            sqlStr += "[active_status] [char](1) NULL,"
            sqlStr += "[doc_name] [varchar](255) NULL,"
            sqlStr += "[doc_type] [varchar](3) NULL,"

            sqlStr += "CONSTRAINT [pk_running_ts_app] PRIMARY KEY CLUSTERED "
            sqlStr += "("
            sqlStr += "[seq_no] ASC,"
            sqlStr += "[doc_code] ASC,"
            sqlStr += "[mailbox] ASC"
            sqlStr += ")"
            sqlStr += ") ON [PRIMARY]"

            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            ' Seeded only when the CREATE above did not throw, with the same rows as
            ' running_cat_app.
            Try
                sqlStr = "Insert Into running_ts_app (seq_no, doc_code, mailbox, running,"
                sqlStr += " active_status, doc_name, doc_type)values(1,'TSHIP','HHHH',0,'Y',"
                sqlStr += "'Transhipment/Transit Entry Message (TSHIP)','TSH')"
                res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            Catch ex As Exception

            End Try
            Try
                sqlStr = "Insert Into running_ts_app (seq_no, doc_code, mailbox, running,"
                sqlStr += " active_status, doc_name, doc_type)values(1,'TGDS','HHHH',0,'Y',"
                sqlStr += "'Transition Control Message (TGDS)','TGD')"
                res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            Catch ex As Exception

            End Try
        Catch ex As Exception

        End Try
        Try
            ' seq_no is not an identity column and is the whole key. The single seed row below
            ' uses seq_no 1, and any further row must supply a different number.
            sqlStr = "CREATE TABLE [dbo].[xml_doc_path_app]("
            sqlStr += "[seq_no] [int] NOT NULL,"
            sqlStr += "[sent_path] [varchar](255) NULL,"
            sqlStr += "[receive_path] [varchar](255) NULL,"
            sqlStr += "[backup_path] [varchar](255) NULL,"
            sqlStr += "[send_received_xml] [varchar](255) NULL,"
            sqlStr += "[backup_text_response] [varchar](255) NULL,"
            sqlStr += "[path_receive_text_file] [varchar](255) NULL,"
            sqlStr += "[auditlog_path] [varchar](255) NULL,"
            sqlStr += "[gateway] [varchar](10) NULL,"
            sqlStr += "PRIMARY KEY CLUSTERED "
            sqlStr += "("
            sqlStr += "[seq_no] ASC"
            sqlStr += ")"
            sqlStr += ") ON [PRIMARY]"

            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            ' One row with seq_no 1 and every path empty, inserted only when the CREATE did not
            ' throw.
            Try
                ' Every path is inserted as an empty literal rather than left out, so none of
                ' these columns is NULL in the seed row.
                sqlStr = "Insert Into xml_doc_path_app(seq_no ,sent_path ,receive_path ,backup_path ,send_received_xml ,backup_text_response ,path_receive_text_file ,auditlog_path ,gateway )"
                sqlStr += "values(1,'','','','','','','','')"

                res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            Catch ex As Exception

            End Try
        Catch ex As Exception

        End Try

        Try
            sqlStr = "CREATE TABLE [dbo].[backup_gateway_app]("
            ' Seq is not an identity column, so every insert must supply it, as the seed rows
            ' below do with 1, 2 and 3.
            sqlStr += "[Seq] [int] NOT NULL,"
            ' gateway, mailbox and Company_tax_id are char columns and are read back padded. 'CAT'
            ' comes back as 'CAT' followed by seven spaces, and a mailbox shorter than four
            ' characters is padded the same way.
            sqlStr += "[gateway] [char](10) NULL,"
            sqlStr += "[mailbox] [char](4) NULL,"
            sqlStr += "[Company_tax_id] [char](17) NULL,"
            sqlStr += "[xml_user_id_appli] [varchar](35) NULL,"
            sqlStr += "[sent_path] [varchar](255) NULL,"
            sqlStr += "[receive_path] [varchar](255) NULL,"
            sqlStr += "[backup_path] [varchar](255) NULL,"
            sqlStr += "[send_receive_xml] [varchar](255) NULL,"
            sqlStr += "[backup_text_response] [varchar](255) NULL,"
            sqlStr += "[path_receive_text_file] [varchar](255) NULL,"
            sqlStr += "[flag_default] [char](1) NULL,"
            sqlStr += "[auditlog_path] [varchar](255) NULL,"

            sqlStr += "CONSTRAINT [PK_backup_gateway_app] PRIMARY KEY CLUSTERED "
            sqlStr += "("
            sqlStr += "[Seq] ASC"
            sqlStr += ")"
            sqlStr += ") ON [PRIMARY]"

            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            ' Three gateway rows with Seq 1 to 3, inserted only when the CREATE did not throw.
            ' Only CAT gets flag_default '1'. backup_path and backup_text_response are not listed,
            ' so they stay NULL.
            Try
                sqlStr = "Insert Into backup_gateway_app(Seq ,gateway ,mailbox ,Company_tax_id ,xml_user_id_appli ,sent_path ,receive_path"
                sqlStr += ",send_receive_xml ,path_receive_text_file ,flag_default ,auditlog_path)"
                ' Backslashes need no escaping in a VB or a T-SQL string literal; only single
                ' quotes would. Patterns such as *.xml are stored as plain text, and the database
                ' does nothing with the wildcard.
                sqlStr += "values(1,'CAT','HHHH','','','C:\NetAgent\FleFlt\Send\ebxml_Send_CAT_TR\*.xml','C:\NetAgent\FleFlt\Recv\*.xml'"
                sqlStr += ",'C:\NetAgent\Netagent.exe','C:\NetAgent\FleFlt\Recv\ebxml_Recv\*.txt','1','C:\NetAgent\Auditlog\')"

                res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            Catch ex As Exception

            End Try
            Try
                sqlStr = "Insert Into backup_gateway_app(Seq ,gateway ,mailbox ,Company_tax_id ,xml_user_id_appli ,sent_path ,receive_path"
                sqlStr += ",send_receive_xml ,path_receive_text_file ,flag_default ,auditlog_path)"
                ' 'NETBAY ' carries a trailing space. gateway is char(10), which pads with spaces
                ' anyway, so code reading it has to compare trimmed values.
                sqlStr += "values(2,'NETBAY ','HHHH','','','C:\NetAgent\FleFlt\Send\ebxml_Send_NB\*.xml','C:\NetAgent\FleFlt\Recv\*.xml'"
                sqlStr += ",'C:\NetAgent\Netagent.exe','C:\NetAgent\FleFlt\Recv\*.txt','0','C:\NetAgent\Auditlog\')"

                res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)

            Catch ex As Exception

            End Try
            Try
                sqlStr = "Insert Into backup_gateway_app(Seq ,gateway ,mailbox ,Company_tax_id ,xml_user_id_appli ,sent_path ,receive_path"
                sqlStr += ",send_receive_xml ,path_receive_text_file ,flag_default ,auditlog_path)"
                sqlStr += "values(3,'TRADESIAM','HHHH','','','C:\NetAgent\FleFlt\Send\ebxml_Send_TS\*.xml','C:\NetAgent\FleFlt\Recv\*.xml'"
                sqlStr += ",'C:\NetAgent\Netagent.exe','C:\NetAgent\FleFlt\Recv\*.txt','0','C:\NetAgent\Auditlog\')"

                res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)

            Catch ex As Exception

            End Try

        Catch ex As Exception

        End Try
        Try
            ' tgds_edi is the TGDS header, with one row per ReferenceNo. ShedNoImp, ShedNoExp and
            ' the two port columns are four characters, matching ShedNo and the port columns in
            ' the tgds import and export tables.
            sqlStr = "CREATE TABLE [dbo].[tgds_edi]("
            sqlStr += "[ReferenceNo] [varchar](13) NOT NULL,"
            sqlStr += "[ProcessingIndicator] [varchar](2) NULL,"
            sqlStr += "[TranshipmentType] [nchar](10) NULL,"
            sqlStr += "[ApplicantTaxno] [varchar](17) NULL,"
            sqlStr += "[ApplicantBranch] [varchar](6) NULL,"
            sqlStr += "[ApplicantNameEN] [varchar](70) NULL,"
            sqlStr += "[ApplicantNameTH] [varchar](120) NULL,"
            sqlStr += "[BrokerTaxno] [varchar](17) NULL,"
            sqlStr += "[BrokerBranch] [varchar](6) NULL,"
            sqlStr += "[TaxIncentivesID] [varchar](17) NULL,"
            sqlStr += "[ModeofMovement] [varchar](1) NULL,"
            sqlStr += "[CarLicense] [varchar](10) NULL,"
            sqlStr += "[GPSID] [varchar](35) NULL,"
            sqlStr += "[CarType] [varchar](4) NULL,"
            sqlStr += "[CarProvince] [varchar](2) NULL,"
            sqlStr += "[CarCountry] [varchar](2) NULL,"
            sqlStr += "[TrailerLicense] [varchar](10) NULL,"
            sqlStr += "[TrailerProvince] [varchar](2) NULL,"
            sqlStr += "[TrailerCountry] [varchar](2) NULL,"
            sqlStr += "[VesselName] [varchar](35) NULL,"
            sqlStr += "[Voyage] [varchar](17) NULL,"
            sqlStr += "[ShedNoImp] [varchar](4) NULL,"
            sqlStr += "[DichargePort] [varchar](4) NULL,"
            sqlStr += "[ShedNoExp] [varchar](4) NULL,"
            sqlStr += "[LoadPort] [varchar](4) NULL,"
            sqlStr += "[ContNo] [varchar](35) NULL,"
            sqlStr += "[ContSizeType] [varchar](4) NULL,"
            sqlStr += "[ContStatusCode] [varchar](3) NULL,"
            sqlStr += "[SealNo] [varchar](35) NULL,"
            sqlStr += "[SenderRegistrationID] [varchar](35) NULL,"
            sqlStr += "[active_status] [varchar](1) NULL,"
            sqlStr += "[last_user] [varchar](30) NULL,"
            sqlStr += "[last_update] [datetime] NULL,"
            sqlStr += "[TGDS_NO] [varchar](17) NULL,"
            sqlStr += "[BondedPort] [varchar](4) NULL,"
            sqlStr += "CONSTRAINT [PK_tgds_edi] PRIMARY KEY CLUSTERED "
            sqlStr += "("
            sqlStr += "[ReferenceNo] ASC"
            sqlStr += ")"
            sqlStr += ") ON [PRIMARY]"

            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try

        Try
            sqlStr = "CREATE TABLE [dbo].[tgds_bl_edi]("
            sqlStr += "[ReferenceNo] [varchar](13) NOT NULL,"
            ' tgds_bl_edi is keyed on ReferenceNo and tship_dec_no, so one declaration number
            ' appears once per reference.
            sqlStr += "[tship_dec_no] [varchar](14) NOT NULL,"
            sqlStr += "[noBL] [int] NULL,"
            sqlStr += "[LastEntry] [varchar](1) NULL,"
            sqlStr += "[label_status] [varchar](1) NULL,"
            sqlStr += "[label_status_bkk] [varchar](1) NULL,"
            sqlStr += "[label_status_lcb] [varchar](1) NULL,"
            sqlStr += "[label_status_md] [varchar](1) NULL,"
            sqlStr += "[label_status_ops] [varchar](1) NULL,"
            sqlStr += "[label_status_b2b] [varchar](1) NULL,"
            sqlStr += "[active_status] [varchar](1) NULL,"
            sqlStr += "[last_user] [varchar](30) NULL,"
            sqlStr += "[last_update] [datetime] NULL,"
            sqlStr += "CONSTRAINT [PK_tgds_bl_edi] PRIMARY KEY CLUSTERED "
            sqlStr += "("
            sqlStr += "[ReferenceNo] ASC,"
            sqlStr += "[tship_dec_no] ASC"
            sqlStr += ")"
            sqlStr += ") ON [PRIMARY]"

            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            ' ExchangeRate is decimal(12, 5), up to 9999999.99999. CIFValueForeign and
            ' CIFValueBaht both have two decimal places, and nothing in this method relates them
            ' to ExchangeRate.
            sqlStr = "CREATE TABLE [dbo].[tgds_imp_edi]("
            sqlStr += "[ReferenceNo] [varchar](13) NOT NULL,"
            sqlStr += "[tship_dec_no] [varchar](14) NOT NULL,"
            sqlStr += "[bl_no] [varchar](35) NOT NULL,"
            sqlStr += "[mbl_no] [varchar](35) NULL,"
            sqlStr += "[ModeofTransport] [varchar](1) NULL,"
            sqlStr += "[VesselName] [varchar](35) NULL,"
            sqlStr += "[DischargePort] [varchar](4) NULL,"
            sqlStr += "[ArrivalDate] [datetime] NULL,"
            sqlStr += "[ConsineeName] [varchar](70) NULL,"
            sqlStr += "[ConsineeCountry] [varchar](2) NULL,"
            sqlStr += "[GoodsDesc] [varchar](512) NULL,"
            sqlStr += "[Package] [int] NULL,"
            sqlStr += "[PackageUnit] [varchar](2) NULL,"
            sqlStr += "[NetWeight] [decimal](11, 3) NULL,"
            sqlStr += "[NetWeightUnit] [varchar](3) NULL,"
            sqlStr += "[GrossWeight] [decimal](11, 3) NULL,"
            sqlStr += "[GrossWeightUnit] [varchar](3) NULL,"
            sqlStr += "[Quantity] [decimal](14, 3) NULL,"
            sqlStr += "[QuantityUnit] [varchar](3) NULL,"
            sqlStr += "[CIFValueForeign] [decimal](16, 2) NULL,"
            sqlStr += "[CIFValueBaht] [decimal](16, 2) NULL,"
            sqlStr += "[CurrencyCode] [varchar](3) NULL,"
            sqlStr += "[ExchangeRate] [decimal](12, 5) NULL,"
            sqlStr += "[OriginCountry] [varchar](2) NULL,"
            sqlStr += "[ConsigmentCountry] [varchar](2) NULL,"
            sqlStr += "[POL] [varchar](5) NULL,"
            sqlStr += "[ShedNo] [varchar](4) NULL,"
            sqlStr += "[LastEntry] [varchar](1) NULL,"
            sqlStr += "[FlagImp] [varchar](1) NULL,"
            sqlStr += "CONSTRAINT [PK_tgds_imp_edi] PRIMARY KEY CLUSTERED "
            sqlStr += "("
            sqlStr += "[ReferenceNo] ASC,"
            sqlStr += "[tship_dec_no] ASC,"
            sqlStr += "[bl_no] ASC"
            sqlStr += ")"
            sqlStr += ") ON [PRIMARY]"

            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "CREATE TABLE [dbo].[tgds_exp_edi]("
            sqlStr += "[ReferenceNo] [varchar](13) NOT NULL,"
            sqlStr += "[tship_dec_no] [varchar](14) NOT NULL,"
            sqlStr += "[bl_no] [varchar](35) NOT NULL,"
            sqlStr += "[mbl_no] [varchar](35) NULL,"
            sqlStr += "[ModeofTransport] [varchar](1) NULL,"
            sqlStr += "[VesselName] [varchar](35) NULL,"
            sqlStr += "[Voyage] [varchar](17) NULL,"
            sqlStr += "[DepartureDate] [datetime] NULL,"
            sqlStr += "[LoadPort] [varchar](4) NULL,"
            sqlStr += "[ShipperName] [varchar](70) NULL,"
            sqlStr += "[ShipperCountry] [varchar](2) NULL,"
            sqlStr += "[GoodsDesc] [varchar](512) NULL,"
            sqlStr += "[Package] [int] NULL,"
            sqlStr += "[PackageUnit] [varchar](2) NULL,"
            sqlStr += "[NetWeight] [decimal](11, 3) NULL,"
            sqlStr += "[NetWeightUnit] [varchar](3) NULL,"
            sqlStr += "[GrossWeight] [decimal](11, 3) NULL,"
            sqlStr += "[GrossWeightUnit] [varchar](3) NULL,"
            sqlStr += "[Quantity] [decimal](14, 3) NULL,"
            sqlStr += "[QuantityUnit] [varchar](3) NULL,"
            sqlStr += "[PurchaseCountry] [varchar](2) NULL,"
            sqlStr += "[DestinationCountry] [varchar](2) NULL,"
            sqlStr += "[ShedNo] [varchar](4) NULL,"
            sqlStr += "[LastEntry] [varchar](1) NULL,"
            ' bl_no_im is already NOT NULL here. The later Alter to NOT NULL matters only for
            ' tables whose column was added as nullable.
            sqlStr += "[bl_no_im] [varchar](35) NOT NULL,"
            sqlStr += "CONSTRAINT [PK_tgds_exp_edi] PRIMARY KEY CLUSTERED "
            sqlStr += "("
            sqlStr += "[ReferenceNo] ASC,"
            sqlStr += "[tship_dec_no] ASC,"
            sqlStr += "[bl_no] ASC"
            sqlStr += ")"
            sqlStr += ") ON [PRIMARY]"

            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try

        ' The key is CARLICENSENO plus PROVINCECODE, so the same plate number can appear once per
        ' province.
        Try
            sqlStr = "CREATE TABLE [dbo].[CARLICENSE]("
            sqlStr += "[CARLICENSENO] [nvarchar](10) NOT NULL,"
            sqlStr += "[PROVINCECODE] [nvarchar](2) NOT NULL,"
            sqlStr += "[PROVINCEDESC] [nvarchar](100) NULL,"
            sqlStr += "[COUNTRYCODE] [nvarchar](2) NULL,"
            sqlStr += "[COUNTRYDESC] [nvarchar](100) NULL,"
            sqlStr += "PRIMARY KEY CLUSTERED "
            sqlStr += "("
            sqlStr += "[CARLICENSENO] ASC,"
            sqlStr += "[PROVINCECODE] ASC"
            sqlStr += ")"
            sqlStr += ") ON [PRIMARY]"

            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try

        Try
            ' RFPKG is keyed on G_UNITC alone, so each code has one pair of names. STR_DATE and
            ' FIN_DATE are datetime columns here, unlike the eight-character text dates in CarType
            ' and REFCTC.
            sqlStr = "CREATE TABLE [dbo].[RFPKG]("
            sqlStr += "[G_UNITC] [nvarchar](2) NOT NULL,"
            sqlStr += "[G_UNITN] [nvarchar](130) NULL,"
            sqlStr += "[G_UNITN_S] [nvarchar](130) NULL,"
            sqlStr += "[STR_DATE] [datetime] NULL,"
            sqlStr += "[FIN_DATE] [datetime] NULL,"
            sqlStr += "[CRE_AME] [nvarchar](8) NULL,"
            sqlStr += "CONSTRAINT [PK_RFPKG] PRIMARY KEY CLUSTERED "
            sqlStr += "("
            sqlStr += "[G_UNITC] ASC"
            sqlStr += ")"
            sqlStr += ") ON [PRIMARY]"

            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            ' Both columns are NOT NULL, so every row must carry a description. PROVINCE is two
            ' characters, as are CarProvince and TrailerProvince in tgds_edi and PROVINCECODE in
            ' CARLICENSE.
            sqlStr = "CREATE TABLE [dbo].[RFPROVINCE]("
            sqlStr += "[PROVINCE] [nvarchar](2) NOT NULL,"
            sqlStr += "[DESCR] [nvarchar](70) NOT NULL,"
            sqlStr += "CONSTRAINT [PK_RFPROVINCE] PRIMARY KEY CLUSTERED "
            sqlStr += "("
            sqlStr += "[PROVINCE] ASC"
            sqlStr += ")"
            sqlStr += ") ON [PRIMARY]"

            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            ' CTRCDE is four characters, and DTESTR and DTEFIN are eight-character text, the same
            ' shape as the date columns in CarType above.
            sqlStr = "CREATE TABLE [dbo].[REFCTC]("
            sqlStr += "[CTRCDE] [varchar](4) NOT NULL,"
            sqlStr += "[CTRDSC] [varchar](200) NULL,"
            sqlStr += "[CTRSIZ] [varchar](25) NULL,"
            sqlStr += "[DTESTR] [varchar](8) NULL,"
            sqlStr += "[DTEFIN] [varchar](8) NULL,"
            sqlStr += "CONSTRAINT [PK_REFCTC] PRIMARY KEY CLUSTERED "
            sqlStr += "("
            sqlStr += "[CTRCDE] ASC"
            sqlStr += ")"
            sqlStr += ") ON [PRIMARY]"

            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        ' Each of these three steps has its own Try, so they run on every start: the key is
        ' dropped and put back each time. On a new database they replace the key on TAR_CL alone
        ' that the CREATE above made.
        Try
            sqlStr = "ALTER TABLE [dbo].[REFTRC] DROP CONSTRAINT [PK_REFTRC]"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            ' This must come before the new key, because key columns cannot be nullable. If any
            ' STR_DATE is NULL this Alter fails and the Add below fails too, leaving REFTRC with
            ' no primary key after the drop.
            sqlStr = "Alter table [dbo].[REFTRC] Alter Column [STR_DATE] datetime NOT NULL"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            ' With STR_DATE in the key, one TAR_CL can hold one row per start date.
            sqlStr = "ALTER TABLE [dbo].[REFTRC] ADD  CONSTRAINT [PK_REFTRC] PRIMARY KEY NONCLUSTERED "
            sqlStr += "("
            sqlStr += "[TAR_CL] ASC,"
            sqlStr += "[STR_DATE] ASC"
            sqlStr += ") ON [PRIMARY]"

            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        ' Same drop, NOT NULL change and re-add as for REFTRC, with TAR_ST kept in the key.
        Try
            sqlStr = "ALTER TABLE [dbo].[REFTRS] DROP CONSTRAINT [PK_REFTRS]"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter table [dbo].[REFTRS] Alter Column [STR_DATE] datetime NOT NULL"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "ALTER TABLE [dbo].[REFTRS] ADD  CONSTRAINT [PK_REFTRS] PRIMARY KEY NONCLUSTERED "
            sqlStr += "("
            sqlStr += "[TAR_CL] ASC,"
            sqlStr += "[TAR_ST] ASC,"
            sqlStr += "[STR_DATE] ASC"
            sqlStr += ") ON [PRIMARY]"

            ' With STR_DATE in the key, one TAR_CL and TAR_ST pair can hold one row per start
            ' date. The drop above runs on every start, so REFTRS has no key between that drop and
            ' this Add each time.
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        ' This block runs in full only on the start that adds bl_no_ex. On later starts the Add
        ' throws, so the backfill and key change below are skipped.
        Try
            sqlStr = "Alter Table tship_imp_edi Add bl_no_ex varchar(35)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            ' Every row is first set to 'dummy' so the column can be made NOT NULL further down.
            ' Rows that no export row points to keep 'dummy'.
            sqlStr = "Update tship_imp_edi Set bl_no_ex = 'dummy'"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)

            ' Reading dr("bl_no_im") below needs the column added to tship_exp_edi earlier in this
            ' method, so on a new database it exists by the time this select runs. If it were
            ' missing, reading it would throw and the NOT NULL and key steps after the loop would
            ' be skipped.
            sqlsel = "Select * from tship_exp_edi"

            ds = Conn.SelectDataset(sqlsel, "ex_sel", SqlConn)
            dt = ds.Tables("ex_sel")
            ' An import row is matched when an export row has the same ReferenceNo and ItemNo and
            ' its bl_no_im equals the import bl_no. The export's bl_no is then copied into
            ' bl_no_ex. If several export rows match one import row, the last one read wins.
            ' Quotes are doubled for the SQL literal, so O'NEIL is sent as O''NEIL.
            For Each dr In dt.Rows
                sqlStr = "Update tship_imp_edi Set bl_no_ex = '" & dr("bl_no").ToString.Replace("'", "''") & "' where ReferenceNo = '" & dr("ReferenceNo").ToString.Replace("'", "''") & "' and ItemNo = '" & dr.Item("ItemNo").ToString.Replace("'", "''") & "' and bl_no = '" & dr("bl_no_im").ToString.Replace("'", "''") & "'"
                ' One Update is sent per export row. An export table of 500 rows means 500
                ' separate statements on the start that adds bl_no_ex.
                res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            Next
            ' SQL Server allows only NOT NULL columns in a primary key, so this change must come
            ' before the key is rebuilt with bl_no_ex.
            sqlStr = "Alter Table tship_imp_edi Alter Column bl_no_ex varchar(35) NOT NULL"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            ' After the rebuild, two import rows can share ReferenceNo, ItemNo and bl_no as long
            ' as bl_no_ex differs. For example, one row can keep 'dummy' while another holds an
            ' export bill number.
            sqlStr = "ALTER TABLE [dbo].[tship_imp_edi] DROP CONSTRAINT [PK_tship_imp_edi]"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            sqlStr = "ALTER TABLE [dbo].[tship_imp_edi] ADD  CONSTRAINT [PK_tship_imp_edi] PRIMARY KEY CLUSTERED "
            sqlStr += "([ReferenceNo] ASC,[ItemNo] ASC,[bl_no] ASC,[bl_no_ex] ASC) ON [PRIMARY]"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        ' No Add guards this block, so it runs on every start. On a database already at the
        ' current layout the key is rebuilt on bl_no_im here and then replaced by the Seq key
        ' further down. If any bl_no_im is NULL, the first Alter fails and the existing key is
        ' left as it was.
        Try
            sqlStr = "Alter Table tship_exp_edi Alter Column bl_no_im varchar(35) NOT NULL"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            sqlStr = "ALTER TABLE [dbo].[tship_exp_edi] DROP CONSTRAINT [PK_tship_exp_edi]"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            sqlStr = "ALTER TABLE [dbo].[tship_exp_edi] ADD  CONSTRAINT [PK_tship_exp_edi] PRIMARY KEY CLUSTERED "
            sqlStr += "([ReferenceNo] ASC,[ItemNo] ASC,[bl_no] ASC,[bl_no_im] ASC) ON [PRIMARY]"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        ' Same backfill as for tship_imp_edi, matched on tship_dec_no instead of ItemNo. Likewise,
        ' it runs only on the start that adds bl_no_ex.
        Try
            sqlStr = "Alter Table tgds_imp_edi Add bl_no_ex varchar(35)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            sqlStr = "Update tgds_imp_edi Set bl_no_ex = 'dummy'"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)

            ' tgds_exp_edi has bl_no_im from its CREATE, so the read in the loop below finds that
            ' column.
            sqlsel = "Select * from tgds_exp_edi"

            ds = Conn.SelectDataset(sqlsel, "ex_sel", SqlConn)
            dt = ds.Tables("ex_sel")
            For Each dr In dt.Rows
                ' For example, an export row with ReferenceNo R1, tship_dec_no D1, bl_no E1 and
                ' bl_no_im I1 sets bl_no_ex to E1 on the import row R1, D1, I1. Import rows with
                ' no such export row keep 'dummy'.
                sqlStr = "Update tgds_imp_edi Set bl_no_ex = '" & dr("bl_no").ToString.Replace("'", "''") & "' where ReferenceNo = '" & dr("ReferenceNo").ToString.Replace("'", "''") & "' and tship_dec_no = '" & dr.Item("tship_dec_no").ToString.Replace("'", "''") & "' and bl_no = '" & dr("bl_no_im").ToString.Replace("'", "''") & "'"
                res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            Next
            sqlStr = "Alter Table tgds_imp_edi Alter Column bl_no_ex varchar(35) NOT NULL"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            sqlStr = "ALTER TABLE [dbo].[tgds_imp_edi] DROP CONSTRAINT [PK_tgds_imp_edi]"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            sqlStr = "ALTER TABLE [dbo].[tgds_imp_edi] ADD  CONSTRAINT [PK_tgds_imp_edi] PRIMARY KEY CLUSTERED "
            sqlStr += "([ReferenceNo] ASC,[tship_dec_no] ASC,[bl_no] ASC,[bl_no_ex] ASC) ON [PRIMARY]"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        ' Runs on every start, like the tship_exp_edi block above. The Seq blocks further down
        ' replace the key built here.
        Try
            sqlStr = "Alter Table tgds_exp_edi Alter Column bl_no_im varchar(35) NOT NULL"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            sqlStr = "ALTER TABLE [dbo].[tgds_exp_edi] DROP CONSTRAINT [PK_tgds_exp_edi]"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            sqlStr = "ALTER TABLE [dbo].[tgds_exp_edi] ADD  CONSTRAINT [PK_tgds_exp_edi] PRIMARY KEY CLUSTERED "
            sqlStr += "([ReferenceNo] ASC,[tship_dec_no] ASC,[bl_no] ASC,[bl_no_im] ASC) ON [PRIMARY]"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try

        Try
            ' The four-column key lets one applicant tax number and branch appear under several
            ' brokers, and lets one broker hold several branches of the same applicant.
            ' profile_applicant, keyed on ApplicantTaxno alone, allows neither.
            sqlStr = "CREATE TABLE [dbo].[tblBroker_Applicant]("
            sqlStr += "[BrokerTaxno] [varchar](17) NOT NULL,"
            sqlStr += "[BrokerBranch] [varchar](6) NOT NULL,"
            sqlStr += "[ApplicantTaxno] [varchar](17) NOT NULL,"
            sqlStr += " [ApplicantBranch] [varchar](6) NOT NULL,"
            sqlStr += "[ApplicantNameEN] [varchar](70) NULL,"
            sqlStr += "[ApplicantNameTH] [varchar](120) NULL,"
            sqlStr += "[ApplicantAddress] [varchar](70) NULL,"
            sqlStr += " [ApplicantDistrict] [varchar](35) NULL,"
            sqlStr += "[ApplicantSubprovince] [varchar](35) NULL,"
            sqlStr += "[ApplicantProvince] [varchar](35) NULL,"
            sqlStr += "[ApplicantPostcode] [varchar](9) NULL,"
            sqlStr += "[ApplicantCountry] [varchar](2) NULL,"
            sqlStr += " CONSTRAINT [PK_tblBroker_Applicant] PRIMARY KEY CLUSTERED "
            sqlStr += "("
            sqlStr += "[BrokerTaxno] ASC,"
            sqlStr += "[BrokerBranch] ASC,"
            sqlStr += "[ApplicantTaxno] ASC,"
            sqlStr += "[ApplicantBranch] ASC"
            sqlStr += ")"
            sqlStr += ") ON [PRIMARY]"

            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try

        ' Unlike most blocks, this one checks before each insert. That makes it safe to run on
        ' every start, and each CANCEL row is added at most once.
        Try
            Dim tshipgateway As String = ""
            Dim tshipmailbox As String = ""
            sqlsel = "Select * from reference_no_app Where active_status = 'Y' and doc_code = 'TSHIP' "

            ds = Conn.SelectDataset(sqlsel, "gateway", SqlConn)
            dt = ds.Tables("gateway")
            ' If several active TSHIP rows exist, the last one read supplies gateway and mailbox.
            ' If none exists, both stay empty.
            For Each dr In dt.Rows
                tshipgateway = dr.Item("gateway").ToString
                tshipmailbox = dr.Item("mailbox").ToString
            Next

            Try
                ' This inner Try keeps a failure in the reference_no_app part from stopping the
                ' three running-table parts below, each of which has its own Try.
                sqlsel = "Select * from reference_no_app Where doc_code = 'CANCEL'"
                ds = Conn.SelectDataset(sqlsel, "reference_no_app", SqlConn)
                dt = ds.Tables("reference_no_app")
                ' Zero rows means there is no CANCEL row yet. The new row copies the TSHIP mailbox
                ' and gateway; with no active TSHIP row both are inserted empty.
                If dt.Rows.Count <= 0 Then
                    ' The check is on doc_code alone, so an existing CANCEL row under any mailbox
                    ' blocks this insert, even though the key would accept a second CANCEL row
                    ' with a different mailbox.
                    sqlStr = "Insert Into reference_no_app (seq_no, doc_code, mailbox, running,"
                    sqlStr += " active_status, doc_name, doc_type,gateway)"
                    sqlStr += "values(1,'CANCEL','" & tshipmailbox.Replace("'", "''") & "',0,'Y',"
                    ' Only reference_no_app has a gateway column, so only this insert lists one.
                    ' The running_*_app inserts below do not.
                    sqlStr += "'Cancel Transhipment Message ','CCL','" & tshipgateway.Replace("'", "''") & "')"
                    res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
                End If
            Catch ex As Exception

            End Try

            ' In each running table, the TSHIP mailbox is used only if TSHIP's gateway is that
            ' table's gateway; the other tables get 'HHHH'. For example, gateway "NETBAY" with
            ' mailbox "AB12" gives running_nb_app "AB12", while running_cat_app and running_ts_app
            ' get "HHHH". The comparison trims but is case-sensitive, so "netbay" matches none of
            ' the three.
            Dim tshipCatMailbox As String = ""
            Try
                ' tshipCatMailbox is reused for all three running tables, but each Try sets it
                ' before use, so the value chosen for one table never carries into the next. With
                ' only the seeded TSHIP row, gateway is NULL and reads back empty, so all three
                ' tables get 'HHHH'.
                If Trim(tshipgateway) = "CAT" Then
                    tshipCatMailbox = tshipmailbox
                Else

                    tshipCatMailbox = "HHHH"
                End If
                sqlsel = "Select * from running_cat_app Where doc_code = 'CANCEL'"
                ds = Conn.SelectDataset(sqlsel, "running_cat_app", SqlConn)
                dt = ds.Tables("running_cat_app")
                ' Count is never negative, so this test is the same as Count = 0.
                If dt.Rows.Count <= 0 Then
                    ' mailbox here is varchar(4). A longer TSHIP mailbox makes this insert throw,
                    ' and the CANCEL row is not added.
                    sqlStr = "Insert Into running_cat_app (seq_no, doc_code, mailbox, running,"
                    sqlStr += " active_status, doc_name, doc_type)values(1,'CANCEL','" & tshipCatMailbox.Replace("'", "''") & "',0,'Y',"
                    sqlStr += "'Cancel Transhipment Message ','CCL')"
                    res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
                End If
            Catch ex As Exception

            End Try
            Try
                ' For example, gateway 'NETBAY ' with a trailing space and mailbox AB12 trims to
                ' NETBAY, so running_nb_app receives AB12.
                If Trim(tshipgateway) = "NETBAY" Then
                    tshipCatMailbox = tshipmailbox
                Else
                    tshipCatMailbox = "HHHH"
                End If
                sqlsel = "Select * from running_nb_app Where doc_code = 'CANCEL'"
                ds = Conn.SelectDataset(sqlsel, "running_nb_app", SqlConn)
                dt = ds.Tables("running_nb_app")
                If dt.Rows.Count <= 0 Then
                    sqlStr = "Insert Into running_nb_app (seq_no, doc_code, mailbox, running,"
                    sqlStr += " active_status, doc_name, doc_type)values(1,'CANCEL','" & tshipCatMailbox.Replace("'", "''") & "',0,'Y',"
                    sqlStr += "'Cancel Transhipment Message ','CCL')"
                    res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
                End If
            Catch ex As Exception

            End Try
            Try
                ' Only a gateway that trims to exactly TRADESIAM passes its mailbox to
                ' running_ts_app. Any other gateway, including an empty one, gives 'HHHH'.
                If Trim(tshipgateway) = "TRADESIAM" Then
                    tshipCatMailbox = tshipmailbox
                Else
                    tshipCatMailbox = "HHHH"
                End If
                sqlsel = "Select * from running_ts_app Where doc_code = 'CANCEL'"
                ds = Conn.SelectDataset(sqlsel, "running_ts_app", SqlConn)
                dt = ds.Tables("running_ts_app")
                If dt.Rows.Count <= 0 Then
                    sqlStr = "Insert Into running_ts_app (seq_no, doc_code, mailbox, running,"
                    sqlStr += " active_status, doc_name, doc_type)values(1,'CANCEL','" & tshipCatMailbox.Replace("'", "''") & "',0,'Y',"
                    sqlStr += "'Cancel Transhipment Message ','CCL')"
                    res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
                End If
            Catch ex As Exception

            End Try
        Catch ex As Exception

        End Try

        Try
            ' If brokerFlag already exists, this Alter throws and the rest of the block is
            ' skipped. The flag is therefore set only on the start that adds the column.
            sqlStr = "Alter Table profile_applicant Add brokerFlag varchar(1)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)

            sqlsel = "Select * from profile_applicant"

            ds = Conn.SelectDataset(sqlsel, "profile_applicant", SqlConn)
            dt = ds.Tables("profile_applicant")
            ' Each profile_applicant row is classed by its broker tax number: blank, all spaces or
            ' NULL gives brokerFlag '0', and anything else gives '1'. For example, BrokerTaxno '
            ' ' trims to empty and gives '0'.
            For Each dr In dt.Rows
                If Trim(dr.Item("BrokerTaxno").ToString) = "" Then
                    sqlStr = "Update profile_applicant Set brokerFlag = '0' Where ApplicantTaxno = '" & dr.Item("ApplicantTaxno").ToString.Replace("'", "''") & "'"
                    res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)

                Else
                    sqlStr = "Update profile_applicant Set brokerFlag = '1' Where ApplicantTaxno = '" & dr.Item("ApplicantTaxno").ToString.Replace("'", "''") & "'"
                    res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)

                End If
            Next

        Catch ex As Exception

        End Try
        Try
            sqlStr = "Alter Table profile_applicant Add cancel_xml_file varchar(255)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            ' Every profile_applicant row gets the default path, and only on the start that adds
            ' the column.
            sqlStr = "Update profile_applicant Set cancel_xml_file = 'C:\Program Files\TIFFAEDI\ZenneLin\Txt\XML\CANCELTS95.TXT'"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)


        Catch ex As Exception

        End Try


        ' Runs on every start. If the first profile_applicant row has a blank cancel_xml_file, the
        ' default is written to all rows. With no rows at all, the value stays empty and the
        ' Update runs but changes nothing.
        Try
            Dim cancel_xml_file As String = ""
            ds = Conn.SelectDataset("Select * from profile_applicant", "pro", SqlConn)
            dt = ds.Tables("pro")
            ' With no rows, cancel_xml_file stays empty and the check below treats it as blank.
            If dt.Rows.Count > 0 Then
                ' The Select has no ORDER BY, so SQL does not define which row comes first, and
                ' the check looks at whatever row the server returns first. Other rows with a
                ' blank path are filled only when that row is blank too.
                cancel_xml_file = dt.Rows(0).Item("cancel_xml_file").ToString
            End If
            If Trim(cancel_xml_file) = "" Then
                sqlStr = "Update profile_applicant Set cancel_xml_file = 'C:\Program Files\TIFFAEDI\ZenneLin\Txt\XML\CANCELTS95.TXT'"
                ' This is the same default path written on the start that adds cancel_xml_file.
                ' The Update has no Where clause, so when it runs it overwrites any path already
                ' set in the other rows.
                res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            End If

        Catch ex As Exception

        End Try
        ' This select probes for the Seq column. Selecting it throws when the column is missing,
        ' and only then does the Catch rebuild the key on Seq. When Seq already exists the select
        ' succeeds and this block changes nothing.
        Try
            'TSHIP_PK can null หรือไม่
            ds = Conn.SelectDataset("Select top 1 Seq from tship_imp_edi", "tship_imp_edi", SqlConn)
            dt = ds.Tables("tship_imp_edi")

        Catch ex As Exception
            Try
                ' The old key is dropped first because the new key reuses the name
                ' PK_tship_imp_edi, and a table can hold only one primary key. From here until the
                ' last Alter succeeds the table has no primary key. A failure in between leaves it
                ' without one until a later block adds it again.
                sqlStr = "ALTER TABLE [dbo].[tship_imp_edi] DROP CONSTRAINT [PK_tship_imp_edi]"
                res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
                ' The new Seq column is a nullable bigint, so every existing row starts with Seq
                ' NULL until the per-group numbering below fills it.
                sqlStr = "ALTER TABLE tship_imp_edi ADD Seq bigint"
                res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
                ' UpdateSeqNoimp is called once for each distinct ReferenceNo and ItemNo pair. The
                ' NOT NULL step after the loop succeeds only if no row is left with a null Seq.
                ' The key after that succeeds only if Seq is unique within each pair.
                Dim sqlsel1 As String
                ' ItemNo is varchar(4), so this ordering is textual. For example, "10" sorts
                ' before "9" unless item numbers are zero-padded.
                sqlsel1 = "Select distinct ReferenceNo,ItemNo from tship_imp_edi Order by ReferenceNo,ItemNo"
                ds = Conn.SelectDataset(sqlsel1, "SelBL", SqlConn)
                dt = ds.Tables("SelBL")
                Dim ref As String = ""
                Dim item As String = ""
                For Each dr In dt.Rows
                    ref = dr.Item("ReferenceNo").ToString
                    item = dr.Item("ItemNo").ToString
                    UpdateSeqNoimp("tship_imp_edi", ref, item)

                Next
                ' If this NOT NULL change throws, the key below is not added and the table has no
                ' primary key. On later starts the probe above succeeds because Seq exists, so
                ' this path is not retried. The second pass further down meets the missing key:
                ' its drop throws, and its inner Catch renumbers, deletes rows still without Seq
                ' and adds the key.
                sqlStr = "ALTER TABLE tship_imp_edi ALTER COLUMN Seq bigint NOT NULL"
                res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)

                sqlStr = "ALTER TABLE [dbo].[tship_imp_edi] ADD  CONSTRAINT [PK_tship_imp_edi] PRIMARY KEY CLUSTERED "
                sqlStr += "([ReferenceNo] ASC,[ItemNo] ASC,[Seq] ASC) ON [PRIMARY]"
                ' The rebuilt key keeps the name PK_tship_imp_edi, so every drop step in this
                ' method can keep using that one name.
                res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            Catch ex2 As Exception

            End Try
        End Try
        ' Same probe and rebuild as for tship_imp_edi. Here each ReferenceNo and ItemNo pair is
        ' handed to UpdateSeqNoexp.
        Try
            'TSHIP_PK
            ds = Conn.SelectDataset("Select top 1 Seq from tship_exp_edi", "tship_exp_edi", SqlConn)
            dt = ds.Tables("tship_exp_edi")

        Catch ex As Exception
            Try
                sqlStr = "ALTER TABLE [dbo].[tship_exp_edi] DROP CONSTRAINT [PK_tship_exp_edi]"
                res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
                sqlStr = "ALTER TABLE tship_exp_edi ADD Seq bigint"
                res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
                Dim sqlsel1 As String
                ' ItemNo is text here too, so groups are passed in string order, for example 1,
                ' 10, 2.
                sqlsel1 = "Select distinct ReferenceNo,ItemNo from tship_exp_edi Order by ReferenceNo,ItemNo"
                ds = Conn.SelectDataset(sqlsel1, "SelBL", SqlConn)
                dt = ds.Tables("SelBL")
                Dim ref As String = ""
                Dim item As String = ""
                For Each dr In dt.Rows
                    ref = dr.Item("ReferenceNo").ToString
                    item = dr.Item("ItemNo").ToString
                    UpdateSeqNoexp("tship_exp_edi", ref, item)

                Next

                sqlStr = "ALTER TABLE tship_exp_edi ALTER COLUMN Seq bigint NOT NULL"
                res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)

                sqlStr = "ALTER TABLE [dbo].[tship_exp_edi] ADD  CONSTRAINT [PK_tship_exp_edi] PRIMARY KEY CLUSTERED "
                sqlStr += "([ReferenceNo] ASC,[ItemNo] ASC,[Seq] ASC) ON [PRIMARY]"
                res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            Catch ex2 As Exception

            End Try
        End Try

        ' Same probe and rebuild for tgds_imp_edi. Rows are grouped by ReferenceNo and
        ' tship_dec_no instead of ItemNo, and the new key is ReferenceNo, tship_dec_no and Seq.
        Try
            'TGDS_PK
            ds = Conn.SelectDataset("Select top 1 Seq from tgds_imp_edi", "tgds_imp_edi", SqlConn)
            dt = ds.Tables("tgds_imp_edi")

        Catch ex As Exception
            Try
                sqlStr = "ALTER TABLE [dbo].[tgds_imp_edi] DROP CONSTRAINT [PK_tgds_imp_edi]"
                res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
                sqlStr = "ALTER TABLE tgds_imp_edi ADD Seq bigint"
                res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
                Dim sqlsel1 As String
                ' TGDS rows are grouped by tship_dec_no instead of ItemNo, and the key added after
                ' the loop uses the same two columns with Seq.
                sqlsel1 = "Select distinct ReferenceNo,tship_dec_no from tgds_imp_edi Order by ReferenceNo,tship_dec_no"
                ds = Conn.SelectDataset(sqlsel1, "SelBL", SqlConn)
                dt = ds.Tables("SelBL")
                Dim ref As String = ""
                Dim deeNo As String = ""
                For Each dr In dt.Rows
                    ref = dr.Item("ReferenceNo").ToString
                    deeNo = dr.Item("tship_dec_no").ToString
                    UpdateSeqNoimptgds("tgds_imp_edi", ref, deeNo)

                Next

                sqlStr = "ALTER TABLE tgds_imp_edi ALTER COLUMN Seq bigint NOT NULL"
                res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
                sqlStr = "ALTER TABLE [dbo].[tgds_imp_edi] ADD  CONSTRAINT [PK_tgds_imp_edi] PRIMARY KEY CLUSTERED "
                sqlStr += "([ReferenceNo] ASC,[tship_dec_no] ASC,[Seq] ASC) ON [PRIMARY]"
                res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            Catch ex2 As Exception

            End Try
        End Try


        ' Same probe and rebuild for tgds_exp_edi, grouped by ReferenceNo and tship_dec_no.
        Try
            'TGDS_PK
            ds = Conn.SelectDataset("Select top 1 Seq from tgds_exp_edi", "tgds_exp_edi", SqlConn)
            dt = ds.Tables("tgds_exp_edi")

        Catch ex As Exception
            Try
                sqlStr = "ALTER TABLE [dbo].[tgds_exp_edi] DROP CONSTRAINT [PK_tgds_exp_edi]"
                res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
                sqlStr = "ALTER TABLE tgds_exp_edi ADD Seq bigint"
                res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
                Dim sqlsel1 As String
                sqlsel1 = "Select distinct ReferenceNo,tship_dec_no from tgds_exp_edi Order by ReferenceNo,tship_dec_no"
                ds = Conn.SelectDataset(sqlsel1, "SelBL", SqlConn)
                dt = ds.Tables("SelBL")
                Dim ref As String = ""
                Dim deeNo As String = ""
                For Each dr In dt.Rows
                    ref = dr.Item("ReferenceNo").ToString
                    deeNo = dr.Item("tship_dec_no").ToString
                    UpdateSeqNoexptgds("tgds_exp_edi", ref, deeNo)

                Next

                sqlStr = "ALTER TABLE tgds_exp_edi ALTER COLUMN Seq bigint NOT NULL"
                res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
                sqlStr = "ALTER TABLE [dbo].[tgds_exp_edi] ADD  CONSTRAINT [PK_tgds_exp_edi] PRIMARY KEY CLUSTERED "
                sqlStr += "([ReferenceNo] ASC,[tship_dec_no] ASC,[Seq] ASC) ON [PRIMARY]"
                res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
            Catch ex2 As Exception

            End Try
        End Try

        Try
            ' JOBNO is added to the tship_edi and tgds_edi headers with the same 20-character
            ' width. The trailing space in the text is only whitespace to the server.
            sqlStr = "ALTER TABLE tship_edi ADD JOBNO varchar(20) "
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try

        Try
            sqlStr = "ALTER TABLE tgds_edi ADD JOBNO varchar(20)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "ALTER TABLE tblPrivatePort ADD ExportFlg varchar(1)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            ' ProductID is 35 characters, the width of ProductCode added to tship_bl_edi on the
            ' next step. TariffCode, StatisticalCode and TariffSeq match the widths of TariffCode,
            ' StatisticalCode and TariffSequence in tship_bl_edi.
            sqlStr = "CREATE TABLE [dbo].[tblProduct]("
            sqlStr += "[ProductID] [varchar](35) NOT NULL,"
            sqlStr += "[TariffCode] [varchar](12) NULL,"
            sqlStr += "[StatisticalCode] [varchar](3) NULL,"
            sqlStr += " [TariffSeq] [varchar](5) NULL,"
            sqlStr += "[DescTH] [varchar](512) NULL,"
            sqlStr += "[DescEN] [varchar](512) NULL,"
            sqlStr += " CONSTRAINT [PK_tblProduct] PRIMARY KEY CLUSTERED "
            sqlStr += "("
            sqlStr += "[ProductID] ASC"
            sqlStr += ")) ON [PRIMARY]"

            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        Try
            sqlStr = "ALTER TABLE tship_bl_edi ADD ProductCode varchar(35) "
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try

        Try
            sqlStr = "CREATE TABLE [dbo].[tblAuthority]("
            sqlStr += "[AuthorityTaxNo] [varchar](17) NOT NULL,"
            sqlStr += "[AuthorityName] [varchar](200) NULL, "
            sqlStr += " CONSTRAINT [PK_tblAuthority] PRIMARY KEY CLUSTERED "
            sqlStr += "("
            sqlStr += "[AuthorityTaxNo] ASC"
            sqlStr += ")) ON [PRIMARY] "

            Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try

        ' This is a second pass over the Seq key. If the Add succeeds, the column was missing, and
        ' the block ends there with Seq nullable and outside the key. When Seq already exists the
        ' Add throws, and the Catch drops the key and rebuilds it on ReferenceNo, ItemNo and Seq.
        ' No guard stops the Catch path, so on a database already at the current layout the key is
        ' dropped and rebuilt on every start.
        Try
            sqlStr = "ALTER TABLE tship_exp_edi ADD Seq bigint"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)

        Catch ex As Exception

            Try
                ' On a database where the first pass added its key, Seq is NOT NULL and unique
                ' within each ReferenceNo and ItemNo pair. The drop and the re-add then both
                ' succeed and the inner Catch is not reached.
                sqlStr = "ALTER TABLE [dbo].[tship_exp_edi] DROP CONSTRAINT [PK_tship_exp_edi]"
                res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)

                ' Adding the key under the same name replaces the one dropped just above, and the
                ' clustered index is rebuilt on ReferenceNo, ItemNo and Seq each time this runs.
                sqlStr = "ALTER TABLE [dbo].[tship_exp_edi] ADD  CONSTRAINT [PK_tship_exp_edi] PRIMARY KEY CLUSTERED "
                sqlStr += "([ReferenceNo] ASC,[ItemNo] ASC,[Seq] ASC) ON [PRIMARY]"
                res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)

            Catch ex2 As Exception
                ' Reached when the rebuilt key cannot be added, for example while some Seq is null
                ' or repeats within a pair. The drop above has already succeeded, so the table has
                ' no key at this point.
                Try
                    Dim sqlsel1 As String
                    ' This renumbering is tried only after the re-add above has thrown. By then
                    ' the drop has succeeded or there was no key to drop, so the table has no key
                    ' while it runs.
                    sqlsel1 = "Select distinct ReferenceNo,ItemNo from tship_exp_edi Order by ReferenceNo,ItemNo"
                    ds = Conn.SelectDataset(sqlsel1, "SelBL", SqlConn)
                    dt = ds.Tables("SelBL")
                    Dim ref As String = ""
                    Dim item As String = ""
                    For Each dr In dt.Rows
                        ref = dr.Item("ReferenceNo").ToString
                        item = dr.Item("ItemNo").ToString
                        UpdateSeqNoexp("tship_exp_edi", ref, item)

                    Next
                    ' Rows the loop left without a Seq are deleted outright. Only after that can
                    ' the NOT NULL change and the key go through.
                    sqlStr = "Delete from tship_exp_edi Where Seq is NULL"
                    ' Rows deleted here are removed outright, and nothing copies them elsewhere
                    ' first.
                    res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
                    sqlStr = "ALTER TABLE tship_exp_edi ALTER COLUMN Seq bigint NOT NULL"
                    res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)

                    sqlStr = "ALTER TABLE [dbo].[tship_exp_edi] ADD  CONSTRAINT [PK_tship_exp_edi] PRIMARY KEY CLUSTERED "
                    sqlStr += "([ReferenceNo] ASC,[ItemNo] ASC,[Seq] ASC) ON [PRIMARY]"
                    res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
                Catch ex3 As Exception

                End Try
            End Try

        End Try
        ' Same second pass for tship_imp_edi: the Add throws when Seq exists, and the Catch
        ' rebuilds the key on ReferenceNo, ItemNo and Seq.
        Try
            sqlStr = "ALTER TABLE tship_imp_edi ADD Seq bigint"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)

        Catch ex As Exception
            Try
                ' When an earlier pass left tship_imp_edi with no primary key, this drop throws
                ' and the inner Catch renumbers, deletes rows with no Seq and adds the key.
                sqlStr = "ALTER TABLE [dbo].[tship_imp_edi] DROP CONSTRAINT [PK_tship_imp_edi]"
                res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)

                sqlStr = "ALTER TABLE [dbo].[tship_imp_edi] ADD  CONSTRAINT [PK_tship_imp_edi] PRIMARY KEY CLUSTERED "
                sqlStr += "([ReferenceNo] ASC,[ItemNo] ASC,[Seq] ASC) ON [PRIMARY]"
                res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)

            Catch ex2 As Exception
                Try
                    Dim sqlsel1 As String
                    sqlsel1 = "Select distinct ReferenceNo,ItemNo from tship_imp_edi Order by ReferenceNo,ItemNo"
                    ds = Conn.SelectDataset(sqlsel1, "SelBL", SqlConn)
                    dt = ds.Tables("SelBL")
                    Dim ref As String = ""
                    Dim item As String = ""
                    For Each dr In dt.Rows
                        ref = dr.Item("ReferenceNo").ToString
                        item = dr.Item("ItemNo").ToString
                        UpdateSeqNoexp("tship_imp_edi", ref, item)

                    Next
                    ' As above, rows still without a Seq are deleted before the column is made NOT
                    ' NULL.
                    sqlStr = "Delete from tship_imp_edi Where Seq is NULL"
                    res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
                    sqlStr = "ALTER TABLE tship_imp_edi ALTER COLUMN Seq bigint NOT NULL"
                    res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)

                    sqlStr = "ALTER TABLE [dbo].[tship_imp_edi] ADD  CONSTRAINT [PK_tship_imp_edi] PRIMARY KEY CLUSTERED "
                    sqlStr += "([ReferenceNo] ASC,[ItemNo] ASC,[Seq] ASC) ON [PRIMARY]"
                    res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
                Catch ex3 As Exception

                End Try
            End Try

        End Try

        ' Same second pass for tgds_exp_edi, keyed on ReferenceNo, tship_dec_no and Seq.
        Try
            sqlStr = "ALTER TABLE tgds_exp_edi ADD Seq bigint"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)

        Catch ex As Exception

            Try
                sqlStr = "ALTER TABLE [dbo].[tgds_exp_edi] DROP CONSTRAINT [PK_tgds_exp_edi]"
                res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)

                sqlStr = "ALTER TABLE [dbo].[tgds_exp_edi] ADD  CONSTRAINT [PK_tgds_exp_edi] PRIMARY KEY CLUSTERED "
                sqlStr += "([ReferenceNo] ASC,[tship_dec_no] ASC,[Seq] ASC) ON [PRIMARY]"
                res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)

            Catch ex2 As Exception
                Try
                    Dim sqlsel1 As String
                    sqlsel1 = "Select distinct ReferenceNo,tship_dec_no from tgds_exp_edi Order by ReferenceNo,tship_dec_no"
                    ds = Conn.SelectDataset(sqlsel1, "SelBL", SqlConn)
                    dt = ds.Tables("SelBL")
                    Dim ref As String = ""
                    Dim deeNo As String = ""
                    For Each dr In dt.Rows
                        ref = dr.Item("ReferenceNo").ToString
                        deeNo = dr.Item("tship_dec_no").ToString
                        UpdateSeqNoexptgds("tgds_exp_edi", ref, deeNo)

                    Next
                    ' Rows still without a Seq are removed so the NOT NULL change and the key can
                    ' succeed.
                    sqlStr = "Delete from tgds_exp_edi Where Seq is NULL"
                    res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
                    sqlStr = "ALTER TABLE tgds_exp_edi ALTER COLUMN Seq bigint NOT NULL"
                    res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)

                    sqlStr = "ALTER TABLE [dbo].[tgds_exp_edi] ADD  CONSTRAINT [PK_tgds_exp_edi] PRIMARY KEY CLUSTERED "
                    sqlStr += "([ReferenceNo] ASC,[tship_dec_no] ASC,[Seq] ASC) ON [PRIMARY]"
                    res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
                Catch ex3 As Exception

                End Try
            End Try

        End Try
        ' Same second pass for tgds_imp_edi, keyed on ReferenceNo, tship_dec_no and Seq.
        Try
            sqlStr = "ALTER TABLE tgds_imp_edi ADD Seq bigint"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)

        Catch ex As Exception

            Try
                sqlStr = "ALTER TABLE [dbo].[tgds_imp_edi] DROP CONSTRAINT [PK_tgds_imp_edi]"
                res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)

                sqlStr = "ALTER TABLE [dbo].[tgds_imp_edi] ADD  CONSTRAINT [PK_tgds_imp_edi] PRIMARY KEY CLUSTERED "
                sqlStr += "([ReferenceNo] ASC,[tship_dec_no] ASC,[Seq] ASC) ON [PRIMARY]"
                res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)

            Catch ex2 As Exception
                Try
                    Dim sqlsel1 As String
                    sqlsel1 = "Select distinct ReferenceNo,tship_dec_no from tgds_imp_edi Order by ReferenceNo,tship_dec_no"
                    ds = Conn.SelectDataset(sqlsel1, "SelBL", SqlConn)
                    dt = ds.Tables("SelBL")
                    Dim ref As String = ""
                    Dim deeNo As String = ""
                    For Each dr In dt.Rows
                        ref = dr.Item("ReferenceNo").ToString
                        deeNo = dr.Item("tship_dec_no").ToString
                        UpdateSeqNoexptgds("tgds_imp_edi", ref, deeNo)

                    Next
                    sqlStr = "Delete from tgds_imp_edi Where Seq is NULL"
                    res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
                    sqlStr = "ALTER TABLE tgds_imp_edi ALTER COLUMN Seq bigint NOT NULL"
                    res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)

                    sqlStr = "ALTER TABLE [dbo].[tgds_imp_edi] ADD  CONSTRAINT [PK_tgds_imp_edi] PRIMARY KEY CLUSTERED "
                    sqlStr += "([ReferenceNo] ASC,[tship_dec_no] ASC,[Seq] ASC) ON [PRIMARY]"
                    res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
                Catch ex3 As Exception

                End Try
            End Try

        End Try
        ' Same repair for the TSHIP and TGDS paths, but judged on the last row read rather than
        ' the first. Each Update sets every row.
        Try
            Dim imp_xml_file As String = ""
            Dim exp_xml_file As String = ""

            sqlsel = "Select * from profile_applicant "

            ds = Conn.SelectDataset(sqlsel, "SelBL", SqlConn)
            dt = ds.Tables("SelBL")
            imp_xml_file = ""
            exp_xml_file = ""
            ' The loop keeps the values of the last row read. With no rows, both stay empty and
            ' the Updates below run but change nothing.
            For Each dr In dt.Rows
                imp_xml_file = dr.Item("tship_xml_file").ToString
                exp_xml_file = dr.Item("tgds_xml_file").ToString

            Next
            ' Each Update has its own Try, so a failure on the tship path does not stop the tgds
            ' repair.
            If (Trim(imp_xml_file) = "") Then
                Try
                    sqlStr = "Update profile_applicant Set tship_xml_file = 'C:\Program Files\TIFFAEDI\ZenneLin\Txt\XML\TSHIP95.TXT'"
                    res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
                Catch ex As Exception

                End Try

            End If
            If (Trim(exp_xml_file) = "") Then
                Try
                    sqlStr = "Update profile_applicant Set tgds_xml_file = 'C:\Program Files\TIFFAEDI\ZenneLin\Txt\XML\TGDS95.TXT'"
                    res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
                Catch ex As Exception

                End Try

            End If
        Catch ex As Exception

        End Try


        ' decimal(16,6) leaves ten digits before the point, so the largest value is
        ' 9999999999.999999. A stored value with more integer digits makes this Alter fail. It
        ' runs on every start.
        Try
            sqlStr = "Alter Table baplie_bl_edi Alter Column gwt decimal(16,6)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try
        ' 19 characters is exactly the length of a timestamp written as yyyy-MM-dd HH:mm:ss.
        Try
            sqlStr = "Alter Table tship_bl_edi Add AuditDateTime Varchar(19)"
            res = Conn.Update_Insert_Delete_Data(sqlStr, SqlConn)
        Catch ex As Exception

        End Try

        Conn.CloseConnection(SqlConn)
    End Sub

End Class
