Partial Public Class hman_bl_edi
    Inherits Global.System.Data.DataSet
    
    Partial Public Class hman_bl_ediDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitClass()
            Me.columnbl_no = New Global.System.Data.DataColumn("bl_no", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnbl_no)
            Me.columncallsign = New Global.System.Data.DataColumn("callsign", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncallsign)
            Me.columngwt = New Global.System.Data.DataColumn("gwt", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columngwt)
            Me.columnwt_unit = New Global.System.Data.DataColumn("wt_unit", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnwt_unit)
            Me.columnarrival_date = New Global.System.Data.DataColumn("arrival_date", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnarrival_date)
            Me.columnmeasurement = New Global.System.Data.DataColumn("measurement", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnmeasurement)
            Me.columnmeasurement_unit = New Global.System.Data.DataColumn("measurement_unit", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnmeasurement_unit)
            Me.columndelivery_place = New Global.System.Data.DataColumn("delivery_place", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columndelivery_place)
            Me.columncargo_type = New Global.System.Data.DataColumn("cargo_type", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncargo_type)
            Me.columncargo_movment = New Global.System.Data.DataColumn("cargo_movment", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncargo_movment)
            Me.columnshipper_country = New Global.System.Data.DataColumn("shipper_country", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnshipper_country)
            Me.columncnee_country = New Global.System.Data.DataColumn("cnee_country", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncnee_country)
            Me.columnnotify_country = New Global.System.Data.DataColumn("notify_country", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnnotify_country)
            Me.columnno_of_pkg = New Global.System.Data.DataColumn("no_of_pkg", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnno_of_pkg)
            Me.columnpkg_unit = New Global.System.Data.DataColumn("pkg_unit", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpkg_unit)
            Me.columnshipagent_code = New Global.System.Data.DataColumn("shipagent_code", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnshipagent_code)
            Me.columnseq_no = New Global.System.Data.DataColumn("seq_no", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnseq_no)
            Me.columntotal_freight = New Global.System.Data.DataColumn("total_freight", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntotal_freight)
            Me.columncurrency_total_freight = New Global.System.Data.DataColumn("currency_total_freight", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncurrency_total_freight)
            Me.columnbasic_freight = New Global.System.Data.DataColumn("basic_freight", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnbasic_freight)
            Me.columncurrency_basic_freight = New Global.System.Data.DataColumn("currency_basic_freight", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncurrency_basic_freight)
            Me.columnbaf = New Global.System.Data.DataColumn("baf", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnbaf)
            Me.columncurrency_baf = New Global.System.Data.DataColumn("currency_baf", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncurrency_baf)
            Me.columncaf = New Global.System.Data.DataColumn("caf", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncaf)
            Me.columncurrency_caf = New Global.System.Data.DataColumn("currency_caf", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncurrency_caf)
            Me.columnthc_charge = New Global.System.Data.DataColumn("thc_charge", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnthc_charge)
            Me.columncurrency_thc = New Global.System.Data.DataColumn("currency_thc", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncurrency_thc)
            Me.columncy_charge = New Global.System.Data.DataColumn("cy_charge", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncy_charge)
            Me.columncurrency_cy = New Global.System.Data.DataColumn("currency_cy", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncurrency_cy)
            Me.columncfs_charge = New Global.System.Data.DataColumn("cfs_charge", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncfs_charge)
            Me.columncurrency_cfs = New Global.System.Data.DataColumn("currency_cfs", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncurrency_cfs)
            Me.columnshipper_detail = New Global.System.Data.DataColumn("shipper_detail", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnshipper_detail)
            Me.columncnee_detail = New Global.System.Data.DataColumn("cnee_detail", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncnee_detail)
            Me.columnnotify_detail = New Global.System.Data.DataColumn("notify_detail", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnnotify_detail)
            Me.columngoods_desc = New Global.System.Data.DataColumn("goods_desc", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columngoods_desc)
            Me.columnmarks_no = New Global.System.Data.DataColumn("marks_no", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnmarks_no)
            Me.columnmsg_status = New Global.System.Data.DataColumn("msg_status", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnmsg_status)
            Me.columnpol = New Global.System.Data.DataColumn("pol", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpol)
            Me.columnpriority_no = New Global.System.Data.DataColumn("priority_no", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnpriority_no)
            Me.columnreference_no = New Global.System.Data.DataColumn("reference_no", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnreference_no)
            Me.columnlast_update = New Global.System.Data.DataColumn("last_update", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnlast_update)
            Me.columnlast_user = New Global.System.Data.DataColumn("last_user", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnlast_user)
            Me.columnport_of_discharge = New Global.System.Data.DataColumn("port_of_discharge", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnport_of_discharge)
            Me.columnshed_no = New Global.System.Data.DataColumn("shed_no", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnshed_no)
            Me.columnun_number = New Global.System.Data.DataColumn("un_number", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnun_number)
            Me.columnvoyage = New Global.System.Data.DataColumn("voyage", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnvoyage)
            Me.columnlast_entry = New Global.System.Data.DataColumn("last_entry", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnlast_entry)
            Me.columncancel_status = New Global.System.Data.DataColumn("cancel_status", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncancel_status)
            Me.columnimo_class = New Global.System.Data.DataColumn("imo_class", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnimo_class)
            Me.columntax_registration_no = New Global.System.Data.DataColumn("tax_registration_no", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columntax_registration_no)
            Me.columnmessage_function = New Global.System.Data.DataColumn("message_function", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnmessage_function)
            Me.columnactive_status = New Global.System.Data.DataColumn("active_status", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnactive_status)
            Me.columncnee_or_notify_party = New Global.System.Data.DataColumn("cnee_or_notify_party", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncnee_or_notify_party)
            Me.columnc_select_export = New Global.System.Data.DataColumn("c_select_export", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnc_select_export)
            Me.columnreference_no_det = New Global.System.Data.DataColumn("reference_no_det", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnreference_no_det)
            Me.columnreceived_ctrn_no = New Global.System.Data.DataColumn("received_ctrn_no", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnreceived_ctrn_no)
            Me.columncancel_desc = New Global.System.Data.DataColumn("cancel_desc", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncancel_desc)
            Me.columnlabel_status = New Global.System.Data.DataColumn("label_status", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnlabel_status)
            Me.columnagent_code = New Global.System.Data.DataColumn("agent_code", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnagent_code)
            Me.columnmbl_no = New Global.System.Data.DataColumn("mbl_no", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnmbl_no)
            Me.columnshipper_comtaxno = New Global.System.Data.DataColumn("shipper_comtaxno", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnshipper_comtaxno)
            Me.columnconsignee_comtaxno = New Global.System.Data.DataColumn("consignee_comtaxno", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnconsignee_comtaxno)
            Me.columnnotify_comtaxno = New Global.System.Data.DataColumn("notify_comtaxno", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnnotify_comtaxno)
            Me.columnshipper_all_desc = New Global.System.Data.DataColumn("shipper_all_desc", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnshipper_all_desc)
            Me.columnconsignee_all_desc = New Global.System.Data.DataColumn("consignee_all_desc", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnconsignee_all_desc)
            Me.columnnotify_all_desc = New Global.System.Data.DataColumn("notify_all_desc", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnnotify_all_desc)
            Me.columnshipper_branch = New Global.System.Data.DataColumn("shipper_branch", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnshipper_branch)
            Me.columnconsignee_branch = New Global.System.Data.DataColumn("consignee_branch", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnconsignee_branch)
            Me.columnnotify_branch = New Global.System.Data.DataColumn("notify_branch", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnnotify_branch)
            Me.columnUCR = New Global.System.Data.DataColumn("UCR", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUCR)
            Me.columnapplicant_comtaxno = New Global.System.Data.DataColumn("applicant_comtaxno", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnapplicant_comtaxno)
            Me.columnapplicant_branch = New Global.System.Data.DataColumn("applicant_branch", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnapplicant_branch)
            Me.columncontainer_opt_branch = New Global.System.Data.DataColumn("container_opt_branch", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncontainer_opt_branch)
            Me.columnapplicant_all_desc = New Global.System.Data.DataColumn("applicant_all_desc", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnapplicant_all_desc)
            Me.columnapplicant_code = New Global.System.Data.DataColumn("applicant_code", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnapplicant_code)
            Me.columnshipping_code = New Global.System.Data.DataColumn("shipping_code", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnshipping_code)
            Me.columnconsignee_code = New Global.System.Data.DataColumn("consignee_code", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnconsignee_code)
            Me.columnnotify_code = New Global.System.Data.DataColumn("notify_code", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnnotify_code)
            Me.columnlabel_status_bkk = New Global.System.Data.DataColumn("label_status_bkk", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnlabel_status_bkk)
            Me.columnlabel_status_lcb = New Global.System.Data.DataColumn("label_status_lcb", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnlabel_status_lcb)
            Me.columnlabel_status_md = New Global.System.Data.DataColumn("label_status_md", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnlabel_status_md)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnbl_no, Me.columncallsign, Me.columnseq_no, Me.columnpriority_no, Me.columnreference_no, Me.columnvoyage, Me.columnactive_status}, true))
            Me.columnbl_no.AllowDBNull = false
            Me.columnbl_no.MaxLength = 35
            Me.columncallsign.AllowDBNull = false
            Me.columncallsign.MaxLength = 35
            Me.columnwt_unit.MaxLength = 3
            Me.columnarrival_date.AllowDBNull = false
            Me.columnmeasurement_unit.MaxLength = 3
            Me.columndelivery_place.MaxLength = 5
            Me.columncargo_type.MaxLength = 3
            Me.columncargo_movment.MaxLength = 2
            Me.columnshipper_country.MaxLength = 3
            Me.columncnee_country.MaxLength = 3
            Me.columnnotify_country.MaxLength = 3
            Me.columnpkg_unit.MaxLength = 3
            Me.columnshipagent_code.MaxLength = 17
            Me.columnseq_no.AllowDBNull = false
            Me.columncurrency_total_freight.MaxLength = 3
            Me.columncurrency_basic_freight.MaxLength = 3
            Me.columncurrency_baf.MaxLength = 3
            Me.columncurrency_caf.MaxLength = 3
            Me.columncurrency_thc.MaxLength = 3
            Me.columncurrency_cy.MaxLength = 3
            Me.columncurrency_cfs.MaxLength = 3
            Me.columnshipper_detail.MaxLength = 219
            Me.columncnee_detail.MaxLength = 219
            Me.columnnotify_detail.MaxLength = 219
            Me.columngoods_desc.MaxLength = 840
            Me.columnmarks_no.MaxLength = 545
            Me.columnmsg_status.MaxLength = 1
            Me.columnpol.MaxLength = 5
            Me.columnpriority_no.AllowDBNull = false
            Me.columnreference_no.AllowDBNull = false
            Me.columnreference_no.MaxLength = 13
            Me.columnlast_user.MaxLength = 30
            Me.columnport_of_discharge.MaxLength = 5
            Me.columnshed_no.MaxLength = 4
            Me.columnun_number.MaxLength = 4
            Me.columnvoyage.AllowDBNull = false
            Me.columnvoyage.MaxLength = 17
            Me.columnlast_entry.MaxLength = 1
            Me.columncancel_status.MaxLength = 1
            Me.columnimo_class.MaxLength = 4
            Me.columntax_registration_no.MaxLength = 17
            Me.columnmessage_function.MaxLength = 2
            Me.columnactive_status.AllowDBNull = false
            Me.columnactive_status.MaxLength = 1
            Me.columncnee_or_notify_party.MaxLength = 2
            Me.columnc_select_export.MaxLength = 1
            Me.columnreference_no_det.MaxLength = 13
            Me.columnreceived_ctrn_no.MaxLength = 17
            Me.columncancel_desc.MaxLength = 256
            Me.columnlabel_status.MaxLength = 1
            Me.columnagent_code.MaxLength = 17
            Me.columnmbl_no.MaxLength = 35
            Me.columnshipper_comtaxno.MaxLength = 17
            Me.columnconsignee_comtaxno.MaxLength = 17
            Me.columnnotify_comtaxno.MaxLength = 17
            Me.columnshipper_all_desc.MaxLength = 512
            Me.columnconsignee_all_desc.MaxLength = 512
            Me.columnnotify_all_desc.MaxLength = 512
            Me.columnshipper_branch.MaxLength = 6
            Me.columnconsignee_branch.MaxLength = 6
            Me.columnnotify_branch.MaxLength = 6
            Me.columnUCR.MaxLength = 35
            Me.columnapplicant_comtaxno.MaxLength = 17
            Me.columnapplicant_branch.MaxLength = 6
            Me.columncontainer_opt_branch.MaxLength = 512
            Me.columnapplicant_all_desc.MaxLength = 512
            Me.columnapplicant_code.MaxLength = 10
            Me.columnshipping_code.MaxLength = 10
            Me.columnconsignee_code.MaxLength = 10
            Me.columnnotify_code.MaxLength = 10
            Me.columnlabel_status_bkk.MaxLength = 1
            Me.columnlabel_status_lcb.MaxLength = 1
            Me.columnlabel_status_md.MaxLength = 1
            Me.ExtendedProperties.Add("Generator_TablePropName", "_hman_bl_edi")
            Me.ExtendedProperties.Add("Generator_UserTableName", "hman_bl_edi")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function Newhman_bl_ediRow() As hman_bl_ediRow
            Return CType(Me.NewRow,hman_bl_ediRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New hman_bl_ediRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(hman_bl_ediRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent hman_bl_ediRowChanged(Me, New hman_bl_ediRowChangeEvent(CType(e.Row,hman_bl_ediRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent hman_bl_ediRowChanging(Me, New hman_bl_ediRowChangeEvent(CType(e.Row,hman_bl_ediRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent hman_bl_ediRowDeleted(Me, New hman_bl_ediRowChangeEvent(CType(e.Row,hman_bl_ediRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent hman_bl_ediRowDeleting(Me, New hman_bl_ediRowChangeEvent(CType(e.Row,hman_bl_ediRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub Removehman_bl_ediRow(ByVal row As hman_bl_ediRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As hman_bl_edi = New hman_bl_edi()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "hman_bl_ediDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                        
                    Loop
                Finally
                    If (Not (s1) Is Nothing) Then
                        s1.Close
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close
                    End If
                End Try
            End If
            xs.Add(dsSchema)
            Return type
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class hman_bl_ediRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablehman_bl_edi = CType(Me.Table,hman_bl_ediDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property bl_no() As String
            Get
                Return CType(Me(Me.tablehman_bl_edi.bl_noColumn),String)
            End Get
            Set
                Me(Me.tablehman_bl_edi.bl_noColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property callsign() As String
            Get
                Return CType(Me(Me.tablehman_bl_edi.callsignColumn),String)
            End Get
            Set
                Me(Me.tablehman_bl_edi.callsignColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property gwt() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.gwtColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'gwt' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.gwtColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property wt_unit() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.wt_unitColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'wt_unit' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.wt_unitColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property arrival_date() As Date
            Get
                Return CType(Me(Me.tablehman_bl_edi.arrival_dateColumn),Date)
            End Get
            Set
                Me(Me.tablehman_bl_edi.arrival_dateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property measurement() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.measurementColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'measurement' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.measurementColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
