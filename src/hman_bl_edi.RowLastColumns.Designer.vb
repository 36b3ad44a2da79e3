Option Strict Off
Option Explicit On

Partial Public Class hman_bl_edi
    Inherits Global.System.Data.DataSet
    
    Partial Public Class hman_bl_ediRow
        Inherits Global.System.Data.DataRow
        
        Private tablehman_bl_edi As hman_bl_ediDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property last_entry() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.last_entryColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'last_entry' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.last_entryColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property cancel_status() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.cancel_statusColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'cancel_status' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.cancel_statusColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property imo_class() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.imo_classColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'imo_class' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.imo_classColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property tax_registration_no() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.tax_registration_noColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'tax_registration_no' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.tax_registration_noColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property message_function() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.message_functionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'message_function' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.message_functionColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property active_status() As String
            Get
                Return CType(Me(Me.tablehman_bl_edi.active_statusColumn),String)
            End Get
            Set
                Me(Me.tablehman_bl_edi.active_statusColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property cnee_or_notify_party() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.cnee_or_notify_partyColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'cnee_or_notify_party' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.cnee_or_notify_partyColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property c_select_export() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.c_select_exportColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'c_select_export' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.c_select_exportColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property reference_no_det() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.reference_no_detColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'reference_no_det' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.reference_no_detColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property received_ctrn_no() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.received_ctrn_noColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'received_ctrn_no' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.received_ctrn_noColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property cancel_desc() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.cancel_descColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'cancel_desc' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.cancel_descColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property label_status() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.label_statusColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'label_status' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.label_statusColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property agent_code() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.agent_codeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'agent_code' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.agent_codeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property mbl_no() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.mbl_noColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'mbl_no' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.mbl_noColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property shipper_comtaxno() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.shipper_comtaxnoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'shipper_comtaxno' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.shipper_comtaxnoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property consignee_comtaxno() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.consignee_comtaxnoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'consignee_comtaxno' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.consignee_comtaxnoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property notify_comtaxno() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.notify_comtaxnoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'notify_comtaxno' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.notify_comtaxnoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property shipper_all_desc() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.shipper_all_descColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'shipper_all_desc' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.shipper_all_descColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property consignee_all_desc() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.consignee_all_descColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'consignee_all_desc' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.consignee_all_descColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property notify_all_desc() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.notify_all_descColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'notify_all_desc' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.notify_all_descColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property shipper_branch() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.shipper_branchColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'shipper_branch' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.shipper_branchColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property consignee_branch() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.consignee_branchColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'consignee_branch' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.consignee_branchColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property notify_branch() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.notify_branchColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'notify_branch' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.notify_branchColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property UCR() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.UCRColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UCR' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.UCRColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property applicant_comtaxno() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.applicant_comtaxnoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'applicant_comtaxno' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.applicant_comtaxnoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property applicant_branch() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.applicant_branchColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'applicant_branch' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.applicant_branchColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property container_opt_branch() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.container_opt_branchColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'container_opt_branch' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.container_opt_branchColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property applicant_all_desc() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.applicant_all_descColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'applicant_all_desc' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.applicant_all_descColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property applicant_code() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.applicant_codeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'applicant_code' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.applicant_codeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property shipping_code() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.shipping_codeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'shipping_code' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.shipping_codeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property consignee_code() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.consignee_codeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'consignee_code' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.consignee_codeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property notify_code() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.notify_codeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'notify_code' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.notify_codeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property label_status_bkk() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.label_status_bkkColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'label_status_bkk' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.label_status_bkkColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property label_status_lcb() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.label_status_lcbColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'label_status_lcb' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.label_status_lcbColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property label_status_md() As String
            Get
                Try 
                    Return CType(Me(Me.tablehman_bl_edi.label_status_mdColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'label_status_md' in table 'hman_bl_edi' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablehman_bl_edi.label_status_mdColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsgwtNull() As Boolean
            Return Me.IsNull(Me.tablehman_bl_edi.gwtColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetgwtNull()
            Me(Me.tablehman_bl_edi.gwtColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function Iswt_unitNull() As Boolean
            Return Me.IsNull(Me.tablehman_bl_edi.wt_unitColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub Setwt_unitNull()
            Me(Me.tablehman_bl_edi.wt_unitColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsmeasurementNull() As Boolean
            Return Me.IsNull(Me.tablehman_bl_edi.measurementColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetmeasurementNull()
            Me(Me.tablehman_bl_edi.measurementColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function Ismeasurement_unitNull() As Boolean
            Return Me.IsNull(Me.tablehman_bl_edi.measurement_unitColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub Setmeasurement_unitNull()
            Me(Me.tablehman_bl_edi.measurement_unitColumn) = Global.System.Convert.DBNull
        End Sub
        
    End Class
    
End Class
