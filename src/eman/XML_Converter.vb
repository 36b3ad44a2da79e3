' eman.XML_Converter: the program's own converter from the document flat files (the fixed-width records the
' document forms export, code page 874) to the customs XML messages that Send & Receive hands to the gateway.
Imports System.IO
Imports System.Text
Imports System.Xml

Namespace Global.eman

    Public Class XML_Converter

        ''' <summary>
        ''' Reads the flat file sInPath of sDocType (CUSREP, SAOPER, MMAN, CLIS, CANCEL or RMMAN), the record kind
        ''' known by its length as in writeGrid, and writes the same XML once for each department passed (TCD,
        ''' PATBKK, THPATLCB, MD, OPS, private port) into the folder sOutPath, named
        ''' ebxml_&lt;VSED|SAOPER|MMAN|CLIS|CANMAN|RMMAN&gt;_&lt;reference&gt;_&lt;yyyyMMddHHmmss&gt;_&lt;details&gt;_0000_M_&lt;department&gt;.xml (lower case, as Send &amp; Receive's "*.xml" clean-ups look for it).
        ''' With no department passed, as from the document forms' Export XML, the file is written for TCD.
        ''' A missing output folder is made.
        ''' A missing flat file writes nothing.
        ''' </summary>
        Public Sub GenFlateToXML(ByVal sDocType As String, ByVal sInPath As String, ByVal sOutPath As String, ByVal sTCD As String, ByVal sPAT As String, ByVal sLCB As String, ByVal sMD As String, ByVal sOPS As String, ByVal sPPort As String)
            ' The check runs before anything is read, created or written, so a missing flat file
            ' leaves no output folder and no file behind, and a caller has no return value to
            ' learn of it.
            If Not File.Exists(sInPath) Then Exit Sub

            ' Code page 874 is single-byte, so each character is one byte and Len of a line equals
            ' the record's width. ReadAllLines strips the line ends.
            Dim aLines() As String = File.ReadAllLines(sInPath, Encoding.GetEncoding(874))
            Dim sRoot As String = ""
            Dim sName As String = ""
            ' UCase lets "cancel" match "CANCEL". Any other type leaves sRoot and sName empty, and
            ' WriteStartElement below then gets an empty name, which XmlWriter rejects with an
            ' exception.
            Select Case UCase(sDocType)
                Case "CUSREP"
                    sRoot = "CustomsVesselSchedule"
                    sName = "VSED"
                Case "SAOPER"
                    sRoot = "CustomsShipAgentOperator"
                    sName = "SAOPER"
                Case "MMAN"
                    sRoot = "CustomsMasterSeaCargoManifest"
                    sName = "MMAN"
                Case "CLIS"
                    sRoot = "CustomsContainerList"
                    sName = "CLIS"
                Case "CANCEL"
                    sRoot = "CustomsCancelManifest"
                    sName = "CANMAN"
                Case "RMMAN"
                    sRoot = "CustomsChangeManifest"
                    sName = "RMMAN"
            End Select
            ' Every element is written in this one namespace, and the same string is later given
            ' as the schemaLocation value.
            Dim sNs As String = "http://ebxml.customs.go.th/XMLSchema/" & sRoot & "_1_00"
            ' sRef stays empty when no header record is found, and the file name then has an empty
            ' reference between its underscores. If several header records appear, the last one
            ' names the file.
            Dim sRef As String = ""
            ' Counts the GoodsShipment elements opened. Goods uses it to decide whether one must
            ' be closed first, CANMAN uses it to spot its first record, and it ends up in the file
            ' name.
            Dim iCount As Integer = 0
            ' s is the current record. F, Num and Dt read it through their closures, so assigning
            ' s in the loop switches every helper to the new line.
            Dim s As String = ""
            ' The whole message is built once in memory so that the same bytes can be written for
            ' each department at the end.
            Dim ms As New MemoryStream
            Dim xs As New XmlWriterSettings
            xs.Indent = True
            Dim xw As XmlWriter = XmlWriter.Create(ms, xs)

            ' F is the trimmed field at a 1-based position of the current record s. Optional elements (Opt) are
            ' left out when blank; the readers give those a default, or run CInt on them.
            Dim F As Func(Of Integer, Integer, String) = Function(iPos As Integer, iLen As Integer) Trim(Mid(s, iPos, iLen))
            ' El always writes its element, so a blank field gives an empty element. Only Opt
            ' drops blanks.
            Dim El As Action(Of String, String) = Sub(sEl As String, sVal As String) xw.WriteElementString(sEl, sNs, sVal)
            Dim Opt As Action(Of String, String) = Sub(sEl As String, sVal As String)
                                                       If sVal <> "" Then El(sEl, sVal)
                                                   End Sub
            ' Grp only opens an element. Each call needs a matching WriteEndElement, except
            ' GoodsShipment, which Goods or WriteEndDocument closes.
            Dim Grp As Action(Of String) = Sub(sEl As String) xw.WriteStartElement(sEl, sNs)
            ' A weight or amount is its integer part and its decimals, e.g. "    1234" and "500" give "1234.500".
            Dim Num As Func(Of Integer, Integer, Integer, String) = Function(iPos As Integer, iLen As Integer, iDec As Integer) F(iPos, iLen) & "." & F(iPos + iLen, iDec)
            ' yyyyMMdd becomes yyyy-MM-dd.
            Dim Dt As Func(Of Integer, String) = Function(iPos As Integer) Mid(s, iPos, 4) & "-" & Mid(s, iPos + 4, 2) & "-" & Mid(s, iPos + 6, 2)
            ' Both children are written even when blank.
            Dim Party As Action(Of String, String, String) = Sub(sEl As String, sTax As String, sBranch As String)
                                                                 Grp(sEl)
                                                                 El("TaxNumber", sTax)
                                                                 El("Branch", sBranch)
                                                                 xw.WriteEndElement()
                                                             End Sub
            ' MMAN party block of 791: name 70, tax 17, branch 6, full name and address 512, street 70, district 35,
            ' sub-province 35, province 35, postcode 9, country 2.
            Dim Info As Action(Of String, Integer) = Sub(sEl As String, p As Integer)
                                                         ' A party whose whole 791-character block is blank
                                                         ' is left out entirely.
                                                         If F(p, 791) = "" Then Exit Sub
                                                         Grp(sEl)
                                                         El("Name", F(p, 70))
                                                         ' Branch is written only together with a tax number.
                                                         If F(p + 70, 17) <> "" Then
                                                             El("TaxNumber", F(p + 70, 17))
                                                             El("Branch", F(p + 87, 6))
                                                         End If
                                                         Opt("StreetAndNumber", F(p + 605, 70))
                                                         Opt("District", F(p + 675, 35))
                                                         Opt("SubProvince", F(p + 710, 35))
                                                         Opt("Province", F(p + 745, 35))
                                                         Opt("Postcode", F(p + 780, 9))
                                                         El("CountryCode", F(p + 789, 2))
                                                         ' NameAndAddress is stored at p+93, right after the
                                                         ' branch, but it is written last, so element order
                                                         ' differs from record order.
                                                         Opt("NameAndAddress", F(p + 93, 512))
                                                         xw.WriteEndElement()
                                                     End Sub
            ' Each detail record opens a GoodsShipment, closing the one before; the records that follow it
            ' (containers, racks, reasons) are written inside it.
            Dim Goods As Action = Sub()
                                      ' Records such as containers or reasons that come before the
                                      ' first detail record are written directly under the root.
                                      If iCount > 0 Then xw.WriteEndElement()
                                      Grp("GoodsShipment")
                                      iCount = iCount + 1
                                  End Sub

            xw.WriteStartDocument()
            xw.WriteStartElement(sRoot, sNs)
            ' Declares the ds and xsi prefixes on the root. Only xsi is used, for the
            ' schemaLocation attribute written next.
            xw.WriteAttributeString("xmlns", "ds", Nothing, "http://www.w3.org/2000/09/xmldsig#")
            xw.WriteAttributeString("xmlns", "xsi", Nothing, "http://www.w3.org/2001/XMLSchema-instance")
            xw.WriteAttributeString("xsi", "schemaLocation", "http://www.w3.org/2001/XMLSchema-instance", sNs)
            For Each sRecord As String In aLines
                s = sRecord
                ' The key is the document name joined to the line length. For example, a
                ' 34-character MMAN line gives "MMAN34". Blank lines and lines of any other length
                ' match no Case and are skipped without notice.
                Select Case sName & Len(s)
                    ' CUSREP files use the VSED keys, because sName rather than sDocType builds
                    ' the key.
                    Case "VSED299"
                        sRef = F(1, 13)
                        Grp("DocumentControl")
                        El("ReferenceNumber", sRef)
                        El("ModeOfTransport", F(14, 1))
                        El("ProcessingIndicator", F(15, 2))
                        El("TypeOfTransport", F(17, 2))
                        Party("ShipAgentInfo", F(19, 17), F(36, 6))
                        El("Callsign", F(42, 35))
                        El("VesselName", F(77, 35))
                        El("MasterName", F(112, 70))
                        El("Nationality", F(182, 2))
                        Grp("TonnageInfo")
                        ' Num(209, 11, 3) reads the integer part from 209 to 219 and the decimals
                        ' from 220 to 222, so Gross starts at 223. Positions 184 to 208 are never
                        ' read.
                        El("Net", Num(209, 11, 3))
                        El("Gross", Num(223, 11, 3))
                        El("DeadWeight", F(237, 18))
                        xw.WriteEndElement()
                        El("IMONumber", F(255, 10))
                        El("RegistrationID", F(265, 35))
                        xw.WriteEndElement()
                    Case "VSED101"
                        Goods()
                        ' VoyageNumber at 6 is written before DischargeLoadPort at 1. The XML
                        ' order is fixed here, not by the record layout.
                        El("VoyageNumber", F(6, 17))
                        El("DischargeLoadPort", F(1, 5))
                        Grp("ExpectedArrivalDepartureInfo")
                        ' Dt(23) takes the year from 23 to 26, the month from 27 to 28 and the day
                        ' from 29 to 30. The time follows at 31. Dt does not trim, so a blank date
                        ' yields spaces around the dashes.
                        El("Date", Dt(23))
                        El("Time", F(31, 8))
                        xw.WriteEndElement()
                        Grp("BerthInfo")
                        El("Number", F(55, 5))
                        El("Date", Dt(39))
                        El("Time", F(47, 8))
                        xw.WriteEndElement()
                        El("LastPort", F(60, 5))
                        El("NextPort", F(65, 5))
                        El("NumberOfMaster", F(70, 5))
                        El("NumberOfHouse", F(75, 5))
                        El("NumberOfContainers", F(80, 6))
                        Grp("TotalGrossWeightInfo")
                        ' Num(86, 8, 3) covers 86 to 96, leaving 97 to 99 for the unit code.
                        El("Weight", Num(86, 8, 3))
                        El("UnitCode", F(97, 3))
                        xw.WriteEndElement()
                        El("MessageFunction", F(100, 1))
                        El("LastEntry", F(101, 1))
                    Case "SAOPER176"
                        sRef = F(1, 13)
                        Grp("DocumentControl")
                        El("ReferenceNumber", sRef)
                        El("ReceivedControlNumber", F(14, 17))
                        Party("CompanyInfo", F(31, 17), F(48, 6))
                        Party("ShipAgentInfo", F(54, 17), F(71, 6))
                        El("Callsign", F(77, 35))
                        El("VoyageNumber", F(112, 17))
                        El("BerthDate", Dt(129))
                        El("DischargeLoadPort", F(137, 5))
                        El("RegistrationID", F(142, 35))
                        xw.WriteEndElement()
                    Case "SAOPER59"
                        Goods()
                        Party("ContainerOperatorsInfo", F(1, 17), F(18, 6))
                        El("NumberOfHouse", F(24, 5))
                        El("NumberOfContainers", F(29, 6))
                        Grp("TotalGrossWeightInfo")
                        El("Weight", Num(35, 8, 3))
                        El("UnitCode", F(46, 3))
                        xw.WriteEndElement()
                        Grp("TotalPackageInfo")
                        El("Amount", F(49, 8))
                        El("UnitCode", F(57, 2))
                        xw.WriteEndElement()
                        El("LastEntry", F(59, 1))
                    Case "MMAN171"
                        sRef = F(1, 13)
                        Grp("DocumentControl")
                        El("ReferenceNumber", sRef)
                        El("ReceivedControlNumber", F(14, 17))
                        Party("ShipAgentInfo", F(31, 17), F(48, 6))
                        Party("ContainerOperatorInfo", F(54, 17), F(71, 6))
                        El("Callsign", F(77, 35))
                        El("VoyageNumber", F(112, 17))
                        El("BerthDate", Dt(129))
                        El("RegistrationID", F(137, 35))
                        xw.WriteEndElement()
                    ' The four party blocks sit 791 apart: shipper at 55, UCR 35 wide at 846,
                    ' consignee at 881, notify party at 1672 and applicant at 2463. The last block
                    ' ends at 3253, just before the weight at 3254.
                    Case "MMAN4460"
                        Goods()
                        El("MasterBL", F(1, 35))
                        El("PortOfLoading", F(36, 5))
                        El("PortOfDischarge", F(41, 5))
                        Opt("PlaceOfDelivery", F(46, 5))
                        El("ShedNumberReleasePort", F(51, 4))
                        Info("ShipperInfo", 55)
                        Opt("UCR", F(846, 35))
                        Info("ConsigneeInfo", 881)
                        Info("NotifyPartyInfo", 1672)
                        Info("TranshipmentApplicantInfo", 2463)
                        Grp("TotalGrossWeightInfo")
                        El("Weight", Num(3254, 8, 3))
                        El("UnitCode", F(3265, 3))
                        xw.WriteEndElement()
                        Grp("TotalPackageInfo")
                        El("Amount", F(3268, 8))
                        El("UnitCode", F(3276, 2))
                        xw.WriteEndElement()
                        Grp("MeasurementInfo")
                        El("Measurement", Num(3278, 8, 3))
                        El("UnitCode", F(3289, 3))
                        xw.WriteEndElement()
                        El("ShippingMarks", F(3292, 512))
                        El("CargoMovement", F(3804, 2))
                        El("DescriptionOfGoods", F(3806, 512))
                        El("GoodsCargoType", F(4318, 1))
                        Opt("UNDGNumber", F(4319, 4))
                        Opt("IMOClass", F(4323, 4))
                        ' Seven charges of 19 (amount 14, decimals 2, currency 3); one left blank is left out.
                        Dim aFreight() As String = {"TotalFreightInfo", "BasicFreightInfo", "BAFInfo", "CAFInfo", "THCInfo", "CYChargeInfo", "CFSChargeInfo"}
                        ' Charge i starts at 4327 + i*19, with its currency 16 places later. For i
                        ' = 6 the amount is 4441 to 4454, the decimals are 4455 to 4456 and the
                        ' currency is 4457 to 4459, which leaves 4460 for LastEntry.
                        For i As Integer = 0 To 6
                            If F(4327 + i * 19, 14) <> "" Then
                                Grp(aFreight(i))
                                El("Value", Num(4327 + i * 19, 14, 2))
                                El("CurrencyCode", F(4343 + i * 19, 3))
                                xw.WriteEndElement()
                            End If
                        Next
                        El("LastEntry", F(4460, 1))
                    ' A container record lands inside whichever GoodsShipment is open, so it
                    ' belongs to the detail record just before it.
                    Case "MMAN34"
                        Grp("ContainerDetail")
                        El("Number", F(1, 17))
                        El("Status", F(18, 3))
                        El("RackIndicator", F(21, 4))
                        El("GoodsCargoType", F(25, 1))
                        Opt("UNDGNumber", F(26, 4))
                        Opt("IMOClass", F(30, 4))
                        El("LastEntry", F(34, 1))
                        xw.WriteEndElement()
                    Case "CLIS142"
                        sRef = F(1, 13)
                        Grp("DocumentControl")
                        El("ReferenceNumber", sRef)
                        El("ReceivedControlNumber", F(14, 17))
                        El("ProcessingIndicator", F(31, 2))
                        Party("ShipAgentInfo", F(33, 17), F(50, 6))
                        El("Callsign", F(56, 35))
                        El("VoyageNumber", F(91, 17))
                        El("RegistrationID", F(108, 35))
                        xw.WriteEndElement()
                    Case "CLIS775"
                        Goods()
                        ' ContainerInfo takes its fields from 1 to 40 and from 134 to 165. The
                        ' fields from 41 to 133 are written after it closes, as siblings inside
                        ' the GoodsShipment.
                        Grp("ContainerInfo")
                        El("Number", F(1, 17))
                        El("TaxNumber", F(18, 17))
                        El("Branch", F(35, 6))
                        El("SizeAndTypeCode", F(134, 4))
                        Opt("Action", F(138, 2))
                        El("Status", F(140, 3))
                        Opt("Type", F(143, 2))
                        Opt("Material", F(145, 1))
                        Opt("ReeferTemperature", F(146, 5))
                        Opt("Overheight", F(151, 3))
                        Opt("OverlenghtFore", F(154, 3))
                        Opt("OverlenghtAfter", F(157, 3))
                        Opt("OverwidthRight", F(160, 3))
                        Opt("OverwidthLeft", F(163, 3))
                        xw.WriteEndElement()
                        El("PortOfLoading", F(41, 5))
                        El("PlaceOfOrigin", F(46, 5))
                        El("PortOfDischarge", F(51, 5))
                        Opt("PlaceOfDelivery", F(56, 5))
                        El("ShedNumberReleasePort", F(61, 4))
                        Opt("PortOfTransited", F(65, 5))
                        Opt("FinalPort", F(70, 5))
                        Opt("StowagePosition", F(75, 7))
                        Opt("SecondCallsign", F(82, 35))
                        Opt("SecondVoyageNumber", F(117, 17))
                        Opt("eSealNumber", F(166, 35))
                        Opt("UNDGNumber", F(201, 4))
                        Opt("IMOClass", F(205, 4))
                        Opt("CommodityName", F(209, 35))
                        Grp("TotalGrossWeightInfo")
                        ' Num(244, 10, 6) reads the integer part from 244 to 253 and six decimals
                        ' from 254 to 259. The unit code follows at 260.
                        El("Weight", Num(244, 10, 6))
                        El("UnitCode", F(260, 3))
                        xw.WriteEndElement()
                        Opt("Remark", F(263, 512))
                        El("LastEntry", F(775, 1))
                    Case "CLIS274"
                        ' A rack of the container: the program's XML import shows Number, Status and RackIndicator
                        ' in the columns "Number of Rack", "Rack Type Description" and "Container Weight (KGM)".
                        Grp("ContainerDetail")
                        El("Number", F(1, 6))
                        El("Status", F(7, 256))
                        ' RackIndicator carries a weight, 263 to 270 plus decimals 271 to 273, for
                        ' example "1200.500", which leaves 274 for LastEntry.
                        El("RackIndicator", Num(263, 8, 3))
                        El("LastEntry", F(274, 1))
                        xw.WriteEndElement()
                    ' Each CANMAN record becomes one GoodsShipment, so iCount ends up as the
                    ' number of records.
                    Case "CANMAN201"
                        ' Every record repeats the header fields; the first one gives the DocumentControl.
                        If iCount = 0 Then
                            sRef = F(1, 13)
                            Grp("DocumentControl")
                            El("ReferenceNumber", sRef)
                            El("DocumentType", F(14, 10))
                            Party("CompanyInfo", F(24, 17), F(41, 6))
                            El("ReceivedControlNumber", F(47, 17))
                            El("DischargeLoadPort", F(64, 5))
                            Party("ShipAgentInfo", F(69, 17), F(86, 6))
                            El("RegistrationID", F(167, 35))
                            xw.WriteEndElement()
                        End If
                        Goods()
                        ' The operator party is written only when its tax number is present.
                        ' Otherwise it would appear with empty children.
                        If F(92, 17) <> "" Then Party("ContainerOperatorInfo", F(92, 17), F(109, 6))
                        Opt("ContainerNumber", F(115, 17))
                        Opt("MasterBL", F(132, 35))
                    Case "RMMAN187"
                        sRef = F(1, 13)
                        Grp("DocumentControl")
                        El("ReferenceNumber", sRef)
                        Party("CompanyInfo", F(14, 17), F(31, 6))
                        El("DocumentType", F(37, 10))
                        El("ModeOfTransport", F(47, 1))
                        El("DischargeLoadPort", F(48, 5))
                        El("ReceivedControlNumber", F(53, 17))
                        El("VesselName", F(70, 35))
                        El("VoyageNumber", F(105, 17))
                        El("BerthDate", Dt(122))
                        Party("ShipAgentInfo", F(130, 17), F(147, 6))
                        El("RegistrationID", F(153, 35))
                        xw.WriteEndElement()
                    ' An amendment record opens its own GoodsShipment. The RMMAN13 reason records
                    ' that follow are nested inside it.
                    Case "RMMAN82"
                        Goods()
                        El("Action", F(1, 1))
                        If F(2, 17) <> "" Then Party("ContainerOperatorInfo", F(2, 17), F(19, 6))
                        Opt("NumberOfHouse", F(25, 5))
                        Opt("ContainerNumber", F(30, 17))
                        Opt("MasterBL", F(47, 35))
                        El("LastEntry", F(82, 1))
                    Case "RMMAN13"
                        Grp("ReasonInfo")
                        El("Type", F(1, 2))
                        El("Code", F(3, 10))
                        El("LastEntry", F(13, 1))
                        xw.WriteEndElement()
                End Select
            Next
            ' Closes the open GoodsShipment and the root.
            xw.WriteEndDocument()
            ' Closing the writer flushes its buffered output into ms before ToArray reads it.
            xw.Close()

            ' sOutPath is a folder, with or without its closing separator, or the sent_path pattern itself.
            Dim sFolder As String = sOutPath
            ' A search pattern is cut after its last separator, so "C:\out\*.xml" becomes
            ' "C:\out\". A pattern with no separator gives an empty folder, and the file then goes
            ' to the current directory.
            If InStr(sFolder, "*") > 0 Then sFolder = Left(sFolder, InStrRev(Replace(sFolder, "/", "\"), "\"))
            ' Adds a separator so that the file name does not run into the folder name.
            If sFolder <> "" And Not sFolder.EndsWith("\") And Not sFolder.EndsWith("/") Then sFolder = sFolder & Path.DirectorySeparatorChar
            ' CreateDirectory also makes missing parent folders and does nothing if the folder
            ' already exists.
            If sFolder <> "" Then Directory.CreateDirectory(sFolder)
            ' Format pads the count to at least four digits, so 12 gives "0012". The timestamp is
            ' to the second, so a second run in the same second with the same reference and count
            ' overwrites the file.
            Dim sFile As String = sFolder & "ebxml_" & sName & "_" & sRef & "_" & Format(Now, "yyyyMMddHHmmss") & "_" & Format(iCount, "0000") & "_0000_M_"
            ' The six arguments are departments in a fixed order. The cancellation handler fills
            ' only the first one, with "TCD", and passes empty strings for the rest.
            Dim aDept() As String = {sTCD, sPAT, sLCB, sMD, sOPS, sPPort}
            ' A blank department is skipped. When all are blank, one file is still written for
            ' TCD.
            If Trim(Join(aDept, "")) = "" Then aDept = New String() {"TCD"}
            For Each sDept As String In aDept
                ' The department is trimmed before it goes into the name. A department passed
                ' twice writes the same file twice with identical bytes.
                If Trim(sDept) <> "" Then File.WriteAllBytes(sFile & Trim(sDept) & ".xml", ms.ToArray())
            Next
        End Sub

    End Class

End Namespace
