-- ZenneLin database schema: the tables the program uses but does not create itself.
-- Applied in name order with 02_seed.sql when a new database (main or audit) is created.
-- Tables and columns that the start creates (MainMenu.SchemaUpgrade AlterField,
-- MainMenu.MasterDataUpdate UpdateMasterData, MainMenu.LaterStructureUpdates UpdateStructure19,
-- the container_opt_branch step in MainMenu_Load) are left out on purpose, so those steps run
-- for real on a new database.
-- Lengths follow the code: FrmUpdateVersion/AlterField DDL, the typed DataSets of
-- hman_edi/hman_bl_edi, the fixed-width flat-file layouts and the forms' MaxLength.

-- ===== Login and settings ==================================================================

-- Select_company login and FrmUser. password holds the 10-character encrypt() scramble.
-- user_name becomes sLoginUser, which is written to last_user varchar(30) columns.
CREATE TABLE [dbo].[users] (
    [user_id] varchar(35) NOT NULL,
    [password] varchar(35) NULL,
    [user_name] varchar(30) NULL,
    [role] varchar(1) NULL,
    CONSTRAINT [PK_users] PRIMARY KEY ([user_id])
)
GO

-- One row. Read by MainMenu_Load (cusrep_xml_file, CARoom) before AlterField runs.
-- AlterField adds gateway, pathEDIFile, pathXMLFile, tship_xml_file, tgds_xml_file and
-- xml_user_id_appli. rmman_xml_file is declared here, so the seed row carries this install's RMMAN file:
-- AlterField's ADD then fails, and with it the step that set the path to C:\Program Files\... and
-- added the RMMAN running numbers (the seed adds those). flag is declared here, so its ADD fails harmlessly: the seed row
-- carries flag '1', which the Import File readers select the profile by (Where flag = '1') and which
-- nothing else sets on a new database (Update Database sets it only in the step that adds the column).
CREATE TABLE [dbo].[profile] (
    [company_tax_no] varchar(17) NULL,
    [shipagent_code] varchar(17) NULL,
    [shipagent_address] varchar(255) NULL,
    [xml_user_id] varchar(35) NULL,
    [tax_registration_no] varchar(35) NULL,
    [cusrep_xml_file] varchar(255) NULL,
    [mman_xml_file] varchar(255) NULL,
    [hman_xml_file] varchar(255) NULL,
    [baplie_xml_file] varchar(255) NULL,
    [cancel_xml_file] varchar(255) NULL,
    [CARoom] varchar(35) NULL,
    [flag] varchar(1) NULL,
    [rmman_xml_file] varchar(255) NULL
)
GO

-- One row, set from the default backup_gateway row by UpdateProfile on every start.
-- AlterField adds auditlog_path and AudiFg/AudiServer/AudiDB/AudiPort/AudiUser/AudiPass.
CREATE TABLE [dbo].[xml_doc_path] (
    [gateway] varchar(10) NULL,
    [sent_path] varchar(255) NULL,
    [receive_path] varchar(255) NULL,
    [backup_path] varchar(255) NULL,
    [send_received_xml] varchar(255) NULL,
    [backup_text_response] varchar(255) NULL,
    [path_receive_text_file] varchar(255) NULL
)
GO

-- One row per gateway (CAT, NETBAY, TRADESIAM); Profileconfig inserts Seq = row count + 1.
-- auditlog_path is also added by AlterField; it is declared here because the seed row must
-- carry it (UpdateProfile copies it into xml_doc_path on every start), so that one ADD fails
-- harmlessly. AlterField adds AudiFg/AudiServer/AudiDB/AudiPort/AudiUser/AudiPass and
-- xml_user_id_appli.
CREATE TABLE [dbo].[backup_gateway] (
    [Seq] int NULL,
    [gateway] varchar(10) NULL,
    [mailbox] varchar(4) NULL,
    [xml_userid] varchar(35) NULL,
    [Company_tax_id] varchar(17) NULL,
    [shipagent_code] varchar(17) NULL,
    [sent_path] varchar(255) NULL,
    [receive_path] varchar(255) NULL,
    [backup_path] varchar(255) NULL,
    [send_receive_xml] varchar(255) NULL,
    [backup_text_response] varchar(255) NULL,
    [path_receive_text_file] varchar(255) NULL,
    [flag_default] varchar(1) NULL,
    [auditlog_path] varchar(255) NULL
)
GO

