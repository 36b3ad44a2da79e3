-- ZenneLin seed rows: only what a first start and the jobs need and no form or start step
-- fills. Paths are relative to the program's working folder (the exe folder).
-- They begin with .\ as Windows allows: Mono takes the backslashes of such a path (and of an
-- absolute one) as separators in every file and folder call, but not those of a bare relative path.

-- Login admin / admin. The password is stored as Select_company.encrypt("admin") scrambles it;
-- role '1' is the admin role.
INSERT INTO [dbo].[users] ([user_id], [password], [user_name], [role])
VALUES ('admin', 'moqofuuums', 'Administrator', '1')
GO

-- The profile row MainMenu_Load reads before AlterField: it creates the folder of
-- cusrep_xml_file (the text "CUSREP95.TXT" removed), and a blank CARoom lets
-- UpdateStructure19 run once. The other files share that folder, which SendReceive scans.
-- flag '1' marks it as the profile Import File reads. rmman_xml_file is Change Manifest's file.
INSERT INTO [dbo].[profile] ([cusrep_xml_file], [mman_xml_file], [hman_xml_file], [baplie_xml_file], [cancel_xml_file], [CARoom], [flag], [rmman_xml_file])
VALUES ('.\Txt\CUSREP95.TXT', '.\Txt\SAOPER95.TXT', '.\Txt\MMAN95.TXT', '.\Txt\BAPLIE95.TXT', '.\Txt\CANCEL95.TXT', '', '1', '.\Txt\RMMAN95.TXT')
GO

