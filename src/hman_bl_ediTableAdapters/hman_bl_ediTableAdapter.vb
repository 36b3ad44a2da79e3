Option Strict Off
Option Explicit On

Namespace hman_bl_ediTableAdapters
    
    Partial Public Class hman_bl_ediTableAdapter
        Inherits Global.System.ComponentModel.Component
        
        ''' <summary>
        ''' Writes all 81 columns of one bill-of-lading row in a single statement, keyed on the full
        ''' set of original values. No column is left as it was: each gets the value passed, or
        ''' null. DataObjectMethodAttribute with Update and true marks this overload as the default
        ''' update method offered by design-time data-source tools. DebuggerNonUserCode makes the
        ''' debugger step over the body. The method is Overridable, so a derived adapter can change
        ''' how the row is written.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Update, true)>  _
        Public Overloads Overridable Function Update( _
                    ByVal bl_no As String,  _
                    ByVal callsign As String,  _
                    ByVal gwt As Global.System.Nullable(Of Decimal),  _
                    ByVal wt_unit As String,  _
                    ByVal arrival_date As Date,  _
                    ByVal measurement As Global.System.Nullable(Of Decimal),  _
                    ByVal measurement_unit As String,  _
                    ByVal delivery_place As String,  _
                    ByVal cargo_type As String,  _
                    ByVal cargo_movment As String,  _
                    ByVal shipper_country As String,  _
                    ByVal cnee_country As String,  _
                    ByVal notify_country As String,  _
                    ByVal no_of_pkg As Global.System.Nullable(Of Decimal),  _
                    ByVal pkg_unit As String,  _
                    ByVal shipagent_code As String,  _
                    ByVal seq_no As Decimal,  _
                    ByVal total_freight As Global.System.Nullable(Of Decimal),  _
                    ByVal currency_total_freight As String,  _
                    ByVal basic_freight As Global.System.Nullable(Of Decimal),  _
                    ByVal currency_basic_freight As String,  _
                    ByVal baf As Global.System.Nullable(Of Decimal),  _
                    ByVal currency_baf As String,  _
                    ByVal caf As Global.System.Nullable(Of Decimal),  _
                    ByVal currency_caf As String,  _
                    ByVal thc_charge As Global.System.Nullable(Of Decimal),  _
                    ByVal currency_thc As String,  _
                    ByVal cy_charge As Global.System.Nullable(Of Decimal),  _
                    ByVal currency_cy As String,  _
                    ByVal cfs_charge As Global.System.Nullable(Of Decimal),  _
                    ByVal currency_cfs As String,  _
                    ByVal shipper_detail As String,  _
                    ByVal cnee_detail As String,  _
                    ByVal notify_detail As String,  _
                    ByVal goods_desc As String,  _
                    ByVal marks_no As String,  _
                    ByVal msg_status As String,  _
                    ByVal pol As String,  _
                    ByVal priority_no As Integer,  _
                    ByVal reference_no As String,  _
                    ByVal last_update As Global.System.Nullable(Of Date),  _
                    ByVal last_user As String,  _
                    ByVal port_of_discharge As String,  _
                    ByVal shed_no As String,  _
                    ByVal un_number As String,  _
                    ByVal voyage As String,  _
                    ByVal last_entry As String,  _
                    ByVal cancel_status As String,  _
                    ByVal imo_class As String,  _
                    ByVal tax_registration_no As String,  _
                    ByVal message_function As String,  _
                    ByVal active_status As String,  _
                    ByVal cnee_or_notify_party As String,  _
                    ByVal c_select_export As String,  _
                    ByVal reference_no_det As String,  _
                    ByVal received_ctrn_no As String,  _
                    ByVal cancel_desc As String,  _
                    ByVal label_status As String,  _
                    ByVal agent_code As String,  _
                    ByVal mbl_no As String,  _
                    ByVal shipper_comtaxno As String,  _
                    ByVal consignee_comtaxno As String,  _
                    ByVal notify_comtaxno As String,  _
                    ByVal shipper_all_desc As String,  _
                    ByVal consignee_all_desc As String,  _
                    ByVal notify_all_desc As String,  _
                    ByVal shipper_branch As String,  _
                    ByVal consignee_branch As String,  _
                    ByVal notify_branch As String,  _
                    ByVal UCR As String,  _
                    ByVal applicant_comtaxno As String,  _
                    ByVal applicant_branch As String,  _
                    ByVal container_opt_branch As String,  _
                    ByVal applicant_all_desc As String,  _
                    ByVal applicant_code As String,  _
                    ByVal shipping_code As String,  _
                    ByVal consignee_code As String,  _
                    ByVal notify_code As String,  _
                    ByVal label_status_bkk As String,  _
                    ByVal label_status_lcb As String,  _
                    ByVal label_status_md As String,  _
                    ByVal Original_bl_no As String,  _
                    ByVal Original_callsign As String,  _
                    ByVal Original_gwt As Global.System.Nullable(Of Decimal),  _
                    ByVal Original_wt_unit As String,  _
                    ByVal Original_arrival_date As Date,  _
                    ByVal Original_measurement As Global.System.Nullable(Of Decimal),  _
                    ByVal Original_measurement_unit As String,  _
                    ByVal Original_delivery_place As String,  _
                    ByVal Original_cargo_type As String,  _
                    ByVal Original_cargo_movment As String,  _
                    ByVal Original_shipper_country As String,  _
                    ByVal Original_cnee_country As String,  _
                    ByVal Original_notify_country As String,  _
                    ByVal Original_no_of_pkg As Global.System.Nullable(Of Decimal),  _
                    ByVal Original_pkg_unit As String,  _
                    ByVal Original_shipagent_code As String,  _
                    ByVal Original_seq_no As Decimal,  _
                    ByVal Original_total_freight As Global.System.Nullable(Of Decimal),  _
                    ByVal Original_currency_total_freight As String,  _
                    ByVal Original_basic_freight As Global.System.Nullable(Of Decimal),  _
                    ByVal Original_currency_basic_freight As String,  _
                    ByVal Original_baf As Global.System.Nullable(Of Decimal),  _
                    ByVal Original_currency_baf As String,  _
                    ByVal Original_caf As Global.System.Nullable(Of Decimal),  _
                    ByVal Original_currency_caf As String,  _
                    ByVal Original_thc_charge As Global.System.Nullable(Of Decimal),  _
                    ByVal Original_currency_thc As String,  _
                    ByVal Original_cy_charge As Global.System.Nullable(Of Decimal),  _
                    ByVal Original_currency_cy As String,  _
                    ByVal Original_cfs_charge As Global.System.Nullable(Of Decimal),  _
                    ByVal Original_currency_cfs As String,  _
                    ByVal Original_shipper_detail As String,  _
                    ByVal Original_cnee_detail As String,  _
                    ByVal Original_notify_detail As String,  _
                    ByVal Original_goods_desc As String,  _
                    ByVal Original_marks_no As String,  _
                    ByVal Original_msg_status As String,  _
                    ByVal Original_pol As String,  _
                    ByVal Original_priority_no As Integer,  _
                    ByVal Original_reference_no As String,  _
                    ByVal Original_last_update As Global.System.Nullable(Of Date),  _
                    ByVal Original_last_user As String,  _
                    ByVal Original_port_of_discharge As String,  _
                    ByVal Original_shed_no As String,  _
                    ByVal Original_un_number As String,  _
                    ByVal Original_voyage As String,  _
                    ByVal Original_last_entry As String,  _
                    ByVal Original_cancel_status As String,  _
                    ByVal Original_imo_class As String,  _
                    ByVal Original_tax_registration_no As String,  _
                    ByVal Original_message_function As String,  _
                    ByVal Original_active_status As String,  _
                    ByVal Original_cnee_or_notify_party As String,  _
                    ByVal Original_c_select_export As String,  _
                    ByVal Original_reference_no_det As String,  _
                    ByVal Original_received_ctrn_no As String,  _
                    ByVal Original_cancel_desc As String,  _
                    ByVal Original_label_status As String,  _
                    ByVal Original_agent_code As String,  _
                    ByVal Original_mbl_no As String,  _
                    ByVal Original_shipper_comtaxno As String,  _
                    ByVal Original_consignee_comtaxno As String,  _
                    ByVal Original_notify_comtaxno As String,  _
                    ByVal Original_shipper_all_desc As String,  _
                    ByVal Original_consignee_all_desc As String,  _
                    ByVal Original_notify_all_desc As String,  _
                    ByVal Original_shipper_branch As String,  _
                    ByVal Original_consignee_branch As String,  _
                    ByVal Original_notify_branch As String,  _
                    ByVal Original_UCR As String,  _
                    ByVal Original_applicant_comtaxno As String,  _
                    ByVal Original_applicant_branch As String,  _
                    ByVal Original_container_opt_branch As String,  _
                    ByVal Original_applicant_all_desc As String,  _
                    ByVal Original_applicant_code As String,  _
                    ByVal Original_shipping_code As String,  _
                    ByVal Original_consignee_code As String,  _
                    ByVal Original_notify_code As String,  _
                    ByVal Original_label_status_bkk As String,  _
                    ByVal Original_label_status_lcb As String,  _
                    ByVal Original_label_status_md As String) As Integer
            ' Every value goes into UpdateCommand.Parameters by position, not by name. Slots 0 to
            ' 80 take the 81 new column values in argument order, and slots 81 to 234 take the
            ' originals. Adding, removing or reordering a column shifts every later index, so the
            ' command's parameter list and these assignments must change together.
            If (bl_no Is Nothing) Then
                ' bl_no, callsign, reference_no, voyage and active_status, and their Original_
                ' counterparts, throw on Nothing instead of becoming DBNull. Checks and
                ' assignments are interleaved, so a throw leaves the slots before it holding this
                ' call's values and the slots after it holding whatever the previous call left.
                ' Nothing is sent, because ExecuteNonQuery is never reached. For example, if
                ' voyage is Nothing, slots 0 to 44 are already overwritten, slot 45 onward is
                ' untouched, and no row changes.
                Throw New Global.System.ArgumentNullException("bl_no")
            Else
                ' CType(bl_no, String) turns a String into a String, so it changes nothing, and
                ' the value reaches slot 0 exactly as passed. An empty string passes the Nothing
                ' test and is sent as an empty bl_no. Its original, Original_bl_no, sits 81 slots
                ' later at slot 81, because all 81 new values come before any original.
                Me.Adapter.UpdateCommand.Parameters(0).Value = CType(bl_no,String)
            End If
            ' callsign is checked only after slot 0 has been written. With bl_no = "A" and
            ' callsign = Nothing, the call throws while slot 0 already holds "A". Slot 1 and every
            ' slot after it keep what the previous call put there.
            If (callsign Is Nothing) Then
                Throw New Global.System.ArgumentNullException("callsign")
            Else
                ' Slot 1 holds the new callsign. Its original goes to slot 82 as a single value,
                ' not as a flag-and-value pair. Like Original_bl_no at 81, it can never be
                ' Nothing, so it needs no null flag.
                Me.Adapter.UpdateCommand.Parameters(1).Value = CType(callsign,String)
            End If
            ' A nullable number without a value is sent as DBNull, which clears the column. There
            ' is no way through this method to leave a column unchanged. gwt and its unit, in
            ' slots 2 and 3, are nulled independently, so a weight can be stored without a unit
            ' and the reverse.
            If (gwt.HasValue = true) Then
                ' gwt.Value is read only inside the HasValue branch, so an empty Nullable never
                ' reaches it and cannot raise InvalidOperationException. A weight of 12.5 goes to
                ' slot 2 as the Decimal 12.5. The CType to Decimal converts nothing, because Value
                ' is already a Decimal.
                Me.Adapter.UpdateCommand.Parameters(2).Value = CType(gwt.Value,Decimal)
            Else
                ' DBNull.Value is the ADO.NET marker for a database null, so the stored weight
                ' becomes null whatever it held before. The original weight is compared through
                ' slots 83 and 84, which come from Original_gwt and are set apart from this slot.
                Me.Adapter.UpdateCommand.Parameters(2).Value = Global.System.DBNull.Value
            End If
            ' Only Nothing becomes DBNull. An empty string is not Nothing, so "" is stored as an
            ' empty string, not as null. Callers who mean "no value" must pass Nothing.
            If (wt_unit Is Nothing) Then
                ' A Nothing unit becomes DBNull in slot 3. The original unit is matched through
                ' the pair 85/86, so clearing the unit here and matching on the old unit there are
                ' separate choices, made from separate arguments.
                Me.Adapter.UpdateCommand.Parameters(3).Value = Global.System.DBNull.Value
            Else
                ' A unit such as "KGS" goes to slot 3 unchanged. This method does no trimming,
                ' case change or length check, so the string the caller passes is the string the
                ' command receives.
                Me.Adapter.UpdateCommand.Parameters(3).Value = CType(wt_unit,String)
            End If
            ' arrival_date is a non-nullable Date, so it is always written and cannot be cleared.
            ' A caller passing Nothing gets Date's default (minimum) value, which is sent without
            ' any check.
            Me.Adapter.UpdateCommand.Parameters(4).Value = CType(arrival_date,Date)
            ' Measurement and its unit, in slots 5 and 6, follow the same rule as weight: each
            ' half is set to null on its own.
            If (measurement.HasValue = true) Then
                ' A measurement of 3.25 goes to slot 5 as the Decimal 3.25. Its original is
                ' compared through slots 88 and 89, the first pair after the single arrival_date
                ' slot 87.
                Me.Adapter.UpdateCommand.Parameters(5).Value = CType(measurement.Value,Decimal)
            Else
                ' An empty measurement clears the stored value. Slots 5 and 6 are filled from the
                ' new arguments only, so what is written here has no bearing on how the old
                ' measurement is matched in 88 to 91.
                Me.Adapter.UpdateCommand.Parameters(5).Value = Global.System.DBNull.Value
            End If
            ' For the new values in slots 5 to 15, each one at slot k has its original flag at 88
            ' + 2 × (k − 5) and its original value one slot later. For measurement_unit, k = 6
            ' gives flag 90 and value 91, which matches the assignments further down.
            If (measurement_unit Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(6).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(6).Value = CType(measurement_unit,String)
            End If
            ' delivery_place is slot 7, so by the rule above its original uses flag 92 and value
            ' 93. Nothing clears the column. Any other string, "" included, is written as it is.
            If (delivery_place Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(7).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(7).Value = CType(delivery_place,String)
            End If
            ' cargo_type takes slot 8, and its original takes 94/95. As with the other optional
            ' text columns, no value is checked: whatever string the caller passes is what the
            ' statement receives.
            If (cargo_type Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(8).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(8).Value = CType(cargo_type,String)
            End If
            ' cargo_movment goes to slot 9 and Original_cargo_movment to the pair 96/97.
            ' Positions, not names, decide which column each value reaches, so renaming the
            ' argument changes nothing, while moving this block would.
            If (cargo_movment Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(9).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(9).Value = CType(cargo_movment,String)
            End If
            ' The three country columns sit in slots 10, 11 and 12 and are nulled one by one, so a
            ' row can end up with a shipper country but no consignee or notify country. Their
            ' originals are the pairs 98/99, 100/101 and 102/103.
            If (shipper_country Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(10).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(10).Value = CType(shipper_country,String)
            End If
            If (cnee_country Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(11).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(11).Value = CType(cnee_country,String)
            End If
            If (notify_country Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(12).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(12).Value = CType(notify_country,String)
            End If
            ' no_of_pkg is a Decimal, not an Integer, so a count of 2.5 is sent as 2.5: nothing
            ' here rounds or rejects fractions. The value takes slot 13, and its original uses the
            ' pair 104/105.
            If (no_of_pkg.HasValue = true) Then
                Me.Adapter.UpdateCommand.Parameters(13).Value = CType(no_of_pkg.Value,Decimal)
            Else
                Me.Adapter.UpdateCommand.Parameters(13).Value = Global.System.DBNull.Value
            End If
            ' pkg_unit and shipagent_code close the run of pairs that began at 88. Their originals
            ' take 106/107 and 108/109, just before the single slot 110 that Original_seq_no
            ' fills.
            If (pkg_unit Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(14).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(14).Value = CType(pkg_unit,String)
            End If
            If (shipagent_code Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(15).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(15).Value = CType(shipagent_code,String)
            End If
            ' seq_no is a plain Decimal and is always written. 0 goes out as 0, never as null.
            Me.Adapter.UpdateCommand.Parameters(16).Value = CType(seq_no,Decimal)
            ' Charges come as amount-and-currency pairs in slots 17/18, 19/20, 21/22, 23/24,
            ' 25/26, 27/28 and 29/30. Each half is checked on its own, so an amount may be stored
            ' with no currency and a currency with no amount.
            If (total_freight.HasValue = true) Then
                ' total_freight opens the charge block. For new slots 17 to 37, the original flag
                ' is at 111 + 2 × (k − 17). Here k = 17, so the flag is 111 and the value is 112.
                Me.Adapter.UpdateCommand.Parameters(17).Value = CType(total_freight.Value,Decimal)
            Else
                Me.Adapter.UpdateCommand.Parameters(17).Value = Global.System.DBNull.Value
            End If
            ' currency_total_freight is k = 18, so its original pair is 113/114. The currency is
            ' passed through as text, and nothing checks it against the amount in slot 17.
            If (currency_total_freight Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(18).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(18).Value = CType(currency_total_freight,String)
            End If
            ' A basic freight of 0 is sent as 0, not as null. Only an empty Nullable becomes
            ' DBNull, so a zero charge and a charge with no value stay distinct. Its original pair
            ' is 115/116.
            If (basic_freight.HasValue = true) Then
                Me.Adapter.UpdateCommand.Parameters(19).Value = CType(basic_freight.Value,Decimal)
            Else
                Me.Adapter.UpdateCommand.Parameters(19).Value = Global.System.DBNull.Value
            End If
            ' currency_basic_freight is k = 20, so its original pair is 117/118.
            If (currency_basic_freight Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(20).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(20).Value = CType(currency_basic_freight,String)
            End If
            ' baf is k = 21, so its original uses flag 119 and value 120. The currency in slot 22
            ' has its original at 121/122.
            If (baf.HasValue = true) Then
                Me.Adapter.UpdateCommand.Parameters(21).Value = CType(baf.Value,Decimal)
            Else
                Me.Adapter.UpdateCommand.Parameters(21).Value = Global.System.DBNull.Value
            End If
            If (currency_baf Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(22).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(22).Value = CType(currency_baf,String)
            End If
            ' caf is k = 23, so its original pair is 123/124, and currency_caf's original pair is
            ' 125/126.
            If (caf.HasValue = true) Then
                Me.Adapter.UpdateCommand.Parameters(23).Value = CType(caf.Value,Decimal)
            Else
                Me.Adapter.UpdateCommand.Parameters(23).Value = Global.System.DBNull.Value
            End If
            If (currency_caf Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(24).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(24).Value = CType(currency_caf,String)
            End If
            ' thc_charge is k = 25, so its original pair is 127/128, and currency_thc's original
            ' pair is 129/130.
            If (thc_charge.HasValue = true) Then
                Me.Adapter.UpdateCommand.Parameters(25).Value = CType(thc_charge.Value,Decimal)
            Else
                Me.Adapter.UpdateCommand.Parameters(25).Value = Global.System.DBNull.Value
            End If
            If (currency_thc Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(26).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(26).Value = CType(currency_thc,String)
            End If
            ' cy_charge is k = 27, so its original pair is 131/132, and currency_cy's original
            ' pair is 133/134.
            If (cy_charge.HasValue = true) Then
                Me.Adapter.UpdateCommand.Parameters(27).Value = CType(cy_charge.Value,Decimal)
            Else
                Me.Adapter.UpdateCommand.Parameters(27).Value = Global.System.DBNull.Value
            End If
            If (currency_cy Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(28).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(28).Value = CType(currency_cy,String)
            End If
            ' cfs_charge in slot 29 is the last charge amount, and its currency in slot 30 ends
            ' the charge block. Their originals are 135/136 and 137/138.
            If (cfs_charge.HasValue = true) Then
                Me.Adapter.UpdateCommand.Parameters(29).Value = CType(cfs_charge.Value,Decimal)
            Else
                Me.Adapter.UpdateCommand.Parameters(29).Value = Global.System.DBNull.Value
            End If
            If (currency_cfs Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(30).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(30).Value = CType(currency_cfs,String)
            End If
            ' The three party detail texts in slots 31 to 33 are written whole. Their originals go
            ' in full into the value slots 140, 142 and 144, so the text passed as original must
            ' be exactly what was read, or the row is not found.
            If (shipper_detail Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(31).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(31).Value = CType(shipper_detail,String)
            End If
            If (cnee_detail Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(32).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(32).Value = CType(cnee_detail,String)
            End If
            If (notify_detail Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(33).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(33).Value = CType(notify_detail,String)
            End If
            ' goods_desc is k = 34, so its original pair is 145/146. marks_no follows at slot 35,
            ' with its original at 147/148.
            If (goods_desc Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(34).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(34).Value = CType(goods_desc,String)
            End If
            If (marks_no Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(35).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(35).Value = CType(marks_no,String)
            End If
            ' msg_status is k = 36, so its original pair is 149/150. Nothing here clears the
            ' status, and any string is written as given.
            If (msg_status Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(36).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(36).Value = CType(msg_status,String)
            End If
            ' pol in slot 37 is the last value of this run. Its original takes 151/152.
            ' priority_no follows at 38, and its original is the single slot 153 rather than a
            ' pair.
            If (pol Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(37).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(37).Value = CType(pol,String)
            End If
            ' priority_no is an Integer and is always written; it cannot carry "no value", so 0 is
            ' sent as 0.
            Me.Adapter.UpdateCommand.Parameters(38).Value = CType(priority_no,Integer)
            ' Unlike the text columns around it, reference_no may not be Nothing. It throws rather
            ' than being stored as null.
            If (reference_no Is Nothing) Then
                ' The exception carries the name "reference_no", so a caller can tell which
                ' required value was missing. By this point slots 0 to 38 already hold this call's
                ' values.
                Throw New Global.System.ArgumentNullException("reference_no")
            Else
                ' Slot 39 holds the new reference_no. Its original, like those of the other
                ' required columns, is a single slot, 154, placed right after the single slot 153
                ' for Original_priority_no.
                Me.Adapter.UpdateCommand.Parameters(39).Value = CType(reference_no,String)
            End If
            ' A missing last_update is written as DBNull. This method does not fill in the current
            ' time or user itself; whatever the caller passes is what is stored.
            If (last_update.HasValue = true) Then
                ' last_update goes to slot 40 as the Date passed, time part included. For new
                ' slots 40 to 44, the original flag is at 155 + 2 × (k − 40), so the original
                ' timestamp uses 155/156.
                Me.Adapter.UpdateCommand.Parameters(40).Value = CType(last_update.Value,Date)
            Else
                Me.Adapter.UpdateCommand.Parameters(40).Value = Global.System.DBNull.Value
            End If
            ' last_user is k = 41, so its original pair is 157/158. Passing Nothing clears the
            ' stored user name, whatever last_update holds in slot 40.
            If (last_user Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(41).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(41).Value = CType(last_user,String)
            End If
            ' port_of_discharge is k = 42, with its original at 159/160. shed_no at 43 follows,
            ' with its original at 161/162.
            If (port_of_discharge Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(42).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(42).Value = CType(port_of_discharge,String)
            End If
            If (shed_no Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(43).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(43).Value = CType(shed_no,String)
            End If
            ' un_number is taken as text. A value such as "1203" goes out as the string "1203",
            ' and Nothing clears it. Its original pair is 163/164.
            If (un_number Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(44).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(44).Value = CType(un_number,String)
            End If
            ' voyage, in slot 45, must be supplied. Slots 46 onward are not filled until it passes
            ' this check.
            If (voyage Is Nothing) Then
                ' The exception names "voyage". The original is checked on its own at slot 165, so
                ' a new voyage of "" with an Original_voyage of Nothing passes here and throws
                ' later, for the original.
                Throw New Global.System.ArgumentNullException("voyage")
            Else
                ' Slot 45 holds the new voyage, and its original is the single slot 165, between
                ' the pair 163/164 and the pair 166/167.
                Me.Adapter.UpdateCommand.Parameters(45).Value = CType(voyage,String)
            End If
            ' For new slots 46 to 50, the original flag is at 166 + 2 × (k − 46). last_entry is k
            ' = 46, so it uses 166/167.
            If (last_entry Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(46).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(46).Value = CType(last_entry,String)
            End If
            ' cancel_status is k = 47, so its original pair is 168/169. It is set apart from
            ' cancel_desc in slot 56, so a status may be stored with no description.
            If (cancel_status Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(47).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(47).Value = CType(cancel_status,String)
            End If
            ' imo_class is k = 48, so its original pair is 170/171. tax_registration_no at 49 has
            ' its original at 172/173.
            If (imo_class Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(48).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(48).Value = CType(imo_class,String)
            End If
            If (tax_registration_no Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(49).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(49).Value = CType(tax_registration_no,String)
            End If
            ' message_function is k = 50, so its original pair is 174/175, the last pair before
            ' the single slot 176 for Original_active_status.
            If (message_function Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(50).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(50).Value = CType(message_function,String)
            End If
            ' active_status, in slot 51, is the last of the required new values. Every new value
            ' after it may be Nothing.
            If (active_status Is Nothing) Then
                ' The exception names "active_status". Once this check passes, no other new value
                ' can throw, since every later new-value branch only chooses between DBNull and
                ' the string.
                Throw New Global.System.ArgumentNullException("active_status")
            Else
                ' Slot 51 holds the new active_status, and its original is the single slot 176.
                Me.Adapter.UpdateCommand.Parameters(51).Value = CType(active_status,String)
            End If
            ' cnee_or_notify_party starts the last run. For new slots 52 to 80, the original flag
            ' is at 177 + 2 × (k − 52). Here k = 52 gives 177/178, and k = 80, label_status_md,
            ' gives 233/234.
            If (cnee_or_notify_party Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(52).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(52).Value = CType(cnee_or_notify_party,String)
            End If
            ' c_select_export is k = 53, so its original pair is 179/180.
            If (c_select_export Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(53).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(53).Value = CType(c_select_export,String)
            End If
            ' reference_no_det is k = 54, so its original pair is 181/182. Unlike reference_no in
            ' slot 39, it is optional and becomes DBNull when Nothing.
            If (reference_no_det Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(54).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(54).Value = CType(reference_no_det,String)
            End If
            ' received_ctrn_no is k = 55, so its original pair is 183/184.
            If (received_ctrn_no Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(55).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(55).Value = CType(received_ctrn_no,String)
            End If
            ' cancel_desc is k = 56, so its original pair is 185/186.
            If (cancel_desc Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(56).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(56).Value = CType(cancel_desc,String)
            End If
            ' label_status is k = 57, so its original pair is 187/188. It is set apart from the
            ' three suffixed label statuses in slots 78 to 80.
            If (label_status Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(57).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(57).Value = CType(label_status,String)
            End If
            ' agent_code is k = 58, so its original pair is 189/190. It is a separate column from
            ' shipagent_code in slot 15, and each is nulled on its own.
            If (agent_code Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(58).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(58).Value = CType(agent_code,String)
            End If
            ' mbl_no is k = 59, so its original pair is 191/192. Unlike bl_no in slot 0, it may be
            ' Nothing and is then stored as null.
            If (mbl_no Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(59).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(59).Value = CType(mbl_no,String)
            End If
            ' The three comtaxno columns take slots 60 to 62, and their originals take 193/194,
            ' 195/196 and 197/198.
            If (shipper_comtaxno Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(60).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(60).Value = CType(shipper_comtaxno,String)
            End If
            If (consignee_comtaxno Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(61).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(61).Value = CType(consignee_comtaxno,String)
            End If
            If (notify_comtaxno Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(62).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(62).Value = CType(notify_comtaxno,String)
            End If
            ' The three all_desc columns take slots 63 to 65, and their originals take 199/200,
            ' 201/202 and 203/204.
            If (shipper_all_desc Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(63).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(63).Value = CType(shipper_all_desc,String)
            End If
            If (consignee_all_desc Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(64).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(64).Value = CType(consignee_all_desc,String)
            End If
            If (notify_all_desc Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(65).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(65).Value = CType(notify_all_desc,String)
            End If
            ' The three branch columns take slots 66 to 68, and their originals take 205/206,
            ' 207/208 and 209/210.
            If (shipper_branch Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(66).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(66).Value = CType(shipper_branch,String)
            End If
            If (consignee_branch Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(67).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(67).Value = CType(consignee_branch,String)
            End If
            If (notify_branch Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(68).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(68).Value = CType(notify_branch,String)
            End If
            ' UCR is k = 69, so its original pair is 211/212.
            If (UCR Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(69).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(69).Value = CType(UCR,String)
            End If
            ' The applicant columns take slots 70, 71, 73 and 74, with container_opt_branch
            ' between them at 72. Their originals take 213/214, 215/216, 219/220 and 221/222, and
            ' container_opt_branch's original takes 217/218.
            If (applicant_comtaxno Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(70).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(70).Value = CType(applicant_comtaxno,String)
            End If
            If (applicant_branch Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(71).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(71).Value = CType(applicant_branch,String)
            End If
            If (container_opt_branch Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(72).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(72).Value = CType(container_opt_branch,String)
            End If
            If (applicant_all_desc Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(73).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(73).Value = CType(applicant_all_desc,String)
            End If
            If (applicant_code Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(74).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(74).Value = CType(applicant_code,String)
            End If
            ' shipping_code, consignee_code and notify_code take slots 75 to 77, and their
            ' originals take 223/224, 225/226 and 227/228.
            If (shipping_code Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(75).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(75).Value = CType(shipping_code,String)
            End If
            If (consignee_code Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(76).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(76).Value = CType(consignee_code,String)
            End If
            If (notify_code Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(77).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(77).Value = CType(notify_code,String)
            End If
            ' label_status_bkk, label_status_lcb and label_status_md, in slots 78 to 80, are the
            ' last new values, and slot 81 begins the originals. A new column added here shifts
            ' every original index by at least one.
            If (label_status_bkk Is Nothing) Then
                ' label_status_bkk is k = 78, so its original pair is 229/230.
                Me.Adapter.UpdateCommand.Parameters(78).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(78).Value = CType(label_status_bkk,String)
            End If
            If (label_status_lcb Is Nothing) Then
                ' label_status_lcb is k = 79, so its original pair is 231/232.
                Me.Adapter.UpdateCommand.Parameters(79).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(79).Value = CType(label_status_lcb,String)
            End If
            If (label_status_md Is Nothing) Then
                ' label_status_md is k = 80, the last new value, and its original is the final
                ' pair 233/234.
                Me.Adapter.UpdateCommand.Parameters(80).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(80).Value = CType(label_status_md,String)
            End If
            ' From slot 81 on, the arguments describe the row as it was read, not the new values.
            ' The five required string columns and the three value-type columns (arrival_date,
            ' seq_no, priority_no) take one slot each. Every other original takes two: a flag
            ' followed by the value. That gives 8 single slots plus 73 pairs: 8 + 146 = 154 slots,
            ' indices 81 to 234.
            If (Original_bl_no Is Nothing) Then
                ' The required originals throw as their new values do. A row whose stored value in
                ' one of these columns is null cannot be passed to this method at all.
                Throw New Global.System.ArgumentNullException("Original_bl_no")
            Else
                ' Slot 81 holds bl_no as it was read. Slot 0 and slot 81 come from separate
                ' arguments, so passing a new bl_no that differs from Original_bl_no changes the
                ' bl_no column of the matched row.
                Me.Adapter.UpdateCommand.Parameters(81).Value = CType(Original_bl_no,String)
            End If
            If (Original_callsign Is Nothing) Then
                ' Reaching this throw means slot 81 was set and slot 82 was not. Every new value
                ' in slots 0 to 80 is already in place on the command.
                Throw New Global.System.ArgumentNullException("Original_callsign")
            Else
                Me.Adapter.UpdateCommand.Parameters(82).Value = CType(Original_callsign,String)
            End If
            ' In each pair, the first slot is a flag: 1 when the original was null, 0 when it had
            ' a value. The second slot holds the value, or DBNull when there was none. In SQL an
            ' equality test against null is never true, so the flag is what lets a row whose
            ' column was null still be matched. The order is flag first, then value. Here gwt uses
            ' 83 for the flag and 84 for the value. Swapping them would put 0 or 1 where the
            ' weight belongs.
            If (Original_gwt.HasValue = true) Then
                ' CType(0, Object) boxes the Integer 0, so the flag parameter receives an Integer.
                ' Each branch sets both slots of its pair, so after this block the flag and the
                ' value always agree.
                Me.Adapter.UpdateCommand.Parameters(83).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(84).Value = CType(Original_gwt.Value,Decimal)
            Else
                ' An empty Original_gwt gives flag 1 in slot 83 and DBNull in slot 84. An
                ' Original_gwt of 12.5 gives flag 0 and 12.5 instead.
                Me.Adapter.UpdateCommand.Parameters(83).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(84).Value = Global.System.DBNull.Value
            End If
            ' For strings the branches are written the other way round, with Is Nothing tested
            ' first, but the meaning is the same: flag 1 with DBNull for null, flag 0 with the
            ' value otherwise. An original of "" goes out with flag 0 as an empty string, so it
            ' will not match a stored null.
            If (Original_wt_unit Is Nothing) Then
                ' An Original_wt_unit of Nothing gives flag 1 in slot 85 and DBNull in slot 86.
                ' "KGS" gives flag 0 and "KGS".
                Me.Adapter.UpdateCommand.Parameters(85).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(86).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(85).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(86).Value = CType(Original_wt_unit,String)
            End If
            ' Original_arrival_date has no flag and takes slot 87 alone. The pairs before it put
            ' the flag on odd slots (83, 85); from here the flag falls on even slots, starting
            ' with 88/89.
            Me.Adapter.UpdateCommand.Parameters(87).Value = CType(Original_arrival_date,Date)
            ' An Original_measurement of 3.25 sets slot 88 to 0 and slot 89 to 3.25. An empty one
            ' sets 1 and DBNull.
            If (Original_measurement.HasValue = true) Then
                Me.Adapter.UpdateCommand.Parameters(88).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(89).Value = CType(Original_measurement.Value,Decimal)
            Else
                Me.Adapter.UpdateCommand.Parameters(88).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(89).Value = Global.System.DBNull.Value
            End If
            ' Original_measurement_unit fills 90/91 and is tested on its own, so a stored
            ' measurement with a null unit is described by flag 0 at 88 and flag 1 at 90.
            If (Original_measurement_unit Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(90).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(91).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(90).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(91).Value = CType(Original_measurement_unit,String)
            End If
            ' Original_delivery_place fills 92/93. An original of "" gets flag 0 and the empty
            ' string, not flag 1.
            If (Original_delivery_place Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(92).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(93).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(92).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(93).Value = CType(Original_delivery_place,String)
            End If
            ' Original_cargo_type fills 94/95, and Original_cargo_movment below fills 96/97.
            If (Original_cargo_type Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(94).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(95).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(94).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(95).Value = CType(Original_cargo_type,String)
            End If
            If (Original_cargo_movment Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(96).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(97).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(96).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(97).Value = CType(Original_cargo_movment,String)
            End If
            ' The three original countries fill 98/99, 100/101 and 102/103, each with its own
            ' flag, so any mix of null and non-null countries can be described.
            If (Original_shipper_country Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(98).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(99).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(98).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(99).Value = CType(Original_shipper_country,String)
            End If
            If (Original_cnee_country Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(100).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(101).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(100).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(101).Value = CType(Original_cnee_country,String)
            End If
            If (Original_notify_country Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(102).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(103).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(102).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(103).Value = CType(Original_notify_country,String)
            End If
            ' An Original_no_of_pkg of 4 sets slot 104 to 0 and slot 105 to 4. An empty one sets 1
            ' and DBNull.
            If (Original_no_of_pkg.HasValue = true) Then
                Me.Adapter.UpdateCommand.Parameters(104).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(105).Value = CType(Original_no_of_pkg.Value,Decimal)
            Else
                Me.Adapter.UpdateCommand.Parameters(104).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(105).Value = Global.System.DBNull.Value
            End If
            ' Original_pkg_unit fills 106/107 and Original_shipagent_code fills 108/109. The
            ' single slot 110 comes next.
            If (Original_pkg_unit Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(106).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(107).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(106).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(107).Value = CType(Original_pkg_unit,String)
            End If
            If (Original_shipagent_code Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(108).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(109).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(108).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(109).Value = CType(Original_shipagent_code,String)
            End If
            ' Original_seq_no takes slot 110 alone, so the flags move back to odd slots, starting
            ' with 111/112.
            Me.Adapter.UpdateCommand.Parameters(110).Value = CType(Original_seq_no,Decimal)
            ' Each original charge amount and its currency are matched separately. A change to
            ' either half by someone else makes the whole update find no row.
            If (Original_total_freight.HasValue = true) Then
                ' An original total freight of 1500 sets slot 111 to 0 and slot 112 to 1500. An
                ' empty one sets 111 to 1 and 112 to DBNull.
                Me.Adapter.UpdateCommand.Parameters(111).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(112).Value = CType(Original_total_freight.Value,Decimal)
            Else
                Me.Adapter.UpdateCommand.Parameters(111).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(112).Value = Global.System.DBNull.Value
            End If
            ' Original_currency_total_freight fills 113/114, apart from the amount in 111/112.
            If (Original_currency_total_freight Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(113).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(114).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(113).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(114).Value = CType(Original_currency_total_freight,String)
            End If
            ' The remaining original charges follow the same layout: basic freight at 115/116, baf
            ' at 119/120, caf at 123/124, thc at 127/128, cy at 131/132 and cfs at 135/136, each
            ' followed by its currency pair.
            If (Original_basic_freight.HasValue = true) Then
                Me.Adapter.UpdateCommand.Parameters(115).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(116).Value = CType(Original_basic_freight.Value,Decimal)
            Else
                Me.Adapter.UpdateCommand.Parameters(115).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(116).Value = Global.System.DBNull.Value
            End If
            If (Original_currency_basic_freight Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(117).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(118).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(117).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(118).Value = CType(Original_currency_basic_freight,String)
            End If
            If (Original_baf.HasValue = true) Then
                Me.Adapter.UpdateCommand.Parameters(119).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(120).Value = CType(Original_baf.Value,Decimal)
            Else
                Me.Adapter.UpdateCommand.Parameters(119).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(120).Value = Global.System.DBNull.Value
            End If
            If (Original_currency_baf Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(121).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(122).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(121).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(122).Value = CType(Original_currency_baf,String)
            End If
            If (Original_caf.HasValue = true) Then
                Me.Adapter.UpdateCommand.Parameters(123).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(124).Value = CType(Original_caf.Value,Decimal)
            Else
                Me.Adapter.UpdateCommand.Parameters(123).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(124).Value = Global.System.DBNull.Value
            End If
            If (Original_currency_caf Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(125).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(126).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(125).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(126).Value = CType(Original_currency_caf,String)
            End If
            If (Original_thc_charge.HasValue = true) Then
                Me.Adapter.UpdateCommand.Parameters(127).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(128).Value = CType(Original_thc_charge.Value,Decimal)
            Else
                Me.Adapter.UpdateCommand.Parameters(127).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(128).Value = Global.System.DBNull.Value
            End If
            If (Original_currency_thc Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(129).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(130).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(129).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(130).Value = CType(Original_currency_thc,String)
            End If
            If (Original_cy_charge.HasValue = true) Then
                Me.Adapter.UpdateCommand.Parameters(131).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(132).Value = CType(Original_cy_charge.Value,Decimal)
            Else
                Me.Adapter.UpdateCommand.Parameters(131).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(132).Value = Global.System.DBNull.Value
            End If
            If (Original_currency_cy Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(133).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(134).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(133).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(134).Value = CType(Original_currency_cy,String)
            End If
            If (Original_cfs_charge.HasValue = true) Then
                Me.Adapter.UpdateCommand.Parameters(135).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(136).Value = CType(Original_cfs_charge.Value,Decimal)
            Else
                Me.Adapter.UpdateCommand.Parameters(135).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(136).Value = Global.System.DBNull.Value
            End If
            If (Original_currency_cfs Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(137).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(138).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(137).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(138).Value = CType(Original_currency_cfs,String)
            End If
            ' The three original party details fill 139/140, 141/142 and 143/144. Each value slot
            ' receives the full text passed.
            If (Original_shipper_detail Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(139).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(140).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(139).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(140).Value = CType(Original_shipper_detail,String)
            End If
            If (Original_cnee_detail Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(141).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(142).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(141).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(142).Value = CType(Original_cnee_detail,String)
            End If
            If (Original_notify_detail Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(143).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(144).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(143).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(144).Value = CType(Original_notify_detail,String)
            End If
            ' Original_goods_desc fills 145/146, and Original_marks_no fills 147/148.
            If (Original_goods_desc Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(145).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(146).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(145).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(146).Value = CType(Original_goods_desc,String)
            End If
            If (Original_marks_no Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(147).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(148).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(147).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(148).Value = CType(Original_marks_no,String)
            End If
            ' Original_msg_status fills 149/150, and Original_pol fills 151/152, the last pair
            ' before the two single slots 153 and 154.
            If (Original_msg_status Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(149).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(150).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(149).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(150).Value = CType(Original_msg_status,String)
            End If
            If (Original_pol Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(151).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(152).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(151).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(152).Value = CType(Original_pol,String)
            End If
            ' Original_priority_no at 153 and Original_reference_no at 154 are single slots back
            ' to back. Pairs resume at 155/156.
            Me.Adapter.UpdateCommand.Parameters(153).Value = CType(Original_priority_no,Integer)
            ' Original_reference_no throws just as reference_no does. Unlike
            ' Original_reference_no_det at 181/182, it has no flag slot.
            If (Original_reference_no Is Nothing) Then
                Throw New Global.System.ArgumentNullException("Original_reference_no")
            Else
                Me.Adapter.UpdateCommand.Parameters(154).Value = CType(Original_reference_no,String)
            End If
            ' The stored row is matched on this timestamp as on every other original. It must
            ' therefore be passed exactly as it was read; a value that was recomputed or altered
            ' finds no row, and the method returns 0.
            If (Original_last_update.HasValue = true) Then
                ' An Original_last_update with a value sets slot 155 to 0 and slot 156 to that
                ' Date. An empty one sets 155 to 1 and 156 to DBNull.
                Me.Adapter.UpdateCommand.Parameters(155).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(156).Value = CType(Original_last_update.Value,Date)
            Else
                Me.Adapter.UpdateCommand.Parameters(155).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(156).Value = Global.System.DBNull.Value
            End If
            ' Original_last_user fills 157/158, apart from the timestamp pair just before it.
            If (Original_last_user Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(157).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(158).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(157).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(158).Value = CType(Original_last_user,String)
            End If
            ' Original_port_of_discharge fills 159/160, Original_shed_no 161/162 and
            ' Original_un_number 163/164.
            If (Original_port_of_discharge Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(159).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(160).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(159).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(160).Value = CType(Original_port_of_discharge,String)
            End If
            If (Original_shed_no Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(161).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(162).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(161).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(162).Value = CType(Original_shed_no,String)
            End If
            If (Original_un_number Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(163).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(164).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(163).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(164).Value = CType(Original_un_number,String)
            End If
            ' Original_voyage takes slot 165 alone and throws on Nothing, like the new voyage. The
            ' next pair is 166/167.
            If (Original_voyage Is Nothing) Then
                ' The exception names "Original_voyage". By now slots 0 to 164 hold this call's
                ' values, and slot 165 onward still holds the previous call's.
                Throw New Global.System.ArgumentNullException("Original_voyage")
            Else
                Me.Adapter.UpdateCommand.Parameters(165).Value = CType(Original_voyage,String)
            End If
            ' Original_last_entry fills 166/167, and Original_cancel_status fills 168/169.
            If (Original_last_entry Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(166).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(167).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(166).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(167).Value = CType(Original_last_entry,String)
            End If
            If (Original_cancel_status Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(168).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(169).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(168).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(169).Value = CType(Original_cancel_status,String)
            End If
            ' Original_imo_class fills 170/171, Original_tax_registration_no 172/173 and
            ' Original_message_function 174/175.
            If (Original_imo_class Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(170).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(171).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(170).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(171).Value = CType(Original_imo_class,String)
            End If
            If (Original_tax_registration_no Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(172).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(173).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(172).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(173).Value = CType(Original_tax_registration_no,String)
            End If
            If (Original_message_function Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(174).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(175).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(174).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(175).Value = CType(Original_message_function,String)
            End If
            ' Original_active_status takes slot 176 alone. From 177/178 the pairs run without a
            ' break to 233/234.
            If (Original_active_status Is Nothing) Then
                ' This is the last check that can throw. Once it passes, every remaining block
                ' writes a flag and a value without any test that can fail.
                Throw New Global.System.ArgumentNullException("Original_active_status")
            Else
                Me.Adapter.UpdateCommand.Parameters(176).Value = CType(Original_active_status,String)
            End If
            ' Original_cnee_or_notify_party fills 177/178, the first pair of the unbroken run that
            ' ends at 233/234.
            If (Original_cnee_or_notify_party Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(177).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(178).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(177).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(178).Value = CType(Original_cnee_or_notify_party,String)
            End If
            If (Original_c_select_export Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(179).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(180).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(179).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(180).Value = CType(Original_c_select_export,String)
            End If
            ' Original_reference_no_det fills 181/182 and may be Nothing, unlike
            ' Original_reference_no at 154.
            If (Original_reference_no_det Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(181).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(182).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(181).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(182).Value = CType(Original_reference_no_det,String)
            End If
            If (Original_received_ctrn_no Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(183).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(184).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(183).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(184).Value = CType(Original_received_ctrn_no,String)
            End If
            If (Original_cancel_desc Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(185).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(186).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(185).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(186).Value = CType(Original_cancel_desc,String)
            End If
            ' Original_label_status fills 187/188, set apart from the three suffixed label
            ' statuses at 229 to 234.
            If (Original_label_status Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(187).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(188).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(187).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(188).Value = CType(Original_label_status,String)
            End If
            If (Original_agent_code Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(189).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(190).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(189).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(190).Value = CType(Original_agent_code,String)
            End If
            If (Original_mbl_no Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(191).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(192).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(191).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(192).Value = CType(Original_mbl_no,String)
            End If
            ' The three original comtaxno columns fill 193/194, 195/196 and 197/198.
            If (Original_shipper_comtaxno Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(193).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(194).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(193).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(194).Value = CType(Original_shipper_comtaxno,String)
            End If
            If (Original_consignee_comtaxno Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(195).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(196).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(195).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(196).Value = CType(Original_consignee_comtaxno,String)
            End If
            If (Original_notify_comtaxno Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(197).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(198).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(197).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(198).Value = CType(Original_notify_comtaxno,String)
            End If
            ' The three original all_desc columns fill 199/200, 201/202 and 203/204.
            If (Original_shipper_all_desc Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(199).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(200).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(199).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(200).Value = CType(Original_shipper_all_desc,String)
            End If
            If (Original_consignee_all_desc Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(201).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(202).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(201).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(202).Value = CType(Original_consignee_all_desc,String)
            End If
            If (Original_notify_all_desc Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(203).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(204).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(203).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(204).Value = CType(Original_notify_all_desc,String)
            End If
            ' The three original branch columns fill 205/206, 207/208 and 209/210.
            If (Original_shipper_branch Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(205).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(206).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(205).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(206).Value = CType(Original_shipper_branch,String)
            End If
            If (Original_consignee_branch Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(207).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(208).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(207).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(208).Value = CType(Original_consignee_branch,String)
            End If
            If (Original_notify_branch Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(209).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(210).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(209).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(210).Value = CType(Original_notify_branch,String)
            End If
            ' Original_UCR fills 211/212. The applicant and container columns follow at 213 to
            ' 222.
            If (Original_UCR Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(211).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(212).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(211).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(212).Value = CType(Original_UCR,String)
            End If
            If (Original_applicant_comtaxno Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(213).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(214).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(213).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(214).Value = CType(Original_applicant_comtaxno,String)
            End If
            If (Original_applicant_branch Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(215).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(216).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(215).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(216).Value = CType(Original_applicant_branch,String)
            End If
            If (Original_container_opt_branch Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(217).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(218).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(217).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(218).Value = CType(Original_container_opt_branch,String)
            End If
            If (Original_applicant_all_desc Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(219).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(220).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(219).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(220).Value = CType(Original_applicant_all_desc,String)
            End If
            If (Original_applicant_code Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(221).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(222).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(221).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(222).Value = CType(Original_applicant_code,String)
            End If
            ' Original_shipping_code, Original_consignee_code and Original_notify_code fill
            ' 223/224, 225/226 and 227/228.
            If (Original_shipping_code Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(223).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(224).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(223).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(224).Value = CType(Original_shipping_code,String)
            End If
            If (Original_consignee_code Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(225).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(226).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(225).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(226).Value = CType(Original_consignee_code,String)
            End If
            If (Original_notify_code Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(227).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(228).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(227).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(228).Value = CType(Original_notify_code,String)
            End If
            ' Original_label_status_bkk fills 229/230, and Original_label_status_lcb fills
            ' 231/232.
            If (Original_label_status_bkk Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(229).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(230).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(229).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(230).Value = CType(Original_label_status_bkk,String)
            End If
            If (Original_label_status_lcb Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(231).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(232).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(231).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(232).Value = CType(Original_label_status_lcb,String)
            End If
            ' This is the last pair, 233/234, so the command needs at least 235 parameters. An
            ' index past the end of its list throws while the values are being set, before
            ' anything is sent.
            If (Original_label_status_md Is Nothing) Then
                Me.Adapter.UpdateCommand.Parameters(233).Value = CType(1,Object)
                Me.Adapter.UpdateCommand.Parameters(234).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.UpdateCommand.Parameters(233).Value = CType(0,Object)
                Me.Adapter.UpdateCommand.Parameters(234).Value = CType(Original_label_status_md,String)
            End If
            ' The state is read before anything is opened so the Finally block can restore it. A
            ' connection the caller opened, for instance to share across several updates, stays
            ' open after this call.
            Dim previousConnectionState As Global.System.Data.ConnectionState = Me.Adapter.UpdateCommand.Connection.State
            ' ConnectionState is a set of flags, so this test checks only the Open bit instead of
            ' comparing for equality. A connection that reports Open together with another bit,
            ' such as Executing or Fetching, counts as already open and is not opened a second
            ' time.
            If ((Me.Adapter.UpdateCommand.Connection.State And Global.System.Data.ConnectionState.Open)  _
                        <> Global.System.Data.ConnectionState.Open) Then
                ' A connection that was closed is opened just for this statement and closed again
                ' in Finally.
                Me.Adapter.UpdateCommand.Connection.Open
            End If
            ' Try begins only after Open. If Connection.Open throws, the Try is never entered, the
            ' Finally below does not run, and the exception reaches the caller with nothing sent.
            Try 
                ' The result is the number of rows the statement changed. The stored row is
                ' matched on every original value, so 0 means no row still holds all of those
                ' originals, for instance because another user edited or removed it after it was
                ' read. No error is raised in that case. Callers must check for 0 to learn that
                ' their edit was not saved.
                Dim returnValue As Integer = Me.Adapter.UpdateCommand.ExecuteNonQuery
                ' The Return sits inside Try, so the Finally block still runs and restores the
                ' connection before the count reaches the caller.
                Return returnValue
            Finally
                ' A connection is closed here only if it was Closed on entry. Any other starting
                ' state is left as it was. Because this sits in Finally, the close also runs when
                ' ExecuteNonQuery throws.
                If (previousConnectionState = Global.System.Data.ConnectionState.Closed) Then
                    ' Close acts on the same connection whose state was saved before the open. For
                    ' a call that starts Closed, the connection therefore ends Closed whether the
                    ' statement returns a count or throws.
                    Me.Adapter.UpdateCommand.Connection.Close
                End If
            End Try
        End Function
        
    End Class
    
End Namespace