-- The applicant (TSHIP/TGDS) gateways, as AlterField creates the table. Declared here so the seed row
-- carries this install's folders: AlterField's CREATE then fails and its C:\NetAgent rows are not added.
-- UpdateProfile copies the flag_default '1' row into xml_doc_path_app (which AlterField creates) on every start.
CREATE TABLE [dbo].[backup_gateway_app] (
    [Seq] int NOT NULL,
    [gateway] char(10) NULL,
    [mailbox] char(4) NULL,
    [Company_tax_id] char(17) NULL,
    [xml_user_id_appli] varchar(35) NULL,
    [sent_path] varchar(255) NULL,
    [receive_path] varchar(255) NULL,
    [backup_path] varchar(255) NULL,
    [send_receive_xml] varchar(255) NULL,
    [backup_text_response] varchar(255) NULL,
    [path_receive_text_file] varchar(255) NULL,
    [flag_default] char(1) NULL,
    [auditlog_path] varchar(255) NULL,
    CONSTRAINT [PK_backup_gateway_app] PRIMARY KEY ([Seq])
)
GO

-- Reference numbers: prefix (4) & running (9 digits) = 13 characters (cls_generate).
-- AlterField adds doc_name, doc_type and gateway.
CREATE TABLE [dbo].[reference_no] (
    [seq_no] int NULL,
    [doc_code] varchar(10) NULL,
    [prefix] varchar(4) NULL,
    [running] int NULL,
    [active_status] varchar(1) NULL
)
GO

-- Running numbers per gateway, edited in the Profileconfig grids (SqlCommandBuilder).
-- Keys as FrmUpdateVersion declares them. AlterField adds doc_name and doc_type.
CREATE TABLE [dbo].[running_cat] (
    [seq_no] int NOT NULL,
    [doc_code] varchar(10) NOT NULL,
    [prefix] varchar(4) NOT NULL,
    [running] int NULL,
    [active_status] varchar(1) NULL,
    CONSTRAINT [pk_running_cat] PRIMARY KEY ([seq_no], [doc_code], [prefix])
)
GO

CREATE TABLE [dbo].[running_nb] (
    [seq_no] int NOT NULL,
    [doc_code] varchar(10) NOT NULL,
    [mailbox] varchar(4) NOT NULL,
    [running] int NULL,
    [active_status] varchar(1) NULL,
    CONSTRAINT [pk_running_nb] PRIMARY KEY ([seq_no], [doc_code], [mailbox])
)
GO

CREATE TABLE [dbo].[running_ts] (
    [seq_no] int NOT NULL,
    [doc_code] varchar(10) NOT NULL,
    [mailbox] varchar(4) NOT NULL,
    [running] int NULL,
    [active_status] varchar(1) NULL,
    CONSTRAINT [pk_running_ts] PRIMARY KEY ([seq_no], [doc_code], [mailbox])
)
GO

-- ===== Master data (Master_* grid forms, keys as FrmUpdateVersion declares them) ==========

-- Master_Shipagent grid (MaxInputLength 17/100/17/17). AlterField adds shipagent_branch.
CREATE TABLE [dbo].[shipagent] (
    [shipagent_code] varchar(17) NOT NULL,
    [shipagent_name] varchar(100) NULL,
    [tax_id] varchar(17) NULL,
    [company_tax_id] varchar(17) NULL,
    CONSTRAINT [PK_shipagent] PRIMARY KEY ([shipagent_code])
)
GO

-- Master_callsign grid (callsign 35, vessel 35, dwt/nrt/grt 10). AlterField adds shipIMO_no.
CREATE TABLE [dbo].[callsign] (
    [callsign] varchar(35) NOT NULL,
    [vessel] varchar(35) NULL,
    [shipagent_code] varchar(17) NULL,
    [type_transport] varchar(2) NULL,
    [nationality] varchar(2) NULL,
    [dwt] varchar(10) NULL,
    [nrt] varchar(10) NULL,
    [grt] varchar(10) NULL,
    CONSTRAINT [PK_callsign] PRIMARY KEY ([callsign])
)
GO

