Namespace hman_bl_ediTableAdapters
    
    Partial Public Class hman_bl_ediTableAdapter
        Inherits Global.System.ComponentModel.Component
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Insert, true)>  _
        Public Overloads Overridable Function Insert(ByVal bl_no As String, ByVal callsign As String, ByVal gwt As Global.System.Nullable(Of Decimal), ByVal wt_unit As String, ByVal arrival_date As Date, ByVal measurement As Global.System.Nullable(Of Decimal), ByVal measurement_unit As String, ByVal delivery_place As String, ByVal cargo_type As String, ByVal cargo_movment As String, ByVal shipper_country As String, ByVal cnee_country As String, ByVal notify_country As String, ByVal no_of_pkg As Global.System.Nullable(Of Decimal), ByVal pkg_unit As String, ByVal shipagent_code As String, ByVal seq_no As Decimal, ByVal total_freight As Global.System.Nullable(Of Decimal), ByVal currency_total_freight As String, ByVal basic_freight As Global.System.Nullable(Of Decimal), ByVal currency_basic_freight As String, ByVal baf As Global.System.Nullable(Of Decimal), ByVal currency_baf As String, ByVal caf As Global.System.Nullable(Of Decimal), ByVal currency_caf As String, ByVal thc_charge As Global.System.Nullable(Of Decimal), ByVal currency_thc As String, ByVal cy_charge As Global.System.Nullable(Of Decimal), ByVal currency_cy As String, ByVal cfs_charge As Global.System.Nullable(Of Decimal), ByVal currency_cfs As String, ByVal shipper_detail As String, ByVal cnee_detail As String, ByVal notify_detail As String, ByVal goods_desc As String, ByVal marks_no As String, ByVal msg_status As String, ByVal pol As String, ByVal priority_no As Integer, ByVal reference_no As String, ByVal last_update As Global.System.Nullable(Of Date), ByVal last_user As String, ByVal port_of_discharge As String, ByVal shed_no As String, ByVal un_number As String, ByVal voyage As String, ByVal last_entry As String, ByVal cancel_status As String, ByVal imo_class As String, ByVal tax_registration_no As String, ByVal message_function As String, ByVal active_status As String, ByVal cnee_or_notify_party As String, ByVal c_select_export As String, ByVal reference_no_det As String, ByVal received_ctrn_no As String, ByVal cancel_desc As String, ByVal label_status As String, ByVal agent_code As String, ByVal mbl_no As String, ByVal shipper_comtaxno As String, ByVal consignee_comtaxno As String, ByVal notify_comtaxno As String, ByVal shipper_all_desc As String, ByVal consignee_all_desc As String, ByVal notify_all_desc As String, ByVal shipper_branch As String, ByVal consignee_branch As String, ByVal notify_branch As String, ByVal UCR As String, ByVal applicant_comtaxno As String, ByVal applicant_branch As String, ByVal container_opt_branch As String, ByVal applicant_all_desc As String, ByVal applicant_code As String, ByVal shipping_code As String, ByVal consignee_code As String, ByVal notify_code As String, ByVal label_status_bkk As String, ByVal label_status_lcb As String, ByVal label_status_md As String) As Integer
            If (bl_no Is Nothing) Then
                Throw New Global.System.ArgumentNullException("bl_no")
            Else
                Me.Adapter.InsertCommand.Parameters(0).Value = CType(bl_no,String)
            End If
            If (callsign Is Nothing) Then
                Throw New Global.System.ArgumentNullException("callsign")
            Else
                Me.Adapter.InsertCommand.Parameters(1).Value = CType(callsign,String)
            End If
            If (gwt.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(2).Value = CType(gwt.Value,Decimal)
            Else
                Me.Adapter.InsertCommand.Parameters(2).Value = Global.System.DBNull.Value
            End If
            If (wt_unit Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(3).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(3).Value = CType(wt_unit,String)
            End If
            Me.Adapter.InsertCommand.Parameters(4).Value = CType(arrival_date,Date)
            If (measurement.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(5).Value = CType(measurement.Value,Decimal)
            Else
                Me.Adapter.InsertCommand.Parameters(5).Value = Global.System.DBNull.Value
            End If
            If (measurement_unit Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(6).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(6).Value = CType(measurement_unit,String)
            End If
            If (delivery_place Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(7).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(7).Value = CType(delivery_place,String)
            End If
            If (cargo_type Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(8).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(8).Value = CType(cargo_type,String)
            End If
            If (cargo_movment Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(9).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(9).Value = CType(cargo_movment,String)
            End If
            If (shipper_country Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(10).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(10).Value = CType(shipper_country,String)
            End If
            If (cnee_country Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(11).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(11).Value = CType(cnee_country,String)
            End If
            If (notify_country Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(12).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(12).Value = CType(notify_country,String)
            End If
            If (no_of_pkg.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(13).Value = CType(no_of_pkg.Value,Decimal)
            Else
                Me.Adapter.InsertCommand.Parameters(13).Value = Global.System.DBNull.Value
            End If
            If (pkg_unit Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(14).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(14).Value = CType(pkg_unit,String)
            End If
            If (shipagent_code Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(15).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(15).Value = CType(shipagent_code,String)
            End If
            Me.Adapter.InsertCommand.Parameters(16).Value = CType(seq_no,Decimal)
            If (total_freight.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(17).Value = CType(total_freight.Value,Decimal)
            Else
                Me.Adapter.InsertCommand.Parameters(17).Value = Global.System.DBNull.Value
            End If
            If (currency_total_freight Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(18).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(18).Value = CType(currency_total_freight,String)
            End If
            If (basic_freight.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(19).Value = CType(basic_freight.Value,Decimal)
            Else
                Me.Adapter.InsertCommand.Parameters(19).Value = Global.System.DBNull.Value
            End If
            If (currency_basic_freight Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(20).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(20).Value = CType(currency_basic_freight,String)
            End If
            If (baf.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(21).Value = CType(baf.Value,Decimal)
            Else
                Me.Adapter.InsertCommand.Parameters(21).Value = Global.System.DBNull.Value
            End If
            If (currency_baf Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(22).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(22).Value = CType(currency_baf,String)
            End If
            If (caf.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(23).Value = CType(caf.Value,Decimal)
            Else
                Me.Adapter.InsertCommand.Parameters(23).Value = Global.System.DBNull.Value
            End If
            If (currency_caf Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(24).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(24).Value = CType(currency_caf,String)
            End If
            If (thc_charge.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(25).Value = CType(thc_charge.Value,Decimal)
            Else
                Me.Adapter.InsertCommand.Parameters(25).Value = Global.System.DBNull.Value
            End If
            If (currency_thc Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(26).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(26).Value = CType(currency_thc,String)
            End If
            If (cy_charge.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(27).Value = CType(cy_charge.Value,Decimal)
            Else
                Me.Adapter.InsertCommand.Parameters(27).Value = Global.System.DBNull.Value
            End If
            If (currency_cy Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(28).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(28).Value = CType(currency_cy,String)
            End If
            If (cfs_charge.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(29).Value = CType(cfs_charge.Value,Decimal)
            Else
                Me.Adapter.InsertCommand.Parameters(29).Value = Global.System.DBNull.Value
            End If
            If (currency_cfs Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(30).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(30).Value = CType(currency_cfs,String)
            End If
            If (shipper_detail Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(31).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(31).Value = CType(shipper_detail,String)
            End If
            If (cnee_detail Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(32).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(32).Value = CType(cnee_detail,String)
            End If
            If (notify_detail Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(33).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(33).Value = CType(notify_detail,String)
            End If
            If (goods_desc Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(34).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(34).Value = CType(goods_desc,String)
            End If
            If (marks_no Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(35).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(35).Value = CType(marks_no,String)
            End If
            If (msg_status Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(36).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(36).Value = CType(msg_status,String)
            End If
            If (pol Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(37).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(37).Value = CType(pol,String)
            End If
            Me.Adapter.InsertCommand.Parameters(38).Value = CType(priority_no,Integer)
            If (reference_no Is Nothing) Then
                Throw New Global.System.ArgumentNullException("reference_no")
            Else
                Me.Adapter.InsertCommand.Parameters(39).Value = CType(reference_no,String)
            End If
            If (last_update.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(40).Value = CType(last_update.Value,Date)
            Else
                Me.Adapter.InsertCommand.Parameters(40).Value = Global.System.DBNull.Value
            End If
            If (last_user Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(41).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(41).Value = CType(last_user,String)
            End If
            If (port_of_discharge Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(42).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(42).Value = CType(port_of_discharge,String)
            End If
            If (shed_no Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(43).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(43).Value = CType(shed_no,String)
            End If
            If (un_number Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(44).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(44).Value = CType(un_number,String)
            End If
            If (voyage Is Nothing) Then
                Throw New Global.System.ArgumentNullException("voyage")
            Else
                Me.Adapter.InsertCommand.Parameters(45).Value = CType(voyage,String)
            End If
            If (last_entry Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(46).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(46).Value = CType(last_entry,String)
            End If
            If (cancel_status Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(47).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(47).Value = CType(cancel_status,String)
            End If
            If (imo_class Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(48).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(48).Value = CType(imo_class,String)
            End If
            If (tax_registration_no Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(49).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(49).Value = CType(tax_registration_no,String)
            End If
            If (message_function Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(50).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(50).Value = CType(message_function,String)
            End If
            If (active_status Is Nothing) Then
                Throw New Global.System.ArgumentNullException("active_status")
            Else
                Me.Adapter.InsertCommand.Parameters(51).Value = CType(active_status,String)
            End If
            If (cnee_or_notify_party Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(52).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(52).Value = CType(cnee_or_notify_party,String)
            End If
            If (c_select_export Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(53).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(53).Value = CType(c_select_export,String)
            End If
            If (reference_no_det Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(54).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(54).Value = CType(reference_no_det,String)
            End If
            If (received_ctrn_no Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(55).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(55).Value = CType(received_ctrn_no,String)
            End If
            If (cancel_desc Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(56).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(56).Value = CType(cancel_desc,String)
            End If
            If (label_status Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(57).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(57).Value = CType(label_status,String)
            End If
            If (agent_code Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(58).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(58).Value = CType(agent_code,String)
            End If
            If (mbl_no Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(59).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(59).Value = CType(mbl_no,String)
            End If
            If (shipper_comtaxno Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(60).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(60).Value = CType(shipper_comtaxno,String)
            End If
            If (consignee_comtaxno Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(61).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(61).Value = CType(consignee_comtaxno,String)
            End If
            If (notify_comtaxno Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(62).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(62).Value = CType(notify_comtaxno,String)
            End If
            If (shipper_all_desc Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(63).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(63).Value = CType(shipper_all_desc,String)
            End If
            If (consignee_all_desc Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(64).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(64).Value = CType(consignee_all_desc,String)
            End If
            If (notify_all_desc Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(65).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(65).Value = CType(notify_all_desc,String)
            End If
            If (shipper_branch Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(66).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(66).Value = CType(shipper_branch,String)
            End If
            If (consignee_branch Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(67).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(67).Value = CType(consignee_branch,String)
            End If
            If (notify_branch Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(68).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(68).Value = CType(notify_branch,String)
            End If
            If (UCR Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(69).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(69).Value = CType(UCR,String)
            End If
            If (applicant_comtaxno Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(70).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(70).Value = CType(applicant_comtaxno,String)
            End If
            If (applicant_branch Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(71).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(71).Value = CType(applicant_branch,String)
            End If
            If (container_opt_branch Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(72).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(72).Value = CType(container_opt_branch,String)
            End If
            If (applicant_all_desc Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(73).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(73).Value = CType(applicant_all_desc,String)
            End If
            If (applicant_code Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(74).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(74).Value = CType(applicant_code,String)
            End If
            If (shipping_code Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(75).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(75).Value = CType(shipping_code,String)
            End If
            If (consignee_code Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(76).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(76).Value = CType(consignee_code,String)
            End If
            If (notify_code Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(77).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(77).Value = CType(notify_code,String)
            End If
            If (label_status_bkk Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(78).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(78).Value = CType(label_status_bkk,String)
            End If
            If (label_status_lcb Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(79).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(79).Value = CType(label_status_lcb,String)
            End If
            If (label_status_md Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(80).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(80).Value = CType(label_status_md,String)
            End If
            Dim previousConnectionState As Global.System.Data.ConnectionState = Me.Adapter.InsertCommand.Connection.State
            If ((Me.Adapter.InsertCommand.Connection.State And Global.System.Data.ConnectionState.Open)  _
                        <> Global.System.Data.ConnectionState.Open) Then
                Me.Adapter.InsertCommand.Connection.Open
            End If
            Try 
                Dim returnValue As Integer = Me.Adapter.InsertCommand.ExecuteNonQuery
                Return returnValue
            Finally
                If (previousConnectionState = Global.System.Data.ConnectionState.Closed) Then
                    Me.Adapter.InsertCommand.Connection.Close
                End If
            End Try
        End Function
    End Class
    
End Namespace
