Option Strict Off
Option Explicit On

'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("hman_bl_edi"),  _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet")>  _
Partial Public Class hman_bl_edi
    Inherits Global.System.Data.DataSet
    
    Private tablehman_bl_edi As hman_bl_ediDataTable
    
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, false)
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("hman_bl_edi")) Is Nothing) Then
                MyBase.Tables.Add(New hman_bl_ediDataTable(ds.Tables("hman_bl_edi")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
        End If
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property _hman_bl_edi() As hman_bl_ediDataTable
        Get
            Return Me.tablehman_bl_edi
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.BrowsableAttribute(true),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set
            Me._schemaSerializationMode = value
        End Set
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        Dim cln As hman_bl_edi = CType(MyBase.Clone,hman_bl_edi)
        cln.InitVars
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("hman_bl_edi")) Is Nothing) Then
                MyBase.Tables.Add(New hman_bl_ediDataTable(ds.Tables("hman_bl_edi")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXml(reader)
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Friend Overloads Sub InitVars()
        Me.InitVars(true)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.tablehman_bl_edi = CType(MyBase.Tables("hman_bl_edi"),hman_bl_ediDataTable)
        If (initTable = true) Then
            If (Not (Me.tablehman_bl_edi) Is Nothing) Then
                Me.tablehman_bl_edi.InitVars
            End If
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Sub InitClass()
        Me.DataSetName = "hman_bl_edi"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/hman_bl_edi.xsd"
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.tablehman_bl_edi = New hman_bl_ediDataTable()
        MyBase.Tables.Add(Me.tablehman_bl_edi)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Function ShouldSerialize_hman_bl_edi() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        Dim ds As hman_bl_edi = New hman_bl_edi()
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
        Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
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
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Delegate Sub hman_bl_ediRowChangeEventHandler(ByVal sender As Object, ByVal e As hman_bl_ediRowChangeEvent)
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class hman_bl_ediDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnbl_no As Global.System.Data.DataColumn
        
        Private columncallsign As Global.System.Data.DataColumn
        
        Private columngwt As Global.System.Data.DataColumn
        
        Private columnwt_unit As Global.System.Data.DataColumn
        
        Private columnarrival_date As Global.System.Data.DataColumn
        
        Private columnmeasurement As Global.System.Data.DataColumn
        
        Private columnmeasurement_unit As Global.System.Data.DataColumn
        
        Private columndelivery_place As Global.System.Data.DataColumn
        
        Private columncargo_type As Global.System.Data.DataColumn
        
        Private columncargo_movment As Global.System.Data.DataColumn
        
        Private columnshipper_country As Global.System.Data.DataColumn
        
        Private columncnee_country As Global.System.Data.DataColumn
        
        Private columnnotify_country As Global.System.Data.DataColumn
        
        Private columnno_of_pkg As Global.System.Data.DataColumn
        
        Private columnpkg_unit As Global.System.Data.DataColumn
        
        Private columnshipagent_code As Global.System.Data.DataColumn
        
        Private columnseq_no As Global.System.Data.DataColumn
        
        Private columntotal_freight As Global.System.Data.DataColumn
        
        Private columncurrency_total_freight As Global.System.Data.DataColumn
        
        Private columnbasic_freight As Global.System.Data.DataColumn
        
        Private columncurrency_basic_freight As Global.System.Data.DataColumn
        
        Private columnbaf As Global.System.Data.DataColumn
        
        Private columncurrency_baf As Global.System.Data.DataColumn
        
        Private columncaf As Global.System.Data.DataColumn
        
        Private columncurrency_caf As Global.System.Data.DataColumn
        
        Private columnthc_charge As Global.System.Data.DataColumn
        
        Private columncurrency_thc As Global.System.Data.DataColumn
        
        Private columncy_charge As Global.System.Data.DataColumn
        
        Private columncurrency_cy As Global.System.Data.DataColumn
        
        Private columncfs_charge As Global.System.Data.DataColumn
        
        Private columncurrency_cfs As Global.System.Data.DataColumn
        
        Private columnshipper_detail As Global.System.Data.DataColumn
        
        Private columncnee_detail As Global.System.Data.DataColumn
        
        Private columnnotify_detail As Global.System.Data.DataColumn
        
        Private columngoods_desc As Global.System.Data.DataColumn
        
        Private columnmarks_no As Global.System.Data.DataColumn
        
        Private columnmsg_status As Global.System.Data.DataColumn
        
        Private columnpol As Global.System.Data.DataColumn
        
        Private columnpriority_no As Global.System.Data.DataColumn
        
        Private columnreference_no As Global.System.Data.DataColumn
        
        Private columnlast_update As Global.System.Data.DataColumn
        
        Private columnlast_user As Global.System.Data.DataColumn
        
        Private columnport_of_discharge As Global.System.Data.DataColumn
        
        Private columnshed_no As Global.System.Data.DataColumn
        
        Private columnun_number As Global.System.Data.DataColumn
        
        Private columnvoyage As Global.System.Data.DataColumn
        
        Private columnlast_entry As Global.System.Data.DataColumn
        
        Private columncancel_status As Global.System.Data.DataColumn
        
        Private columnimo_class As Global.System.Data.DataColumn
        
        Private columntax_registration_no As Global.System.Data.DataColumn
        
        Private columnmessage_function As Global.System.Data.DataColumn
        
        Private columnactive_status As Global.System.Data.DataColumn
        
        Private columncnee_or_notify_party As Global.System.Data.DataColumn
        
        Private columnc_select_export As Global.System.Data.DataColumn
        
        Private columnreference_no_det As Global.System.Data.DataColumn
        
        Private columnreceived_ctrn_no As Global.System.Data.DataColumn
        
        Private columncancel_desc As Global.System.Data.DataColumn
        
        Private columnlabel_status As Global.System.Data.DataColumn
        
        Private columnagent_code As Global.System.Data.DataColumn
        
        Private columnmbl_no As Global.System.Data.DataColumn
        
        Private columnshipper_comtaxno As Global.System.Data.DataColumn
        
        Private columnconsignee_comtaxno As Global.System.Data.DataColumn
        
        Private columnnotify_comtaxno As Global.System.Data.DataColumn
        
        Private columnshipper_all_desc As Global.System.Data.DataColumn
        
        Private columnconsignee_all_desc As Global.System.Data.DataColumn
        
        Private columnnotify_all_desc As Global.System.Data.DataColumn
        
        Private columnshipper_branch As Global.System.Data.DataColumn
        
        Private columnconsignee_branch As Global.System.Data.DataColumn
        
        Private columnnotify_branch As Global.System.Data.DataColumn
        
        Private columnUCR As Global.System.Data.DataColumn
        
        Private columnapplicant_comtaxno As Global.System.Data.DataColumn
        
        Private columnapplicant_branch As Global.System.Data.DataColumn
        
        Private columncontainer_opt_branch As Global.System.Data.DataColumn
        
        Private columnapplicant_all_desc As Global.System.Data.DataColumn
        
        Private columnapplicant_code As Global.System.Data.DataColumn
        
        Private columnshipping_code As Global.System.Data.DataColumn
        
        Private columnconsignee_code As Global.System.Data.DataColumn
        
        Private columnnotify_code As Global.System.Data.DataColumn
        
        Private columnlabel_status_bkk As Global.System.Data.DataColumn
        
        Private columnlabel_status_lcb As Global.System.Data.DataColumn
        
        Private columnlabel_status_md As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "hman_bl_edi"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property bl_noColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnbl_no
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property callsignColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncallsign
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property gwtColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columngwt
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property wt_unitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnwt_unit
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property arrival_dateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnarrival_date
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property measurementColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnmeasurement
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property measurement_unitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnmeasurement_unit
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property delivery_placeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columndelivery_place
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property cargo_typeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncargo_type
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property cargo_movmentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncargo_movment
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property shipper_countryColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnshipper_country
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property cnee_countryColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncnee_country
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property notify_countryColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnnotify_country
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property no_of_pkgColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnno_of_pkg
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property pkg_unitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnpkg_unit
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property shipagent_codeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnshipagent_code
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property seq_noColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnseq_no
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property total_freightColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columntotal_freight
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property currency_total_freightColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncurrency_total_freight
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property basic_freightColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnbasic_freight
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property currency_basic_freightColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncurrency_basic_freight
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property bafColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnbaf
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property currency_bafColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncurrency_baf
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property cafColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncaf
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property currency_cafColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncurrency_caf
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property thc_chargeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnthc_charge
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property currency_thcColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncurrency_thc
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property cy_chargeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncy_charge
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property currency_cyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncurrency_cy
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property cfs_chargeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncfs_charge
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property currency_cfsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncurrency_cfs
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property shipper_detailColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnshipper_detail
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property cnee_detailColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncnee_detail
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property notify_detailColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnnotify_detail
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property goods_descColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columngoods_desc
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property marks_noColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnmarks_no
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property msg_statusColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnmsg_status
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property polColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnpol
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property priority_noColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnpriority_no
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property reference_noColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnreference_no
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property last_updateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnlast_update
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property last_userColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnlast_user
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property port_of_dischargeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnport_of_discharge
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property shed_noColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnshed_no
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property un_numberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnun_number
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property voyageColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnvoyage
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property last_entryColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnlast_entry
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property cancel_statusColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncancel_status
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property imo_classColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnimo_class
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property tax_registration_noColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columntax_registration_no
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property message_functionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnmessage_function
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property active_statusColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnactive_status
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property cnee_or_notify_partyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncnee_or_notify_party
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property c_select_exportColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnc_select_export
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property reference_no_detColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnreference_no_det
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property received_ctrn_noColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnreceived_ctrn_no
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property cancel_descColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncancel_desc
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property label_statusColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnlabel_status
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property agent_codeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnagent_code
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property mbl_noColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnmbl_no
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property shipper_comtaxnoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnshipper_comtaxno
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property consignee_comtaxnoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnconsignee_comtaxno
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property notify_comtaxnoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnnotify_comtaxno
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property shipper_all_descColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnshipper_all_desc
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property consignee_all_descColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnconsignee_all_desc
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property notify_all_descColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnnotify_all_desc
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property shipper_branchColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnshipper_branch
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property consignee_branchColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnconsignee_branch
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property notify_branchColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnnotify_branch
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property UCRColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUCR
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property applicant_comtaxnoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnapplicant_comtaxno
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property applicant_branchColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnapplicant_branch
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property container_opt_branchColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncontainer_opt_branch
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property applicant_all_descColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnapplicant_all_desc
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property applicant_codeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnapplicant_code
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property shipping_codeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnshipping_code
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property consignee_codeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnconsignee_code
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property notify_codeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnnotify_code
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property label_status_bkkColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnlabel_status_bkk
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property label_status_lcbColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnlabel_status_lcb
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property label_status_mdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnlabel_status_md
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnbl_no = MyBase.Columns("bl_no")
            Me.columncallsign = MyBase.Columns("callsign")
            Me.columngwt = MyBase.Columns("gwt")
            Me.columnwt_unit = MyBase.Columns("wt_unit")
            Me.columnarrival_date = MyBase.Columns("arrival_date")
            Me.columnmeasurement = MyBase.Columns("measurement")
            Me.columnmeasurement_unit = MyBase.Columns("measurement_unit")
            Me.columndelivery_place = MyBase.Columns("delivery_place")
            Me.columncargo_type = MyBase.Columns("cargo_type")
            Me.columncargo_movment = MyBase.Columns("cargo_movment")
            Me.columnshipper_country = MyBase.Columns("shipper_country")
            Me.columncnee_country = MyBase.Columns("cnee_country")
            Me.columnnotify_country = MyBase.Columns("notify_country")
            Me.columnno_of_pkg = MyBase.Columns("no_of_pkg")
            Me.columnpkg_unit = MyBase.Columns("pkg_unit")
            Me.columnshipagent_code = MyBase.Columns("shipagent_code")
            Me.columnseq_no = MyBase.Columns("seq_no")
            Me.columntotal_freight = MyBase.Columns("total_freight")
            Me.columncurrency_total_freight = MyBase.Columns("currency_total_freight")
            Me.columnbasic_freight = MyBase.Columns("basic_freight")
            Me.columncurrency_basic_freight = MyBase.Columns("currency_basic_freight")
            Me.columnbaf = MyBase.Columns("baf")
            Me.columncurrency_baf = MyBase.Columns("currency_baf")
            Me.columncaf = MyBase.Columns("caf")
            Me.columncurrency_caf = MyBase.Columns("currency_caf")
            Me.columnthc_charge = MyBase.Columns("thc_charge")
            Me.columncurrency_thc = MyBase.Columns("currency_thc")
            Me.columncy_charge = MyBase.Columns("cy_charge")
            Me.columncurrency_cy = MyBase.Columns("currency_cy")
            Me.columncfs_charge = MyBase.Columns("cfs_charge")
            Me.columncurrency_cfs = MyBase.Columns("currency_cfs")
            Me.columnshipper_detail = MyBase.Columns("shipper_detail")
            Me.columncnee_detail = MyBase.Columns("cnee_detail")
            Me.columnnotify_detail = MyBase.Columns("notify_detail")
            Me.columngoods_desc = MyBase.Columns("goods_desc")
            Me.columnmarks_no = MyBase.Columns("marks_no")
            Me.columnmsg_status = MyBase.Columns("msg_status")
            Me.columnpol = MyBase.Columns("pol")
            Me.columnpriority_no = MyBase.Columns("priority_no")
            Me.columnreference_no = MyBase.Columns("reference_no")
            Me.columnlast_update = MyBase.Columns("last_update")
            Me.columnlast_user = MyBase.Columns("last_user")
            Me.columnport_of_discharge = MyBase.Columns("port_of_discharge")
            Me.columnshed_no = MyBase.Columns("shed_no")
            Me.columnun_number = MyBase.Columns("un_number")
            Me.columnvoyage = MyBase.Columns("voyage")
            Me.columnlast_entry = MyBase.Columns("last_entry")
            Me.columncancel_status = MyBase.Columns("cancel_status")
            Me.columnimo_class = MyBase.Columns("imo_class")
            Me.columntax_registration_no = MyBase.Columns("tax_registration_no")
            Me.columnmessage_function = MyBase.Columns("message_function")
            Me.columnactive_status = MyBase.Columns("active_status")
            Me.columncnee_or_notify_party = MyBase.Columns("cnee_or_notify_party")
            Me.columnc_select_export = MyBase.Columns("c_select_export")
            Me.columnreference_no_det = MyBase.Columns("reference_no_det")
            Me.columnreceived_ctrn_no = MyBase.Columns("received_ctrn_no")
            Me.columncancel_desc = MyBase.Columns("cancel_desc")
            Me.columnlabel_status = MyBase.Columns("label_status")
            Me.columnagent_code = MyBase.Columns("agent_code")
            Me.columnmbl_no = MyBase.Columns("mbl_no")
            Me.columnshipper_comtaxno = MyBase.Columns("shipper_comtaxno")
            Me.columnconsignee_comtaxno = MyBase.Columns("consignee_comtaxno")
            Me.columnnotify_comtaxno = MyBase.Columns("notify_comtaxno")
            Me.columnshipper_all_desc = MyBase.Columns("shipper_all_desc")
            Me.columnconsignee_all_desc = MyBase.Columns("consignee_all_desc")
            Me.columnnotify_all_desc = MyBase.Columns("notify_all_desc")
            Me.columnshipper_branch = MyBase.Columns("shipper_branch")
            Me.columnconsignee_branch = MyBase.Columns("consignee_branch")
            Me.columnnotify_branch = MyBase.Columns("notify_branch")
            Me.columnUCR = MyBase.Columns("UCR")
            Me.columnapplicant_comtaxno = MyBase.Columns("applicant_comtaxno")
            Me.columnapplicant_branch = MyBase.Columns("applicant_branch")
            Me.columncontainer_opt_branch = MyBase.Columns("container_opt_branch")
            Me.columnapplicant_all_desc = MyBase.Columns("applicant_all_desc")
            Me.columnapplicant_code = MyBase.Columns("applicant_code")
            Me.columnshipping_code = MyBase.Columns("shipping_code")
            Me.columnconsignee_code = MyBase.Columns("consignee_code")
            Me.columnnotify_code = MyBase.Columns("notify_code")
            Me.columnlabel_status_bkk = MyBase.Columns("label_status_bkk")
            Me.columnlabel_status_lcb = MyBase.Columns("label_status_lcb")
            Me.columnlabel_status_md = MyBase.Columns("label_status_md")
        End Sub
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event hman_bl_ediRowChanging As hman_bl_ediRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event hman_bl_ediRowChanged As hman_bl_ediRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event hman_bl_ediRowDeleting As hman_bl_ediRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event hman_bl_ediRowDeleted As hman_bl_ediRowChangeEventHandler
        
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Class hman_bl_ediRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As hman_bl_ediRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New(ByVal row As hman_bl_ediRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Row() As hman_bl_ediRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
End Class