-- Master_Customer (MaxLength code 10, name/address 70, district/sub_province/province 35,
-- post_code 9, tax 17). AlterField adds company_branch and customer_all_detail and alters
-- cust_address to varchar(70).
CREATE TABLE [dbo].[customer] (
    [cust_code] varchar(10) NOT NULL,
    [cust_type] varchar(1) NULL,
    [cust_name] varchar(70) NULL,
    [cust_address] varchar(70) NULL,
    [district] varchar(35) NULL,
    [sub_province] varchar(35) NULL,
    [province] varchar(35) NULL,
    [post_code] varchar(9) NULL,
    [cust_country] varchar(3) NULL,
    [company_tax_no] varchar(17) NULL,
    CONSTRAINT [PK_customer] PRIMARY KEY ([cust_code])
)
GO

-- Master_country import REFICC.TXT: code 1-2, name 3-37.
CREATE TABLE [dbo].[country] (
    [country_code] varchar(2) NOT NULL,
    [country_name] varchar(35) NULL,
    CONSTRAINT [PK_country] PRIMARY KEY ([country_code])
)
GO

-- Master_RTCPort import REFIPC: code 1-5, name 6-55, country 131-132 (grid order code,
-- country, name).
CREATE TABLE [dbo].[port] (
    [port_code] varchar(5) NOT NULL,
    [country_code] varchar(2) NULL,
    [port_name] varchar(50) NULL,
    CONSTRAINT [PK_port] PRIMARY KEY ([port_code])
)
GO

-- Master_Shedno import REFARS: code 1-4, name 5-39.
CREATE TABLE [dbo].[port_lodgement] (
    [lodgement_code] varchar(4) NOT NULL,
    [lodgement_name] varchar(35) NULL,
    CONSTRAINT [PK_port_lodgement] PRIMARY KEY ([lodgement_code])
)
GO

-- Master_Unit import RFUNT.TXT: code 1-3, name 4-38.
CREATE TABLE [dbo].[unit] (
    [unit_code] varchar(3) NOT NULL,
    [unit_name] varchar(35) NULL,
    CONSTRAINT [PK_unit] PRIMARY KEY ([unit_code])
)
GO

-- Master_CurrencyCode import RFICU.TXT: code 1-3, description 4-38; grid order as below.
CREATE TABLE [dbo].[CURRENCY] (
    [COUNTRY_CODE] varchar(2) NULL,
    [CURRENCY_CODE] varchar(3) NOT NULL,
    [CURRENCY_DESC] varchar(35) NULL,
    [LAST_USER] varchar(30) NULL,
    [LAST_UPDATED] datetime NULL,
    [INTEGER_DESC] varchar(50) NULL,
    [DECIMAL_DESC] varchar(50) NULL,
    CONSTRAINT [PK_CURRENCY] PRIMARY KEY ([CURRENCY_CODE])
)
GO

-- Code lists edited in the table-only Master_* forms. Code widths follow the document
-- columns and flat-file layouts that take them.
CREATE TABLE [dbo].[processing_indicator] (
    [processing_indicator] varchar(2) NOT NULL,
    [processing_desc] varchar(255) NULL,
    CONSTRAINT [PK_processing_indicator] PRIMARY KEY ([processing_indicator])
)
GO

CREATE TABLE [dbo].[message_function] (
    [message_function] varchar(2) NOT NULL,
    [message_desc] varchar(255) NULL,
    CONSTRAINT [PK_message_function] PRIMARY KEY ([message_function])
)
GO

CREATE TABLE [dbo].[mode_of_transport] (
    [trans_code] varchar(1) NOT NULL,
    [trans_desc] varchar(255) NULL,
    CONSTRAINT [PK_mode_of_transport] PRIMARY KEY ([trans_code])
)
GO

CREATE TABLE [dbo].[type_of_transport] (
    [type_of_transport] varchar(2) NOT NULL,
    [type_desc] varchar(255) NULL,
    CONSTRAINT [PK_type_of_transport] PRIMARY KEY ([type_of_transport])
)
GO

CREATE TABLE [dbo].[cargo_type] (
    [CARGOTYPE_CODE] varchar(3) NOT NULL,
    [CARGOTYPE_DESC] varchar(255) NULL,
    CONSTRAINT [PK_cargo_type] PRIMARY KEY ([CARGOTYPE_CODE])
)
GO

-- Filled by UpdateMasterData on every start.
CREATE TABLE [dbo].[cargo_movement] (
    [CARGOMOVE_CODE] varchar(2) NOT NULL,
    [CARGOMOVE_DESC] varchar(255) NULL,
    CONSTRAINT [PK_cargo_movement] PRIMARY KEY ([CARGOMOVE_CODE])
)
GO

