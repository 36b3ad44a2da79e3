Option Strict Off
Option Explicit On

Partial Public Class hman_bl_edi
    Inherits Global.System.Data.DataSet
    
    Partial Public Class hman_bl_ediRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property measurement_unit() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.measurement_unitColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'measurement_unit' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.measurement_unitColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property delivery_place() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.delivery_placeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'delivery_place' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.delivery_placeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property cargo_type() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.cargo_typeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'cargo_type' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.cargo_typeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property cargo_movment() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.cargo_movmentColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'cargo_movment' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.cargo_movmentColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property shipper_country() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.shipper_countryColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'shipper_country' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.shipper_countryColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property cnee_country() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.cnee_countryColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'cnee_country' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.cnee_countryColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property notify_country() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.notify_countryColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'notify_country' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.notify_countryColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property no_of_pkg() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.no_of_pkgColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'no_of_pkg' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.no_of_pkgColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property pkg_unit() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.pkg_unitColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'pkg_unit' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.pkg_unitColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property shipagent_code() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.shipagent_codeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'shipagent_code' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.shipagent_codeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property seq_no() As Decimal
            Get
                Return CType(Me(Me.tablehman_bl_edi.seq_noColumn),Decimal)
            End Get
            Set
                Me(Me.tablehman_bl_edi.seq_noColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property total_freight() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.total_freightColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'total_freight' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.total_freightColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property currency_total_freight() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.currency_total_freightColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'currency_total_freight' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.currency_total_freightColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property basic_freight() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.basic_freightColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'basic_freight' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.basic_freightColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property currency_basic_freight() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.currency_basic_freightColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'currency_basic_freight' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.currency_basic_freightColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property baf() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.bafColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'baf' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.bafColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property currency_baf() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.currency_bafColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'currency_baf' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.currency_bafColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property caf() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.cafColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'caf' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.cafColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property currency_caf() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.currency_cafColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'currency_caf' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.currency_cafColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property thc_charge() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.thc_chargeColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'thc_charge' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.thc_chargeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property currency_thc() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.currency_thcColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'currency_thc' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.currency_thcColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property cy_charge() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.cy_chargeColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'cy_charge' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.cy_chargeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property currency_cy() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.currency_cyColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'currency_cy' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.currency_cyColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property cfs_charge() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.cfs_chargeColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'cfs_charge' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.cfs_chargeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property currency_cfs() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.currency_cfsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'currency_cfs' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.currency_cfsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property shipper_detail() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.shipper_detailColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'shipper_detail' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.shipper_detailColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property cnee_detail() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.cnee_detailColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'cnee_detail' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.cnee_detailColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property notify_detail() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.notify_detailColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'notify_detail' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.notify_detailColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property goods_desc() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.goods_descColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'goods_desc' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.goods_descColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property marks_no() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.marks_noColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'marks_no' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.marks_noColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property msg_status() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.msg_statusColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'msg_status' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.msg_statusColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property pol() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.polColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'pol' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.polColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property priority_no() As Integer
            Get
                Return CType(Me(Me.tablehman_bl_edi.priority_noColumn),Integer)
            End Get
            Set
                Me(Me.tablehman_bl_edi.priority_noColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property reference_no() As String
            Get
                Return CType(Me(Me.tablehman_bl_edi.reference_noColumn),String)
            End Get
            Set
                Me(Me.tablehman_bl_edi.reference_noColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property last_update() As Date
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.last_updateColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'last_update' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.last_updateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property last_user() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.last_userColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'last_user' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.last_userColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property port_of_discharge() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.port_of_dischargeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'port_of_discharge' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.port_of_dischargeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property shed_no() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.shed_noColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'shed_no' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.shed_noColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property un_number() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.un_numberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'un_number' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.un_numberColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property voyage() As String
            Get
                Return CType(Me(Me.tablehman_bl_edi.voyageColumn),String)
            End Get
            Set
                Me(Me.tablehman_bl_edi.voyageColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