-- The one xml_doc_path row; UpdateProfile rewrites it from the default backup_gateway row on
-- every start and fills auditlog_path once AlterField has added it. AudiFg stays empty, which
-- every reader takes as file mode, like 'F'.
INSERT INTO [dbo].[xml_doc_path] ([gateway], [sent_path], [receive_path], [send_received_xml], [path_receive_text_file])
VALUES ('CAT', '.\XML\Out\*.xml', '.\XML\In\', 'Gateway.exe', '.\XML\In\*.txt')
GO

-- The default gateway. cls_generate.Updaterefno reads the flag_default '1' row.
INSERT INTO [dbo].[backup_gateway] ([Seq], [gateway], [mailbox], [xml_userid], [Company_tax_id], [shipagent_code], [sent_path], [receive_path], [send_receive_xml], [path_receive_text_file], [flag_default], [auditlog_path])
VALUES (1, 'CAT', 'AAAA', '', '', '', '.\XML\Out\*.xml', '.\XML\In\', 'Gateway.exe', '.\XML\In\*.txt', '1', '.\XML\Audit\')
GO

-- The default applicant gateway: the gateway stand-in's applicant folder set (stubs/Gateway/App.config),
-- which Send & Receive's receive lists after the main set. Its audit folder is the one gateway log
-- the audit window reads after a send, whichever set was sent.
INSERT INTO [dbo].[backup_gateway_app] ([Seq], [gateway], [mailbox], [Company_tax_id], [xml_user_id_appli], [sent_path], [receive_path], [send_receive_xml], [path_receive_text_file], [flag_default], [auditlog_path])
VALUES (1, 'CAT', 'HHHH', '', '', '.\XML\App\Out\*.xml', '.\XML\App\In\', 'Gateway.exe', '.\XML\App\In\*.txt', '1', '.\XML\Audit\')
GO

-- Reference numbers for the documents cls_generate.GenerateRefno numbers (prefix AAAA plus a
-- 9-digit running number). AlterField adds the TSHIP/TGDS/CANCEL rows of reference_no_app.
INSERT INTO [dbo].[reference_no] ([seq_no], [doc_code], [prefix], [running], [active_status]) VALUES (1, 'CUSREP', 'AAAA', 0, 'Y')
GO
INSERT INTO [dbo].[reference_no] ([seq_no], [doc_code], [prefix], [running], [active_status]) VALUES (1, 'SAOPER', 'AAAA', 0, 'Y')
GO
INSERT INTO [dbo].[reference_no] ([seq_no], [doc_code], [prefix], [running], [active_status]) VALUES (1, 'MMAN', 'AAAA', 0, 'Y')
GO
INSERT INTO [dbo].[reference_no] ([seq_no], [doc_code], [prefix], [running], [active_status]) VALUES (1, 'CLIS', 'AAAA', 0, 'Y')
GO
INSERT INTO [dbo].[reference_no] ([seq_no], [doc_code], [prefix], [running], [active_status]) VALUES (1, 'CANCEL', 'AAAA', 0, 'Y')
GO
INSERT INTO [dbo].[reference_no] ([seq_no], [doc_code], [prefix], [running], [active_status]) VALUES (1, 'RMMAN', 'AAAA', 0, 'Y')
GO

-- The CAT gateway's copy of the same counters: Updaterefno writes running_CAT after each
-- document, and Profileconfig's Set Default rebuilds reference_no from these rows.
INSERT INTO [dbo].[running_cat] ([seq_no], [doc_code], [prefix], [running], [active_status]) VALUES (1, 'CUSREP', 'AAAA', 0, 'Y')
GO
INSERT INTO [dbo].[running_cat] ([seq_no], [doc_code], [prefix], [running], [active_status]) VALUES (1, 'SAOPER', 'AAAA', 0, 'Y')
GO
INSERT INTO [dbo].[running_cat] ([seq_no], [doc_code], [prefix], [running], [active_status]) VALUES (1, 'MMAN', 'AAAA', 0, 'Y')
GO
INSERT INTO [dbo].[running_cat] ([seq_no], [doc_code], [prefix], [running], [active_status]) VALUES (1, 'CLIS', 'AAAA', 0, 'Y')
GO
INSERT INTO [dbo].[running_cat] ([seq_no], [doc_code], [prefix], [running], [active_status]) VALUES (1, 'CANCEL', 'AAAA', 0, 'Y')
GO
INSERT INTO [dbo].[running_cat] ([seq_no], [doc_code], [prefix], [running], [active_status]) VALUES (1, 'RMMAN', 'AAAA', 0, 'Y')
GO

-- The RMMAN rows of the NETBAY and TRADESIAM counters, as AlterField adds them with those gateways'
-- mailboxes (none on a new database) in the step that declaring profile.rmman_xml_file skips.
INSERT INTO [dbo].[running_nb] ([seq_no], [doc_code], [mailbox], [running], [active_status]) VALUES (1, 'RMMAN', '', 0, 'Y')
GO
INSERT INTO [dbo].[running_ts] ([seq_no], [doc_code], [mailbox], [running], [active_status]) VALUES (1, 'RMMAN', '', 0, 'Y')
GO

-- Processing indicators the menus and combos use: 22 export, 23 import (MainMenu sProcessing),
-- 24 transit and 28 transhipment (cbIndicator). AlterField renames 28 to 'Transshipment'.
INSERT INTO [dbo].[processing_indicator] ([processing_indicator], [processing_desc]) VALUES ('22', 'Export')
GO
INSERT INTO [dbo].[processing_indicator] ([processing_indicator], [processing_desc]) VALUES ('23', 'Import')
GO
INSERT INTO [dbo].[processing_indicator] ([processing_indicator], [processing_desc]) VALUES ('24', 'Transit')
GO
INSERT INTO [dbo].[processing_indicator] ([processing_indicator], [processing_desc]) VALUES ('28', 'Transhipment')
GO

-- Message function '2', the default frmCusrep selects.
INSERT INTO [dbo].[message_function] ([message_function], [message_desc]) VALUES ('2', 'Addition')
GO

-- Modes of transport (UN/ECE Rec. 19 codes); the CUSREP and TSHIP forms test 1, 3 and 4.
INSERT INTO [dbo].[mode_of_transport] ([trans_code], [trans_desc]) VALUES ('1', 'Sea')
GO
INSERT INTO [dbo].[mode_of_transport] ([trans_code], [trans_desc]) VALUES ('2', 'Rail')
GO
INSERT INTO [dbo].[mode_of_transport] ([trans_code], [trans_desc]) VALUES ('3', 'Road')
GO
INSERT INTO [dbo].[mode_of_transport] ([trans_code], [trans_desc]) VALUES ('4', 'Air')
GO

-- Type of transport '11', the code the program gives callsigns by default.
INSERT INTO [dbo].[type_of_transport] ([type_of_transport], [type_desc]) VALUES ('11', 'Vessel')
GO