CREATE TABLE [dbo].[container_material] (
    [material_code] varchar(1) NOT NULL,
    [material_name] varchar(255) NULL,
    CONSTRAINT [PK_container_material] PRIMARY KEY ([material_code])
)
GO

-- Filled by UpdateMasterData on every start.
CREATE TABLE [dbo].[container_type] (
    [CONTAINER_TYPE_CODE] varchar(2) NOT NULL,
    [CONTAINER_TYPE_DESC] varchar(255) NULL,
    CONSTRAINT [PK_container_type] PRIMARY KEY ([CONTAINER_TYPE_CODE])
)
GO

-- Filled by UpdateMasterData on every start (LAST_UPDATED is written as '').
CREATE TABLE [dbo].[container_status] (
    [STATUS] varchar(3) NOT NULL,
    [STATUS_DESC] varchar(255) NULL,
    [seq_no] varchar(3) NULL,
    [LAST_USER] varchar(30) NULL,
    [LAST_UPDATED] datetime NULL,
    CONSTRAINT [PK_container_status] PRIMARY KEY ([STATUS])
)
GO

CREATE TABLE [dbo].[imoclass] (
    [imo_code] varchar(4) NOT NULL,
    [imo_name] varchar(255) NULL,
    CONSTRAINT [PK_imoclass] PRIMARY KEY ([imo_code])
)
GO

CREATE TABLE [dbo].[unclass] (
    [un_code] varchar(4) NOT NULL,
    [un_name] varchar(255) NULL,
    CONSTRAINT [PK_unclass] PRIMARY KEY ([un_code])
)
GO

-- ===== Manifest documents ==================================================================
-- No primary keys: the forms copy and re-insert rows themselves (Copy Ref, Replace) and
-- never edit these tables through a grid.

-- Vessel schedule (frmVessel). seq_no = max(seq_no) + 1. AlterField adds shipagent_branch and
-- berth_no and alters user_id to varchar(35).
CREATE TABLE [dbo].[vessel_edi] (
    [seq_no] numeric(20, 0) NULL,
    [voyage] varchar(17) NULL,
    [callsign] varchar(35) NULL,
    [arrival_date] datetime NULL,
    [processing_indicator] varchar(2) NULL,
    [port_of_discharge] varchar(5) NULL,
    [shipagent_code] varchar(17) NULL,
    [shipagent_tax_id] varchar(17) NULL,
    [vessel] varchar(35) NULL,
    [type_of_transport] varchar(2) NULL,
    [ad_date] datetime NULL,
    [user_id] varchar(35) NULL,
    [received_ctrn_no] varchar(17) NULL,
    [c_select] varchar(1) NULL,
    [mman_tran] varchar(1) NULL,
    [hman_tran] varchar(1) NULL,
    [baplie_tran] varchar(1) NULL,
    [last_user] varchar(30) NULL,
    [last_update] datetime NULL
)
GO

-- CUSREP/VSED header (flat layout: mode 1, type 2, master 70, nationality 2, nrt/grt 11.3,
-- dwt 18). seq_no is read but never written, so it is an identity. AlterField adds
-- shipagent_branch and shipIMO_no.
CREATE TABLE [dbo].[cusrep_edi] (
    [seq_no] bigint IDENTITY(1,1) NOT NULL,
    [reference_no] varchar(13) NULL,
    [received_ctrn_no] varchar(17) NULL,
    [processing_indicator] varchar(2) NULL,
    [transport_mode] varchar(1) NULL,
    [type_of_transport] varchar(2) NULL,
    [shipagent_code] varchar(17) NULL,
    [shipagent_tax_id] varchar(17) NULL,
    [callsign] varchar(35) NULL,
    [vessel] varchar(35) NULL,
    [voyage] varchar(17) NULL,
    [arrival_date] datetime NULL,
    [master_name] varchar(70) NULL,
    [nationality] varchar(2) NULL,
    [nrt] decimal(14, 3) NULL,
    [grt] decimal(14, 3) NULL,
    [dwt] decimal(18, 3) NULL,
    [port_of_discharge] varchar(5) NULL,
    [user_id] varchar(35) NULL,
    [last_user] varchar(30) NULL,
    [last_update] datetime NULL,
    [active_status] varchar(1) NULL,
    CONSTRAINT [PK_cusrep_edi] PRIMARY KEY ([seq_no])
)
GO

-- CUSREP/VSED detail (no_mbl 5, no_hbl 5, no_container 6, gwt 8.3, unit 3). AlterField adds
-- ad_no, next_port and flag_accept, _bkk, _lcb, _md, _ops, _b2b.
CREATE TABLE [dbo].[cusrep_det_edi] (
    [seq_no] numeric(20, 0) NULL,
    [reference_no] varchar(13) NULL,
    [received_ctrn_no] varchar(17) NULL,
    [voyage] varchar(17) NULL,
    [arrival_date] datetime NULL,
    [port_of_discharge] varchar(5) NULL,
    [last_port] varchar(5) NULL,
    [ad_date] datetime NULL,
    [no_mbl] int NULL,
    [no_hbl] int NULL,
    [no_container] int NULL,
    [gwt] decimal(11, 3) NULL,
    [unit_of_wt] varchar(3) NULL,
    [message_function] varchar(2) NULL,
    [update_by] varchar(30) NULL,
    [update_date] datetime NULL,
    [last_entry] varchar(1) NULL,
    [active_status] varchar(1) NULL
)
GO

-- SAOPER header. AlterField adds company_branch, shipagent_branch and berth_no.
CREATE TABLE [dbo].[mman_edi] (
    [seq_no] numeric(20, 0) NULL,
    [reference_no] varchar(13) NULL,
    [received_ctrn_no] varchar(17) NULL,
    [processing_indicator] varchar(2) NULL,
    [voyage] varchar(17) NULL,
    [callsign] varchar(35) NULL,
    [arrival_date] datetime NULL,
    [port_of_discharge] varchar(5) NULL,
    [shipagent_code] varchar(17) NULL,
    [shipagent_tax_id] varchar(17) NULL,
    [company_tax_no] varchar(17) NULL,
    [edi_user_id] varchar(35) NULL,
    [last_user] varchar(30) NULL,
    [last_update] datetime NULL,
    [active_status] varchar(1) NULL
)
GO

-- SAOPER operator lines (gwt 8.3, packages 8, no_hbl 5, no_container 6). AlterField adds
-- container_opt_branch and label_status, _bkk, _lcb, _md, _ops, _b2b.
CREATE TABLE [dbo].[mman_bl_edi] (
    [seq_no] numeric(20, 0) NULL,
    [reference_no] varchar(13) NULL,
    [priority_no] int NULL,
    [voyage] varchar(17) NULL,
    [callsign] varchar(35) NULL,
    [arrival_date] datetime NULL,
    [agent_code] varchar(17) NULL,
    [container_opt_tax_id] varchar(17) NULL,
    [gwt] decimal(11, 3) NULL,
    [wt_unit] varchar(3) NULL,
    [total_pkg] decimal(8, 0) NULL,
    [pkg_unit] varchar(3) NULL,
    [no_hbl] int NULL,
    [no_container] int NULL,
    [last_user] varchar(30) NULL,
    [last_update] datetime NULL,
    [last_entry] varchar(1) NULL,
    [active_status] varchar(1) NULL
)
GO

-- MMAN header, types and lengths from the typed DataSet _hman_edi. AlterField adds
-- company_branch, container_opt_branch and berth_no.
CREATE TABLE [dbo].[hman_edi] (
    [voyage] varchar(17) NULL,
    [callsign] varchar(35) NULL,
    [arrival_date] datetime NULL,
    [shedno] varchar(4) NULL,
    [origin_country] varchar(2) NULL,
    [doc_no] varchar(4) NULL,
    [delivery_place] varchar(5) NULL,
    [shipagent_code] varchar(17) NULL,
    [processing_indicator] varchar(2) NULL,
    [last_user] varchar(30) NULL,
    [last_update] datetime NULL,
    [seq_no] numeric(20, 0) NULL,
    [user_id] varchar(35) NULL,
    [transmitted_date] datetime NULL,
    [berth_date] smalldatetime NULL,
    [reference_no] varchar(13) NULL,
    [received_ctrn_no] varchar(17) NULL,
    [port_of_discharge] varchar(5) NULL,
    [message_function] varchar(2) NULL,
    [active_status] varchar(1) NULL,
    [company_tax_no] varchar(17) NULL,
    [container_opt_tax_id] varchar(17) NULL,
    [agent_code] varchar(13) NULL
)
GO

-- MMAN bills of lading, types and lengths from the typed DataSet hman_bl_edi. AlterField adds
-- applicant_detail, applicant_code, shipper/consignee/notify_branch, UCR, applicant_comtaxno,
-- applicant_branch, applicant_all_desc, shipping/consignee/notify_code, RedStatus, Dec_no and
-- label_status, _bkk, _lcb, _md, _ops, _b2b; MainMenu_Load adds container_opt_branch.
CREATE TABLE [dbo].[hman_bl_edi] (
    [bl_no] varchar(35) NULL,
    [callsign] varchar(35) NULL,
    [gwt] decimal(11, 3) NULL,
    [wt_unit] varchar(3) NULL,
    [arrival_date] datetime NULL,
    [measurement] decimal(14, 3) NULL,
    [measurement_unit] varchar(3) NULL,
    [delivery_place] varchar(5) NULL,
    [cargo_type] varchar(3) NULL,
    [cargo_movment] varchar(2) NULL,
    [shipper_country] varchar(3) NULL,
    [cnee_country] varchar(3) NULL,
    [notify_country] varchar(3) NULL,
    [no_of_pkg] decimal(8, 0) NULL,
    [pkg_unit] varchar(3) NULL,
    [shipagent_code] varchar(17) NULL,
    [seq_no] numeric(20, 0) NULL,
    [total_freight] decimal(12, 2) NULL,
    [currency_total_freight] varchar(3) NULL,
    [basic_freight] decimal(12, 2) NULL,
    [currency_basic_freight] varchar(3) NULL,
    [baf] decimal(12, 2) NULL,
    [currency_baf] varchar(3) NULL,
    [caf] decimal(12, 2) NULL,
    [currency_caf] varchar(3) NULL,
    [thc_charge] decimal(12, 2) NULL,
    [currency_thc] varchar(3) NULL,
    [cy_charge] decimal(12, 2) NULL,
    [currency_cy] varchar(3) NULL,
    [cfs_charge] decimal(16, 2) NULL,
    [currency_cfs] varchar(3) NULL,
    [shipper_detail] varchar(219) NULL,
    [cnee_detail] varchar(219) NULL,
    [notify_detail] varchar(219) NULL,
    [goods_desc] varchar(840) NULL,
    [marks_no] varchar(545) NULL,
    [msg_status] varchar(1) NULL,
    [pol] varchar(5) NULL,
    [priority_no] int NULL,
    [reference_no] varchar(13) NULL,
    [last_update] datetime NULL,
    [last_user] varchar(30) NULL,
    [port_of_discharge] varchar(5) NULL,
    [shed_no] varchar(4) NULL,
    [un_number] varchar(4) NULL,
    [voyage] varchar(17) NULL,
    [last_entry] varchar(1) NULL,
    [cancel_status] varchar(1) NULL,
    [imo_class] varchar(4) NULL,
    [tax_registration_no] varchar(17) NULL,
    [message_function] varchar(2) NULL,
    [active_status] varchar(1) NULL,
    [cnee_or_notify_party] varchar(2) NULL,
    [c_select_export] varchar(1) NULL,
    [reference_no_det] varchar(13) NULL,
    [received_ctrn_no] varchar(17) NULL,
    [cancel_desc] varchar(256) NULL,
    [agent_code] varchar(17) NULL,
    [mbl_no] varchar(35) NULL,
    [shipper_comtaxno] varchar(17) NULL,
    [consignee_comtaxno] varchar(17) NULL,
    [notify_comtaxno] varchar(17) NULL,
    [shipper_all_desc] varchar(512) NULL,
    [consignee_all_desc] varchar(512) NULL,
    [notify_all_desc] varchar(512) NULL
)
GO

-- MMAN containers per bill. AlterField adds container_status and rack_indicator.
CREATE TABLE [dbo].[hman_cont_det] (
    [reference_no] varchar(13) NULL,
    [shipagent_code] varchar(17) NULL,
    [voyage] varchar(17) NULL,
    [callsign] varchar(35) NULL,
    [arrival_date] datetime NULL,
    [item_no] int NULL,
    [seq_no] numeric(20, 0) NULL,
    [priority_no] int NULL,
    [bl_no] varchar(35) NULL,
    [container_no] varchar(17) NULL,
    [cargo_type] varchar(3) NULL,
    [imo_class] varchar(4) NULL,
    [un_no] varchar(4) NULL,
    [last_user] varchar(30) NULL,
    [last_update] datetime NULL,
    [last_entry] varchar(1) NULL,
    [active_status] varchar(1) NULL
)
GO

-- MMAN freight per bill (frmFreightCharge / frmMMAN.DeleteAndFreight); amounts as in hman_bl_edi.
CREATE TABLE [dbo].[hman_freight_det] (
    [reference_no] varchar(13) NULL,
    [voyage] varchar(17) NULL,
    [callsign] varchar(35) NULL,
    [arrival_date] datetime NULL,
    [bl_no] varchar(35) NULL,
    [seq_no] numeric(20, 0) NULL,
    [item_no] int NULL,
    [total_freight] decimal(12, 2) NULL,
    [currency_total_freight] varchar(3) NULL,
    [basic_freight] decimal(12, 2) NULL,
    [currency_basic_freight] varchar(3) NULL,
    [baf] decimal(12, 2) NULL,
    [currency_baf] varchar(3) NULL,
    [caf] decimal(12, 2) NULL,
    [currency_caf] varchar(3) NULL,
    [thc_charge] decimal(12, 2) NULL,
    [currency_thc] varchar(3) NULL,
    [cy_charge] decimal(12, 2) NULL,
    [currency_cy] varchar(3) NULL,
    [cfs_charge] decimal(16, 2) NULL,
    [currency_cfs] varchar(3) NULL,
    [last_user] varchar(30) NULL,
    [last_update] datetime NULL,
    [active_status] varchar(1) NULL
)
GO

-- CLIS header. AlterField adds shipagent_branch and berth_no.
CREATE TABLE [dbo].[baplie_edi] (
    [seq_no] numeric(20, 0) NULL,
    [reference_no] varchar(13) NULL,
    [received_ctrn_no] varchar(17) NULL,
    [processing_indicator] varchar(2) NULL,
    [voyage] varchar(17) NULL,
    [callsign] varchar(35) NULL,
    [arrival_date] datetime NULL,
    [port_of_discharge] varchar(5) NULL,
    [shipagent_code] varchar(17) NULL,
    [shipagent_tax_id] varchar(17) NULL,
    [edi_user_id] varchar(35) NULL,
    [last_user] varchar(30) NULL,
    [last_update] datetime NULL,
    [active_status] varchar(1) NULL
)
GO

-- CLIS containers (flat layout frmCLIS.ExportAndPortLookup, form MaxLength). gwt as AlterField alters it.
-- AlterField adds container_opt_tax_id, conrtainer_opt_branch, overlength_fore,
-- overlength_after, seal_no, commodity_name and label_status, _bkk, _lcb, _md, _ops, _b2b.
CREATE TABLE [dbo].[baplie_bl_edi] (
    [reference_no] varchar(13) NULL,
    [seq_no] numeric(20, 0) NULL,
    [priority_no] int NULL,
    [voyage] varchar(17) NULL,
    [callsign] varchar(35) NULL,
    [arrival_date] datetime NULL,
    [bl_no] varchar(35) NULL,
    [container_no] varchar(17) NULL,
    [pol] varchar(5) NULL,
    [original_pol] varchar(5) NULL,
    [pod] varchar(5) NULL,
    [delivery_place] varchar(5) NULL,
    [receipt_place] varchar(5) NULL,
    [shed_number] varchar(4) NULL,
    [transit_pod] varchar(5) NULL,
    [final_port] varchar(5) NULL,
    [stowage_position] varchar(7) NULL,
    [second_vessel_callsign] varchar(35) NULL,
    [second_voyage_no] varchar(17) NULL,
    [container_sizetype] varchar(4) NULL,
    [container_action] varchar(2) NULL,
    [container_status_seq] varchar(3) NULL,
    [status] varchar(3) NULL,
    [container_type] varchar(2) NULL,
    [container_material] varchar(1) NULL,
    [reefer_temperature] varchar(5) NULL,
    [msg_status] varchar(1) NULL,
    [overheight] varchar(3) NULL,
    [overlength] varchar(3) NULL,
    [overwidth_right] varchar(3) NULL,
    [overwidth_left] varchar(3) NULL,
    [un_number] varchar(4) NULL,
    [imo_class] varchar(4) NULL,
    [gwt] decimal(16, 6) NULL,
    [wt_unit] varchar(3) NULL,
    [freetext_remark] varchar(512) NULL,
    [container_length] varchar(10) NULL,
    [container_height] varchar(10) NULL,
    [container_weight] varchar(14) NULL,
    [container_size] varchar(2) NULL,
    [cnee_name] varchar(35) NULL,
    [last_user] varchar(30) NULL,
    [last_update] datetime NULL,
    [last_entry] varchar(1) NULL,
    [active_status] varchar(1) NULL
)
GO

-- Cancel manifest (frmCancel). AlterField adds company_branch, shipagent_branch,
-- container_opt_branch, container_no, reference_m, Berth_no and status_send, _bkk, _lcb, _md,
-- _ops, _b2b.
CREATE TABLE [dbo].[cancel_edi] (
    [seq_no] numeric(20, 0) NULL,
    [reference_no] varchar(13) NULL,
    [document_type] varchar(10) NULL,
    [callsign] varchar(35) NULL,
    [voyage] varchar(17) NULL,
    [arrival_date] datetime NULL,
    [received_ctrn_no] varchar(17) NULL,
    [port_of_discharge] varchar(5) NULL,
    [company_tax_no] varchar(17) NULL,
    [shipagent_tax_id] varchar(17) NULL,
    [container_opt_tax_id] varchar(17) NULL,
    [mbl_no] varchar(35) NULL,
    [user_id] varchar(35) NULL,
    [transmitted_date] datetime NULL
)
GO

-- ===== Send / receive ======================================================================

-- One row per document and department (SendReceive, receive). AlterField adds DepartID.
CREATE TABLE [dbo].[response_file] (
    [seq_no] int NULL,
    [file_name] varchar(255) NULL,
    [file_date] datetime NULL,
    [file_status] varchar(1) NULL,
    [doc_no] varchar(35) NULL,
    [doc_type] varchar(3) NULL,
    [reference_no] varchar(35) NULL
)
GO

-- Answer messages (receive). seq_no is text (max(CAST(seq_no AS Int))). AlterField adds
-- DepartID (and the in_Response index over it).
CREATE TABLE [dbo].[response_msg] (
    [seq_no] varchar(10) NULL,
    [file_name] varchar(255) NULL,
    [created_date] datetime NULL,
    [doc_no] varchar(35) NULL,
    [doc_type] varchar(3) NULL,
    [port_code] varchar(5) NULL,
    [item_no] int NULL,
    [msg_code] varchar(35) NULL,
    [msg_desc] varchar(1000) NULL,
    [msg_status] varchar(1) NULL,
    [response_no] varchar(35) NULL,
    [reference_no] varchar(35) NULL,
    [receive_ctrn_no] varchar(35) NULL
)
GO

-- Schema errors from the answer text files (SendReceive.ReceiveResponses, Track_ErrSchema).
CREATE TABLE [dbo].[err_msg] (
    [Transaction_No] varchar(35) NULL,
    [Reference_No] varchar(35) NULL,
    [Error_Type] varchar(35) NULL,
    [Error_Item] varchar(255) NULL,
    [ErrorDate] datetime NULL,
    [Error_Description] varchar(1000) NULL
)
GO

-- Audit database table (dw_auditlog, SendReceive.AuditAndPreManifest with AudiFg 'D'); written by the gateway.
CREATE TABLE [dbo].[tblAudilog] (
    [ID] bigint IDENTITY(1,1) NOT NULL,
    [MailBox] varchar(10) NULL,
    [ActionDate] datetime NULL,
    [Status] varchar(35) NULL,
    [FileName] varchar(255) NULL,
    [Refno] varchar(35) NULL,
    [Action] varchar(50) NULL,
    CONSTRAINT [PK_tblAudilog] PRIMARY KEY ([ID])
)
GO

-- Read by SendReceive.PathsAndSend Setdata_detail (lst_cancel ItemChecked); nothing writes them.
CREATE TABLE [dbo].[tblPreArrivalDetail] (
    [ReferenceNo] varchar(35) NULL,
    [MasterAirwaybill] varchar(35) NULL,
    [HouseAirwaybill] varchar(35) NULL,
    [ShipperName] varchar(255) NULL,
    [ConsigneeName] varchar(255) NULL,
    [ResStatus] varchar(1) NULL,
    [Category] varchar(1) NULL
)
GO

CREATE TABLE [dbo].[tblPreArrivalItem] (
    [ReferenceNo] varchar(35) NULL,
    [HAWB] varchar(35) NULL
)
GO
