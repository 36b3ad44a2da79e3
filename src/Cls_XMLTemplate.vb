' Turns fixed-width text records into XML fragments for two customs message types: a transhipment
' transit entry (the TSHIP methods) and a transition control document (the TGDS methods). Each Gen
' method takes one record line and cuts it into fields with Mid at fixed 1-based positions. It
' then trims, zero-pads, splits in implied decimals or escapes the values and appends tagged
' elements to a StringBuilder, whose text it returns. The Header and Footer methods supply the
' root element's opening and closing, and the two ControlItem footers close elements that their
' Gen methods leave open. A caller must therefore join the pieces in document order. No method
' reads or changes instance state, so every result depends only on the line passed in.
Option Strict Off
Option Explicit On

Imports System.Text
Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' Each generator is a plain string-in, string-out function, so one instance can serve any number
''' of records in any order; only the order in which the caller joins the returned fragments decides
''' whether the final XML is well formed.
''' </summary>
Public Class Cls_XMLTemplate
    Dim Conn As New Cls_connection(modGParam.StrConn)
    Dim ds As New DataSet
    Dim dt As DataTable
    Dim dr As DataRow

    ''' <summary>
    ''' Left-pads str_running with zeros to lens characters by making lens minus the current length
    ''' spaces and turning them into "0"; for example "12" with lens 6 gives Space(4), which becomes
    ''' "0000", and the result is "000012". A string already lens long gets no padding. A longer one
    ''' gives Space a negative count, which raises an ArgumentException. The callers here trim a
    ''' field cut to exactly lens characters, so they never reach that case.
    ''' </summary>
    Function FullZero(ByVal str_running As String, ByVal lens As Integer) As String
        Dim str_addZero As String = ""
        Dim numUse As Integer

        numUse = Len(str_running)
        str_addZero = Space(lens - numUse).Replace(" ", "0") & str_running

        FullZero = str_addZero
    End Function
    ''============Tgds line  Function================
    Function GenXMLTSHIPControl(ByVal Line As String) As String
        ' Builds the DocumentControl element from one control record of 559 characters. Positions
        ' 1-232 hold reference, indicator, type, applicant tax number, branch and names; 233-418
        ' hold the applicant address; 419-487 hold broker and guarantee data; 488-559 hold amount,
        ' incentive ID, bond port and registration ID. A shorter line is not rejected: Mid returns
        ' an empty string for any field that starts past the end, so trailing optional blocks drop
        ' out and required tags come out empty.
        Dim xmlK As New StringBuilder

        Dim ReferenceNumber As String
        Dim ProcessingIndicator As String
        Dim TranshipmentType As String
        Dim TaxNumber As String
        Dim Branch As String
        Dim EnglishName As String
        Dim ThaiName As String
        Dim StreetAndNumber As String
        Dim District As String
        Dim SubProvince As String
        Dim Province As String
        Dim Postcode As String
        Dim CountryCode As String
        Dim TaxNumberb As String
        Dim Branchb As String

        Dim Method As String
        Dim [Type] As String
        Dim BankCode As String
        Dim BankBranchCode As String
        Dim AccountNumber As String
        Dim TotalAmount As String
        Dim IDincentive As String
        Dim Bondport As String
        Dim RegistrationID As String

        ' Each start equals the previous start plus its width (1+13=14, 14+2=16, 16+4=20 and so
        ' on), so the fields tile the record without gaps; widening one field means moving every
        ' later start by the same amount.
        ReferenceNumber = Mid(Line, 1, 13)
        ProcessingIndicator = Mid(Line, 14, 2)
        TranshipmentType = Mid(Line, 16, 4)
        TaxNumber = Mid(Line, 20, 17)
        Branch = Mid(Line, 37, 6)
        EnglishName = Mid(Line, 43, 70)
        ThaiName = Mid(Line, 113, 120)

        ' The applicant address occupies 233-418: street 70, district, sub-province and province
        ' 35 each, postcode 9 and a two-character country code.
        StreetAndNumber = Mid(Line, 233, 70)
        District = Mid(Line, 303, 35)
        SubProvince = Mid(Line, 338, 35)
        Province = Mid(Line, 373, 35)
        Postcode = Mid(Line, 408, 9)
        CountryCode = Mid(Line, 417, 2)

        ' The broker tax number and branch (419-441), then guarantee method, type, bank, branch
        ' and account (442-487), are read even when blank; the optional blocks below decide from
        ' their first field whether to emit them.
        TaxNumberb = Mid(Line, 419, 17)
        Branchb = Mid(Line, 436, 6)
        Method = Mid(Line, 442, 1)
        [Type] = Mid(Line, 443, 1)
        BankCode = Mid(Line, 444, 3)
        BankBranchCode = Mid(Line, 447, 6)
        AccountNumber = Mid(Line, 453, 35)

        ' TotalAmount is 16 digits with two implied decimals and is split into integer and
        ' fraction only inside the guarantee block.
        TotalAmount = Mid(Line, 488, 16)
        IDincentive = Mid(Line, 504, 17)
        Bondport = Mid(Line, 521, 4)
        RegistrationID = Mid(Line, 525, 35)

        xmlK.AppendLine("<DocumentControl>")
        xmlK.AppendLine(String.Format("<ReferenceNumber>{0}</ReferenceNumber>", Trim(ReferenceNumber)))
        xmlK.AppendLine(String.Format("<ProcessingIndicator>{0}</ProcessingIndicator>", Trim(ProcessingIndicator)))
        xmlK.AppendLine(String.Format("<TranshipmentType>{0}</TranshipmentType>", Trim(TranshipmentType)))
        xmlK.AppendLine("<TranshipmentApplicant>")
        xmlK.AppendLine(String.Format("<TaxNumber>{0}</TaxNumber>", Trim(TaxNumber)))
        ' The applicant branch is trimmed and then zero-padded to six digits, so a field of five
        ' spaces and "1" becomes "000001"; the broker branch further down is only trimmed and
        ' keeps whatever digits the record holds.
        xmlK.AppendLine(String.Format("<Branch>{0}</Branch>", FullZero(Trim(Branch), 6)))
        ' Free-text names and address lines go through ReplaceSPChar so that &, quotes, < and > in
        ' the data cannot break the markup; codes and numeric fields are written without escaping.
        xmlK.AppendLine(String.Format("<EnglishName>{0}</EnglishName>", ReplaceSPChar(Trim(EnglishName))))
        xmlK.AppendLine(String.Format("<ThaiName>{0}</ThaiName>", ReplaceSPChar(Trim(ThaiName))))
        xmlK.AppendLine(String.Format("<StreetAndNumber>{0}</StreetAndNumber>", ReplaceSPChar(Trim(StreetAndNumber))))
        ' District, SubProvince and Province are emitted only when they hold non-space text, while
        ' StreetAndNumber, Postcode and CountryCode are always written, as empty elements if the
        ' record had only spaces there.
        If trim(District) <> "" Then xmlK.AppendLine(String.Format("<District>{0}</District>", ReplaceSPChar(Trim(District))))
        If trim(SubProvince) <> "" Then xmlK.AppendLine(String.Format("<SubProvince>{0}</SubProvince>", ReplaceSPChar(Trim(SubProvince))))
        If trim(Province) <> "" Then xmlK.AppendLine(String.Format("<Province>{0}</Province>", ReplaceSPChar(Trim(Province))))
        xmlK.AppendLine(String.Format("<Postcode>{0}</Postcode>", Trim(Postcode)))
        xmlK.AppendLine(String.Format("<CountryCode>{0}</CountryCode>", Trim(CountryCode)))
        xmlK.AppendLine("</TranshipmentApplicant>")


        ' The Broker block depends on the broker tax number alone; if that is blank the broker
        ' branch is dropped too, whatever it contains.
        If trim(TaxNumberb) <> "" Then
            xmlK.AppendLine("<Broker>")
            xmlK.AppendLine(String.Format("<TaxNumber>{0}</TaxNumber>", Trim(TaxNumberb)))
            xmlK.AppendLine(String.Format("<Branch>{0}</Branch>", Trim(Branchb)))
            xmlK.AppendLine("</Broker>")
        End If

        ' Method alone decides whether ObligationGuarantee appears; once it does, Type, bank
        ' codes, account number and amount are all written, even when some of them are blank.
        If trim(Method) <> "" Then
            xmlK.AppendLine("<ObligationGuarantee>")
            xmlK.AppendLine(String.Format("<Method>{0}</Method>", Trim(Method)))
            xmlK.AppendLine(String.Format("<Type>{0}</Type>", Trim([Type])))
            xmlK.AppendLine(String.Format("<BankCode>{0}</BankCode>", Trim(BankCode)))
            xmlK.AppendLine(String.Format("<BankBranchCode>{0}</BankBranchCode>", Trim(BankBranchCode)))
            xmlK.AppendLine(String.Format("<AccountNumber>{0}</AccountNumber>", Trim(AccountNumber)))
            ' The 16-character amount carries two implied decimals: "0000000001234550" becomes
            ' "00000000012345" & "." & "50", giving "00000000012345.50". The field is never
            ' trimmed, so leading zeros and any spaces stay in the output; a line ending before
            ' 488 yields just ".".
            TotalAmount = Mid(TotalAmount, 1, 14) & "." & Mid(TotalAmount, 15, 2)
            xmlK.AppendLine(String.Format("<TotalAmount>{0}</TotalAmount>", TotalAmount))
            xmlK.AppendLine("</ObligationGuarantee>")
        End If

        ' The incentive ID and bond port are optional elements, but RegistrationID is always
        ' written and closes the control data.
        If trim(IDincentive) <> "" Then xmlK.AppendLine(String.Format("<TaxIncentivesID>{0}</TaxIncentivesID>", Trim(IDincentive)))
        If trim(Bondport) <> "" Then xmlK.AppendLine(String.Format("<BondPort>{0}</BondPort>", Trim(Bondport)))
        xmlK.AppendLine(String.Format("<RegistrationID>{0}</RegistrationID>", Trim(RegistrationID)))

        xmlK.AppendLine("</DocumentControl>")

        GenXMLTSHIPControl = xmlK.ToString
    End Function
    ''' <summary>
    ''' Opens a ControlItem element from one item record of 1324 characters but never closes it. The
    ''' caller can append further fragments inside it, and must then add FooterTSHIPControlItemXML
    ''' to close it. Without that footer the document is not well formed.
    ''' </summary>
    Function GenXMLTSHIPControlItem(ByVal Line As String) As String
        Dim xmlK As New StringBuilder

        Dim ItemNumber As String
        Dim Code As String
        Dim Sequence As String
        Dim Statistical As String
        Dim EnglishGo As String
        Dim ThaiGo As String
        Dim ValueForeign As String
        Dim CurrencyCode As String
        Dim GoRemark As String
        Dim LastEntry As String

        ' Layout: 1-4 item number; 5-24 tariff code, sequence and statistical suffix; 25-1048
        ' English then Thai goods description, 512 each; 1049-1067 invoice value and currency;
        ' 1068-1323 remark; 1324 the last-entry flag.
        ItemNumber = Mid(Line, 1, 4)
        Code = Mid(Line, 5, 12)
        Sequence = Mid(Line, 17, 5)
        Statistical = Mid(Line, 22, 3)
        EnglishGo = Mid(Line, 25, 512)
        ThaiGo = Mid(Line, 537, 512)
        ValueForeign = Mid(Line, 1049, 16)
        CurrencyCode = Mid(Line, 1065, 3)
        GoRemark = Mid(Line, 1068, 256)
        LastEntry = Mid(Line, 1324, 1)

        xmlK.AppendLine("<ControlItem>")
        xmlK.AppendLine(String.Format("<ItemNumber>{0}</ItemNumber>", Trim(ItemNumber)))
        xmlK.AppendLine("<TariffInfo>")
        ' The three tariff parts are zero-padded to their full widths of 12, 5 and 3, so a
        ' sequence field holding "7" and spaces becomes "00007"; the widths passed to FullZero
        ' match the Mid widths, so padding never meets a longer string.
        xmlK.AppendLine(String.Format("<Code>{0}</Code>", FullZero(Trim(Code), 12)))
        xmlK.AppendLine(String.Format("<Sequence>{0}</Sequence>", FullZero(Trim(Sequence), 5)))
        xmlK.AppendLine(String.Format("<Statistical>{0}</Statistical>", FullZero(Trim(Statistical), 3)))
        xmlK.AppendLine("</TariffInfo>")

        xmlK.AppendLine("<GoodsDescription>")
        ' Both descriptions are always emitted, even when empty; only their surrounding spaces are
        ' removed before escaping.
        xmlK.AppendLine(String.Format("<English>{0}</English>", ReplaceSPChar(Trim(EnglishGo))))
        xmlK.AppendLine(String.Format("<Thai>{0}</Thai>", ReplaceSPChar(Trim(ThaiGo))))
        xmlK.AppendLine("</GoodsDescription>")

        ' The Invoice block is keyed on the currency code, not on the value: a blank currency
        ' drops a non-zero ValueForeign, and a present currency writes the value even if it is all
        ' zeros.
        If trim(CurrencyCode) <> "" Then
            xmlK.AppendLine("<Invoice>")
            ' ValueForeign uses the same 14 + 2 split as the guarantee amount, so
            ' "0000000000500075" becomes "00000000005000.75"; spaces in the field are kept because
            ' it is not trimmed.
            ValueForeign = Mid(ValueForeign, 1, 14) & "." & Mid(ValueForeign, 15, 2)
            xmlK.AppendLine(String.Format("<ValueForeign>{0}</ValueForeign>", ValueForeign))
            xmlK.AppendLine(String.Format("<CurrencyCode>{0}</CurrencyCode>", Trim(CurrencyCode)))
            xmlK.AppendLine("</Invoice>")
        End If

        ' The remark is optional and escaped like the descriptions, since it is free text of up to
        ' 256 characters.
        If trim(GoRemark) <> "" Then
            xmlK.AppendLine(String.Format("<Remark>{0}</Remark>", ReplaceSPChar(Trim(GoRemark))))
        End If

        ' LastEntry is a single character written untrimmed, so a space in column 1324 produces a
        ' tag holding one space, and a line shorter than 1324 produces an empty tag. No closing
        ' ControlItem tag follows here.
        xmlK.AppendLine(String.Format("<LastEntry>{0}</LastEntry>", LastEntry))

        GenXMLTSHIPControlItem = xmlK.ToString
    End Function
    ''' <summary>
    ''' Builds a complete Permit element from a 61-character record: permit number (35), issue date
    ''' (8), issuing authority (17) and the last-entry flag at 61. Unlike the control item, this
    ''' element opens and closes within the returned fragment.
    ''' </summary>
    Function GenXMLTSHIPPermit(ByVal Line As String) As String
        Dim xmlK As New StringBuilder
        Dim Number As String, Authority As String, Datekep As String
        Dim LastEntry As String

        Number = Mid(Line, 1, 35)
        Datekep = Mid(Line, 36, 8)
        Authority = Mid(Line, 44, 17)
        LastEntry = Mid(Line, 61, 1)

        xmlK.AppendLine("<Permit>")
        xmlK.AppendLine(String.Format("<Number>{0}</Number>", Trim(Number)))
        xmlK.AppendLine("<IssueInfo>")
        ' Turns an eight-character YYYYMMDD field into YYYY-MM-DD by inserting hyphens after the
        ' fourth and sixth characters. The characters are not validated, and the Trim that follows
        ' only strips outer spaces, so a blank date still yields text containing the two hyphens.
        Datekep = Mid(Datekep, 1, 4) & "-" & Mid(Datekep, 5, 2) & "-" & Mid(Datekep, 7, 2)
        xmlK.AppendLine(String.Format("<Date>{0}</Date>", Trim(Datekep)))
        ' Only the authority is escaped; the permit number and date are written as trimmed text.
        xmlK.AppendLine(String.Format("<Authority>{0}</Authority>", ReplaceSPChar(Trim(Authority))))
        xmlK.AppendLine("</IssueInfo>")
        xmlK.AppendLine(String.Format("<LastEntry>{0}</LastEntry>", LastEntry))
        xmlK.AppendLine("</Permit>")


        GenXMLTSHIPPermit = xmlK.ToString
    End Function
    ''' <summary>
    ''' Builds a complete Item element from a 1441-character detail record. The record holds an
    ''' import part (positions 1-970) and an export part (971-1441). Each part is cut out first and
    ''' then sliced with positions counted from its own start, so export position 1 is line position
    ''' 971.
    ''' </summary>
    Function GenXMLTSHIPDetailItem(ByVal Line As String) As String
        Dim xmlK As New StringBuilder

        Dim ModeOfTransport As String
        Dim VesselName As String
        Dim ArrivalDate As String
        Dim PortOfDischarge As String

        Dim MasterBL As String
        Dim HouseBL As String
        Dim Name As String
        Dim StreetAndNumber As String
        Dim District As String
        Dim SubProvince As String
        Dim Province As String
        Dim Postcode As String
        Dim PhoneNumber As String
        Dim CountryCode As String

        Dim ShippingMark As String
        Dim AmountPKI As String
        Dim UnitCodePKI As String
        Dim Weight As String
        Dim NetWeight As String
        Dim UnitCode As String
        Dim UnitCode2 As String
        Dim Quantity As String
        Dim UnitCode3 As String
        Dim OriginCountryCode As String
        Dim ConsignmentCountryCode As String
        Dim PortOfLoading As String
        Dim ReleasePort As String

        Dim ModeOfTransparte As String
        Dim VesselNameParte As String
        Dim VoyageParte As String
        Dim DepartureDate As String
        Dim PortOfLoadingParte As String

        Dim MasterParte As String
        Dim HouseParte As String

        Dim NameParte As String
        Dim StreetAndNumberParte As String
        Dim DistrictParte As String
        Dim SubProvinceParte As String
        Dim ProvinceParte As String
        Dim PostcodeParte As String
        Dim PhoneNumberParte As String
        Dim CountryCodeParte As String

        Dim AmountPKEE As String
        Dim UnitCodePKEE As String
        Dim WeightEE As String
        Dim NetWeightEE As String
        Dim UnitCodeEE As String
        Dim UnitCodeEE2 As String
        Dim Quantity2 As String
        Dim UnitCodeEE3 As String
        Dim PurchaseCountryCode As String
        Dim DestinationCountryCode As String
        Dim ReleasePortEE As String

        Dim LastEntry As String
        '-----------------------------------------------
        Dim NewBLofImportExportS As String
        Dim NewBLofImportExportE As String

        ' Splitting first keeps the export offsets independent of the import width. A line shorter
        ' than 971 characters leaves the export part empty, so every export field is empty and
        ' only the always-written export tags appear, with blank content.
        NewBLofImportExportS = Mid(Line, 1, 970)
        NewBLofImportExportE = Mid(Line, 971, 471)

        xmlK.AppendLine("<Item>")
        '----------------NewBLofImportExportS------------------------------------------
        ModeOfTransport = Mid(NewBLofImportExportS, 1, 1)
        ' Import layout: mode 1, vessel 35, discharge port 5 at 37, arrival date 8 at 42, master
        ' and house bill numbers 35 each at 50 and 85, then the consignee name and address from
        ' 120 to 390.
        VesselName = Mid(NewBLofImportExportS, 2, 35)
        PortOfDischarge = Mid(NewBLofImportExportS, 37, 5)
        ArrivalDate = Mid(NewBLofImportExportS, 42, 8)
        MasterBL = Mid(NewBLofImportExportS, 50, 35)
        HouseBL = Mid(NewBLofImportExportS, 85, 35)
        Name = Mid(NewBLofImportExportS, 120, 70)
        StreetAndNumber = Mid(NewBLofImportExportS, 190, 70)
        District = Mid(NewBLofImportExportS, 260, 35)
        SubProvince = Mid(NewBLofImportExportS, 295, 35)
        Province = Mid(NewBLofImportExportS, 330, 35)
        Postcode = Mid(NewBLofImportExportS, 365, 9)
        PhoneNumber = Mid(NewBLofImportExportS, 374, 15)
        CountryCode = Mid(NewBLofImportExportS, 389, 2)

        ' Shipping marks take 512 characters at 391. Package count and unit follow at 903-912,
        ' then gross weight, quantity and net weight, each with its own unit code.
        ShippingMark = Mid(NewBLofImportExportS, 391, 512)
        AmountPKI = Mid(NewBLofImportExportS, 903, 8)
        UnitCodePKI = Mid(NewBLofImportExportS, 911, 2)
        Weight = Mid(NewBLofImportExportS, 913, 11)
        ' Gross weight is 11 characters with three implied decimals: "00001234567" becomes
        ' "00001234" & "." & "567". The split is done without any check, so a blank field gives
        ' spaces around the dot rather than an empty element.
        Weight = Mid(Weight, 1, 8) & "." & Mid(Weight, 9, 3)
        UnitCode2 = Mid(NewBLofImportExportS, 924, 3)
        Quantity = Mid(NewBLofImportExportS, 927, 14)
        UnitCode3 = Mid(NewBLofImportExportS, 941, 3)
        ' The net weight and its unit sit at 944-957, after the quantity, and the net weight is
        ' split only if its unit code turns out non-blank.
        NetWeight = Mid(NewBLofImportExportS, 944, 11)
        UnitCode = Mid(NewBLofImportExportS, 955, 3)

        OriginCountryCode = Mid(NewBLofImportExportS, 958, 2)
        ConsignmentCountryCode = Mid(NewBLofImportExportS, 960, 2)
        PortOfLoading = Mid(NewBLofImportExportS, 962, 5)
        ReleasePort = Mid(NewBLofImportExportS, 967, 4)

        xmlK.AppendLine("<ImportTransitEntry>")
        xmlK.AppendLine("<BorderTransportMeans>")
        xmlK.AppendLine(String.Format("<ModeOfTransport>{0}</ModeOfTransport>", Trim(ModeOfTransport)))
        xmlK.AppendLine(String.Format("<VesselName>{0}</VesselName>", ReplaceSPChar(Trim(VesselName))))
        ' The arrival date gets the same YYYYMMDD to YYYY-MM-DD hyphen insertion as the permit
        ' date, but is not trimmed before writing.
        ArrivalDate = Mid(ArrivalDate, 1, 4) & "-" & Mid(ArrivalDate, 5, 2) & "-" & Mid(ArrivalDate, 7, 2)
        xmlK.AppendLine(String.Format("<ArrivalDate>{0}</ArrivalDate>", ArrivalDate))
        xmlK.AppendLine("</BorderTransportMeans>")
        xmlK.AppendLine(String.Format("<PortOfDischarge>{0}</PortOfDischarge>", Trim(PortOfDischarge)))

        xmlK.AppendLine("<BillofLading>")
        ' Only MasterBL is optional; HouseBL is always emitted, so a bill of lading element never
        ' comes out empty of children.
        If Trim(MasterBL) <> "" Then
            xmlK.AppendLine(String.Format("<MasterBL>{0}</MasterBL>", ReplaceSPChar(Trim(MasterBL))))
        End If
        xmlK.AppendLine(String.Format("<HouseBL>{0}</HouseBL>", ReplaceSPChar(Trim(HouseBL))))
        xmlK.AppendLine("</BillofLading>")

        xmlK.AppendLine("<Consignee>")
        xmlK.AppendLine(String.Format("<Name>{0}</Name>", ReplaceSPChar(Trim(Name))))
        ' Each consignee address line is written only when non-blank, while Name and CountryCode
        ' are always present, matching the fixed structure of the Consignee element.
        If Trim(StreetAndNumber) <> "" Then
            xmlK.AppendLine(String.Format("<StreetAndNumber>{0}</StreetAndNumber>", ReplaceSPChar(Trim(StreetAndNumber))))
        End If
        If Trim(District) <> "" Then
            xmlK.AppendLine(String.Format("<District>{0}</District>", ReplaceSPChar(Trim(District))))
        End If
        If Trim(SubProvince) <> "" Then
            xmlK.AppendLine(String.Format("<SubProvince>{0}</SubProvince>", ReplaceSPChar(Trim(SubProvince))))
        End If
        If Trim(Province) <> "" Then
            xmlK.AppendLine(String.Format("<Province>{0}</Province>", ReplaceSPChar(Trim(Province))))
        End If
        If Trim(Postcode) <> "" Then
            xmlK.AppendLine(String.Format("<Postcode>{0}</Postcode>", Trim(Postcode)))
        End If
        If Trim(PhoneNumber) <> "" Then
            xmlK.AppendLine(String.Format("<PhoneNumber>{0}</PhoneNumber>", Trim(PhoneNumber)))
        End If
        xmlK.AppendLine(String.Format("<CountryCode>{0}</CountryCode>", Trim(CountryCode)))
        xmlK.AppendLine("</Consignee>")

        xmlK.AppendLine(String.Format("<ShippingMarks>{0}</ShippingMarks>", ReplaceSPChar(Trim(ShippingMark))))


        xmlK.AppendLine("<Package>")
        ' Package amount and unit code are written exactly as cut, neither trimmed nor escaped, so
        ' an eight-character amount such as "00000012" keeps its zeros and any padding spaces.
        xmlK.AppendLine(String.Format("<Amount>{0}</Amount>", AmountPKI))
        xmlK.AppendLine(String.Format("<UnitCode>{0}</UnitCode>", UnitCodePKI))
        xmlK.AppendLine("</Package>")

        ' The NetWeight block is keyed on its unit code at 955-957; the decimal point is inserted
        ' only here, so the raw 11-character value is never written.
        If Trim(UnitCode) <> "" Then
            NetWeight = Mid(NetWeight, 1, 8) & "." & Mid(NetWeight, 9, 3)
            xmlK.AppendLine("<NetWeight>")
            xmlK.AppendLine(String.Format("<Weight>{0}</Weight>", NetWeight))
            xmlK.AppendLine(String.Format("<UnitCode>{0}</UnitCode>", UnitCode))
            xmlK.AppendLine("</NetWeight>")
        End If

        ' Gross weight is always written, already split earlier, with its unit from 924-926.
        xmlK.AppendLine("<GrossWeight>")
        xmlK.AppendLine(String.Format("<Weight>{0}</Weight>", Weight))
        xmlK.AppendLine(String.Format("<UnitCode>{0}</UnitCode>", UnitCode2))
        xmlK.AppendLine("</GrossWeight>")

        ' Quantity is 14 characters with three implied decimals: "00000000012500" becomes
        ' "00000000012" & "." & "500". It is split and emitted only when its unit code at 941-943
        ' is non-blank.
        If Trim(UnitCode3) <> "" Then
            Quantity = Mid(Quantity, 1, 11) & "." & Mid(Quantity, 12, 3)
            xmlK.AppendLine("<Quantity>")
            ' The inner Quantity element sits inside an outer Quantity element of the same name,
            ' next to its UnitCode.
            xmlK.AppendLine(String.Format("<Quantity>{0}</Quantity>", Quantity))
            xmlK.AppendLine(String.Format("<UnitCode>{0}</UnitCode>", UnitCode3))
            xmlK.AppendLine("</Quantity>")
        End If

        ' The origin and consignment country codes, loading port and release port are always
        ' written and close the import entry.
        xmlK.AppendLine(String.Format("<OriginCountryCode>{0}</OriginCountryCode>", Trim(OriginCountryCode)))
        xmlK.AppendLine(String.Format("<ConsignmentCountryCode>{0}</ConsignmentCountryCode>", Trim(ConsignmentCountryCode)))
        xmlK.AppendLine(String.Format("<PortOfLoading>{0}</PortOfLoading>", Trim(PortOfLoading)))
        xmlK.AppendLine(String.Format("<ReleasePort>{0}</ReleasePort>", Trim(ReleasePort)))
        xmlK.AppendLine("</ImportTransitEntry>")
        '' //---------------------Export -------------------------------------------
        ModeOfTransparte = Mid(NewBLofImportExportE, 1, 1)
        ' Export layout, relative to position 971: mode 1, vessel 35, voyage 17 at 37, loading
        ' port 5 at 54, departure date 8 at 59, then master and house bills and the consignor's
        ' name and address up to 407.
        VesselNameParte = Mid(NewBLofImportExportE, 2, 35)
        VoyageParte = Mid(NewBLofImportExportE, 37, 17)
        PortOfLoadingParte = Mid(NewBLofImportExportE, 54, 5)
        DepartureDate = Mid(NewBLofImportExportE, 59, 8)
        MasterParte = Mid(NewBLofImportExportE, 67, 35)
        HouseParte = Mid(NewBLofImportExportE, 102, 35)
        NameParte = Mid(NewBLofImportExportE, 137, 70)
        StreetAndNumberParte = Mid(NewBLofImportExportE, 207, 70)
        DistrictParte = Mid(NewBLofImportExportE, 277, 35)
        SubProvinceParte = Mid(NewBLofImportExportE, 312, 35)
        ProvinceParte = Mid(NewBLofImportExportE, 347, 35)
        PostcodeParte = Mid(NewBLofImportExportE, 382, 9)
        PhoneNumberParte = Mid(NewBLofImportExportE, 391, 15)
        CountryCodeParte = Mid(NewBLofImportExportE, 406, 2)
        ' Package count and unit sit at 408-417. Gross weight, quantity and net weight follow in
        ' the same order as in the import part, each with its unit.
        AmountPKEE = Mid(NewBLofImportExportE, 408, 8)
        UnitCodePKEE = Mid(NewBLofImportExportE, 416, 2)

        ' The export gross weight uses the same 8 + 3 split as the import gross weight, again
        ' applied unconditionally.
        WeightEE = Mid(NewBLofImportExportE, 418, 11)
        WeightEE = Mid(WeightEE, 1, 8) & "." & Mid(WeightEE, 9, 3)
        UnitCodeEE = Mid(NewBLofImportExportE, 429, 3)

        Quantity2 = Mid(NewBLofImportExportE, 432, 14)
        UnitCodeEE3 = Mid(NewBLofImportExportE, 446, 3)

        NetWeightEE = Mid(NewBLofImportExportE, 449, 11)
        UnitCodeEE2 = Mid(NewBLofImportExportE, 460, 3)
        PurchaseCountryCode = Mid(NewBLofImportExportE, 463, 2)
        DestinationCountryCode = Mid(NewBLofImportExportE, 465, 2)
        ' The release port at 467-470 ends the export data, and position 471 of the export part,
        ' line position 1441, holds the single-character last-entry flag.
        ReleasePortEE = Mid(NewBLofImportExportE, 467, 4)
        LastEntry = Mid(NewBLofImportExportE, 471, 1)

        xmlK.AppendLine("<ExportTransitEntry>")
        xmlK.AppendLine("<DepartureTransportMeans>")
        xmlK.AppendLine(String.Format("<ModeOfTransport>{0}</ModeOfTransport>", Trim(ModeOfTransparte)))
        xmlK.AppendLine(String.Format("<VesselName>{0}</VesselName>", ReplaceSPChar(Trim(VesselNameParte))))

        ' Voyage is written only when non-blank, while vessel name and departure date always
        ' appear inside DepartureTransportMeans.
        If Trim(VoyageParte) <> "" Then
            xmlK.AppendLine(String.Format("<Voyage>{0}</Voyage>", Trim(VoyageParte)))
        End If
        DepartureDate = Mid(DepartureDate, 1, 4) & "-" & Mid(DepartureDate, 5, 2) & "-" & Mid(DepartureDate, 7, 2)
        xmlK.AppendLine(String.Format("<DepartureDate>{0}</DepartureDate>", DepartureDate))
        xmlK.AppendLine("</DepartureTransportMeans>")
        xmlK.AppendLine(String.Format("<PortOfLoading>{0}</PortOfLoading>", Trim(PortOfLoadingParte)))

        xmlK.AppendLine("<BillofLading>")
        ' The export bill-of-lading tags are named Master and House, unlike MasterBL and HouseBL
        ' in the import entry; the schema this XML targets decides which names are accepted.
        If Trim(MasterParte) <> "" Then
            xmlK.AppendLine(String.Format("<Master>{0}</Master>", ReplaceSPChar(Trim(MasterParte))))
        End If
        xmlK.AppendLine(String.Format("<House>{0}</House>", ReplaceSPChar(Trim(HouseParte))))
        xmlK.AppendLine("</BillofLading>")

        xmlK.AppendLine("<Consignor>")
        xmlK.AppendLine(String.Format("<Name>{0}</Name>", ReplaceSPChar(Trim(NameParte))))

        ' The consignor address lines follow the same rule as the consignee ones: each is
        ' optional, while name and country code are always written.
        If Trim(StreetAndNumberParte) <> "" Then
            xmlK.AppendLine(String.Format("<StreetAndNumber>{0}</StreetAndNumber>", ReplaceSPChar(Trim(StreetAndNumberParte))))
        End If
        If Trim(DistrictParte) <> "" Then
            xmlK.AppendLine(String.Format("<District>{0}</District>", ReplaceSPChar(Trim(DistrictParte))))
        End If
        If Trim(SubProvinceParte) <> "" Then
            xmlK.AppendLine(String.Format("<SubProvince>{0}</SubProvince>", ReplaceSPChar(Trim(SubProvinceParte))))
        End If
        If Trim(ProvinceParte) <> "" Then
            xmlK.AppendLine(String.Format("<Province>{0}</Province>", Trim(ProvinceParte)))
        End If
        If Trim(PostcodeParte) <> "" Then
            xmlK.AppendLine(String.Format("<Postcode>{0}</Postcode>", Trim(PostcodeParte)))
        End If
        If Trim(PhoneNumberParte) <> "" Then
            xmlK.AppendLine(String.Format("<PhoneNumber>{0}</PhoneNumber>", Trim(PhoneNumberParte)))
        End If
        xmlK.AppendLine(String.Format("<CountryCode>{0}</CountryCode>", Trim(CountryCodeParte)))
        xmlK.AppendLine("</Consignor>")
        xmlK.AppendLine("<Package>")
        xmlK.AppendLine(String.Format("<Amount>{0}</Amount>", AmountPKEE))
        xmlK.AppendLine(String.Format("<UnitCode>{0}</UnitCode>", UnitCodePKEE))
        xmlK.AppendLine("</Package>")

        ' The export net weight is keyed on its unit code at 460-462 and split into 8 + 3 only
        ' inside this block.
        If Trim(UnitCodeEE2) <> "" Then
            NetWeightEE = Mid(NetWeightEE, 1, 8) & "." & Mid(NetWeightEE, 9, 3)
            xmlK.AppendLine("<NetWeight>")
            xmlK.AppendLine(String.Format("<Weight>{0}</Weight>", NetWeightEE))
            xmlK.AppendLine(String.Format("<UnitCode>{0}</UnitCode>", UnitCodeEE2))
            xmlK.AppendLine("</NetWeight>")
        End If
        xmlK.AppendLine("<GrossWeight>")
        xmlK.AppendLine(String.Format("<Weight>{0}</Weight>", WeightEE))
        xmlK.AppendLine(String.Format("<UnitCode>{0}</UnitCode>", UnitCodeEE))
        xmlK.AppendLine("</GrossWeight>")
        ' The export quantity mirrors the import one: an 11 + 3 split, emitted only when the unit
        ' code at 446-448 is non-blank.
        If Trim(UnitCodeEE3) <> "" Then
            Quantity2 = Mid(Quantity2, 1, 11) & "." & Mid(Quantity2, 12, 3)
            xmlK.AppendLine("<Quantity>")
            xmlK.AppendLine(String.Format("<Quantity>{0}</Quantity>", Quantity2))
            xmlK.AppendLine(String.Format("<UnitCode>{0}</UnitCode>", UnitCodeEE3))
            xmlK.AppendLine("</Quantity>")
        End If

        xmlK.AppendLine(String.Format("<PurchaseCountryCode>{0}</PurchaseCountryCode>", Trim(PurchaseCountryCode)))
        xmlK.AppendLine(String.Format("<DestinationCountryCode>{0}</DestinationCountryCode>", Trim(DestinationCountryCode)))
        xmlK.AppendLine(String.Format("<ReleasePort>{0}</ReleasePort>", Trim(ReleasePortEE)))
        xmlK.AppendLine("</ExportTransitEntry>")
        ' LastEntry is written after ExportTransitEntry but still inside Item, as the last child
        ' before the closing tag.
        xmlK.AppendLine(String.Format("<LastEntry>{0}</LastEntry>", LastEntry))

        xmlK.AppendLine("</Item>")

        GenXMLTSHIPDetailItem = xmlK.ToString
    End Function

    ''' <summary>
    ''' Returns the XML declaration and the opening TranshipmentTransitEntry root tag, with its
    ''' default namespace plus the ds and xsi prefixes. It must come before every TSHIP fragment,
    ''' and FooterTSHIPXML must close it. The declaration names UTF-8, so the joined text has to be
    ''' saved in that encoding for the Thai fields to read back correctly.
    ''' </summary>
    Function HeaderTSHIPXML() As String
        Dim xmlH As New StringBuilder

        xmlH.AppendLine("<?xml version=""1.0"" encoding=""UTF-8""?>")
        xmlH.AppendLine("<TranshipmentTransitEntry xmlns=""http://ebxml.customs.go.th/XMLSchema/TranshipmentTransitEntry_1_00"" xmlns:ds=""http://www.w3.org/2000/09/xmldsig#"" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xsi:schemaLocation=""http://ebxml.customs.go.th/XMLSchema/TranshipmentTransitEntry_1_00"">")

        HeaderTSHIPXML = xmlH.ToString
    End Function
    ''' <summary>
    ''' Closes the ControlItem element that GenXMLTSHIPControlItem leaves open. It uses Append
    ''' rather than AppendLine, so no line break follows the tag.
    ''' </summary>
    Function FooterTSHIPControlItemXML() As String
        Dim xmlH As New StringBuilder
        xmlH.Append("</ControlItem>")
        FooterTSHIPControlItemXML = xmlH.ToString
    End Function
    ''' <summary>
    ''' Closes the root element opened by HeaderTSHIPXML and must be the last fragment of a
    ''' transhipment document.
    ''' </summary>
    Function FooterTSHIPXML() As String
        Dim xmlH As New StringBuilder
        xmlH.Append("</TranshipmentTransitEntry>")
        FooterTSHIPXML = xmlH.ToString
    End Function

    ''' <summary>
    ''' Builds the DocumentControl element for the transition control message from a 506-character
    ''' record. Positions 1-232 hold the same reference, indicator, type, applicant and names as the
    ''' transhipment control. Broker, incentive, bond port and a movement section covering vehicle,
    ''' trailer, vessel, ports and container follow, then the registration ID at 472-506.
    ''' </summary>
    Function GenXMLTGDSControl(ByVal Line As String) As String
        Dim xmlK As New StringBuilder

        Dim ReferenceNumber As String
        Dim ProcessingIndicator As String
        Dim TranshipmentType As String
        Dim TaxNumber As String
        Dim Branch As String
        Dim EnglishName As String
        Dim ThaiName As String


        Dim TaxNumberb As String
        Dim Branchb As String
        Dim TaxIncentivesID As String
        Dim bondPort As String

        Dim ModeOfTransport As String
        Dim CarLicense As String
        Dim CarCode As String
        Dim CarProvince As String
        Dim CarCountryCode As String


        Dim GPSID As String
        Dim License As String
        Dim ProvinceCode As String
        Dim CountryCode As String
        Dim VesselName As String
        Dim Voyage As String


        Dim Containernumber As String
        Dim Size As String
        Dim Statuses As String
        Dim SealNumber As String
        Dim RegistrationID As String

        Dim ReleasePort As String
        Dim DischargePort As String

        Dim ReleasePortE As String
        Dim LoadPort As String

        ' The fields again tile the record end to end: broker 233-255, incentive ID 256-272, bond
        ' port 273-276, movement 277-471 and registration 472-506.
        ReferenceNumber = Mid(Line, 1, 13)
        ProcessingIndicator = Mid(Line, 14, 2)
        TranshipmentType = Mid(Line, 16, 4)
        TaxNumber = Mid(Line, 20, 17)
        Branch = Mid(Line, 37, 6)
        EnglishName = Mid(Line, 43, 70)
        ThaiName = Mid(Line, 113, 120)
        TaxNumberb = Mid(Line, 233, 17)
        Branchb = Mid(Line, 250, 6)
        TaxIncentivesID = Mid(Line, 256, 17)
        bondPort = Mid(Line, 273, 4)
        ' The single-character transport mode is written as MovementMode at the start of Movement.
        ModeOfTransport = Mid(Line, 277, 1)
        CarLicense = Mid(Line, 278, 10)
        ' The GPS ID lies between the car licence and the car type code in the record, although it
        ' is written after the whole CarInfo block.
        GPSID = Mid(Line, 288, 35)
        CarCode = Mid(Line, 323, 4)
        CarProvince = Mid(Line, 327, 2)
        CarCountryCode = Mid(Line, 329, 2)
        ' The trailer licence, province and country codes at 331-344 are separate from the car
        ' fields at 278-330 and produce their own TrailerInfo block.
        License = Mid(Line, 331, 10)
        ProvinceCode = Mid(Line, 341, 2)
        CountryCode = Mid(Line, 343, 2)
        VesselName = Mid(Line, 345, 35)
        Voyage = Mid(Line, 380, 17)
        ReleasePort = Mid(Line, 397, 4)
        DischargePort = Mid(Line, 401, 4)
        ReleasePortE = Mid(Line, 405, 4)
        LoadPort = Mid(Line, 409, 4)
        Containernumber = Mid(Line, 413, 17)
        Size = Mid(Line, 430, 4)
        Statuses = Mid(Line, 434, 3)
        SealNumber = Mid(Line, 437, 35)
        RegistrationID = Mid(Line, 472, 35)

        xmlK.AppendLine("<DocumentControl>")
        xmlK.AppendLine(String.Format("<ReferenceNumber>{0}</ReferenceNumber>", Trim(ReferenceNumber)))
        xmlK.AppendLine(String.Format("<ProcessingIndicator>{0}</ProcessingIndicator>", Trim(ProcessingIndicator)))
        xmlK.AppendLine(String.Format("<TranshipmentType>{0}</TranshipmentType>", Trim(TranshipmentType)))
        xmlK.AppendLine("<TranshipmentApplicant>")
        xmlK.AppendLine(String.Format("<TaxNumber>{0}</TaxNumber>", Trim(TaxNumber)))
        ' The applicant branch is zero-padded to six digits, as in the transhipment control; the
        ' broker branch is only trimmed.
        xmlK.AppendLine(String.Format("<Branch>{0}</Branch>", FullZero(Trim(Branch), 6)))
        xmlK.AppendLine(String.Format("<EnglishName>{0}</EnglishName>", ReplaceSPChar(Trim(EnglishName))))
        xmlK.AppendLine(String.Format("<ThaiName>{0}</ThaiName>", ReplaceSPChar(Trim(ThaiName))))
        xmlK.AppendLine("</TranshipmentApplicant>")
        If trim(TaxNumberb) <> "" Then
            xmlK.AppendLine("<Broker>")
            xmlK.AppendLine(String.Format("<TaxNumber>{0}</TaxNumber>", Trim(TaxNumberb)))
            xmlK.AppendLine(String.Format("<Branch>{0}</Branch>", Trim(Branchb)))
            xmlK.AppendLine("</Broker>")
        End If

        If trim(TaxIncentivesID) <> "" Then xmlK.AppendLine(String.Format("<TaxIncentivesID>{0}</TaxIncentivesID>", Trim(TaxIncentivesID)))
        If trim(bondPort) <> "" Then xmlK.AppendLine(String.Format("<BondPort>{0}</BondPort>", Trim(bondPort)))
        xmlK.AppendLine("<Movement>")
        xmlK.AppendLine(String.Format("<MovementMode>{0}</MovementMode>", Trim(ModeOfTransport)))

        ' CarInfo depends on the car licence alone; once present it always carries CarType (read
        ' from CarCode), province and country code, even if those are blank.
        If trim(CarLicense) <> "" Then

            xmlK.AppendLine("<CarInfo>")
            xmlK.AppendLine(String.Format("<License>{0}</License>", Trim(CarLicense)))
            xmlK.AppendLine(String.Format("<CarType>{0}</CarType>", Trim(CarCode)))
            xmlK.AppendLine(String.Format("<ProvinceCode>{0}</ProvinceCode>", Trim(CarProvince)))
            xmlK.AppendLine(String.Format("<CountryCode>{0}</CountryCode>", Trim(CarCountryCode)))
            xmlK.AppendLine("</CarInfo>")
        End If
        If trim(GPSID) <> "" Then xmlK.AppendLine(String.Format("<GPSID>{0}</GPSID>", Trim(GPSID)))
        ' TrailerInfo is keyed on the trailer licence, independent of CarInfo, so a record may
        ' produce either, both or neither.
        If trim(License) <> "" Then
            xmlK.AppendLine("<TrailerInfo>")
            xmlK.AppendLine(String.Format("<License>{0}</License>", Trim(License)))
            xmlK.AppendLine(String.Format("<ProvinceCode>{0}</ProvinceCode>", Trim(ProvinceCode)))
            xmlK.AppendLine(String.Format("<CountryCode>{0}</CountryCode>", Trim(CountryCode)))
            xmlK.AppendLine("</TrailerInfo>")
        End If

        If trim(VesselName) <> "" Then xmlK.AppendLine(String.Format("<VesselName>{0}</VesselName>", ReplaceSPChar(Trim(VesselName))))
        If trim(Voyage) <> "" Then xmlK.AppendLine(String.Format("<Voyage>{0}</Voyage>", Trim(Voyage)))

        ' ImportMovement and ExportMovement are always written with both of their ports, empty if
        ' the record holds spaces there.
        xmlK.AppendLine("<ImportMovement>")
        xmlK.AppendLine(String.Format("<ReleasePort>{0}</ReleasePort>", Trim(ReleasePort)))
        xmlK.AppendLine(String.Format("<DischargePort>{0}</DischargePort>", Trim(DischargePort)))
        xmlK.AppendLine("</ImportMovement>")

        xmlK.AppendLine("<ExportMovement>")
        xmlK.AppendLine(String.Format("<ReleasePort>{0}</ReleasePort>", Trim(ReleasePortE)))
        xmlK.AppendLine(String.Format("<LoadPort>{0}</LoadPort>", Trim(LoadPort)))
        xmlK.AppendLine("</ExportMovement>")

        ' ContainerInfo is keyed on the container number; size (written as SizeAndTypeCode) and
        ' status always accompany it.
        If trim(Containernumber) <> "" Then
            xmlK.AppendLine("<ContainerInfo>")
            xmlK.AppendLine(String.Format("<Number>{0}</Number>", Trim(Containernumber)))
            xmlK.AppendLine(String.Format("<SizeAndTypeCode>{0}</SizeAndTypeCode>", Trim(Size)))
            xmlK.AppendLine(String.Format("<Status>{0}</Status>", Trim(Statuses)))
            xmlK.AppendLine("</ContainerInfo>")
        End If
        ' The seal number is optional and sits inside Movement after any container block,
        ' independent of whether a container number was given.
        If trim(SealNumber) <> "" Then xmlK.AppendLine(String.Format("<SealNumber>{0}</SealNumber>", Trim(SealNumber)))
        xmlK.AppendLine("</Movement>")
        xmlK.AppendLine(String.Format("<RegistrationID>{0}</RegistrationID>", Trim(RegistrationID)))

        xmlK.AppendLine("</DocumentControl>")

        GenXMLTGDSControl = xmlK.ToString
    End Function
    ''' <summary>
    ''' Opens a TranshipmentTransitDeclarationNumber element from a 19-character record: declaration
    ''' number (14), bill-of-lading line number (4) and a one-character last-entry flag. It leaves
    ''' the element open, so the caller must close it with FooterTGDSControlItemXML after appending
    ''' anything that belongs inside.
    ''' </summary>
    Function GenXMLTGDSControlItem(ByVal Line As String) As String
        Dim xmlK As New StringBuilder

        Dim DeclarationNumber As String
        Dim BillofLadingLineNumber As String
        Dim LastEntry As String

        DeclarationNumber = Mid(Line, 1, 14)
        BillofLadingLineNumber = Mid(Line, 15, 4)
        LastEntry = Mid(Line, 19, 1)

        xmlK.AppendLine("<TranshipmentTransitDeclarationNumber>")
        xmlK.AppendLine(String.Format("<DeclarationNumber>{0}</DeclarationNumber>", Trim(DeclarationNumber)))
        xmlK.AppendLine(String.Format("<BillofLadingLineNumber>{0}</BillofLadingLineNumber>", Trim(BillofLadingLineNumber)))
        xmlK.AppendLine(String.Format("<LastEntry>{0}</LastEntry>", LastEntry))

        GenXMLTGDSControlItem = xmlK.ToString
    End Function
    ''' <summary>
    ''' Builds a complete BLofImportExport element from a 1600-character detail record. An import
    ''' part (1-817) feeds ImportBL and an export part (818-1600) feeds ExportBL, each sliced with
    ''' offsets counted from its own start.
    ''' </summary>
    Function GenXMLTGDSDetailItem(ByVal Line As String) As String
        Dim NewBLofImportExport As StringBuilder

        Dim NewBLofImportExportK As String
        Dim NewBLofImportExportG As String

        Dim ModeOfTransport As String
        Dim VesselName As String
        Dim ArrivalDate As String
        Dim DischargePort As String
        Dim MasterBL As String
        Dim HouseBL As String

        Dim Name As String
        Dim CountryCode As String

        Dim GoodsDescription As String
        Dim PkiAmount As String
        Dim PKIunit As String

        Dim NetWeight As String
        Dim NetWeightUnit As String
        Dim GrossWeight As String
        Dim GrossWeightUnit As String

        Dim Quantity2 As String
        Dim UnitCode3 As String

        Dim Foreign As String
        Dim Baht As String
        Dim CurrencyCode As String
        Dim RateofExchange As String

        Dim OriginCountryCode As String
        Dim ConsignmentCountryCode As String

        Dim PortOfLoading As String
        Dim ReleasePort As String


        Dim ModeOfTransportG As String
        Dim VesselNameG As String
        Dim VoyageG As String
        Dim DepartureDate As String
        Dim PortOfLoadingG As String

        Dim MasterG As String
        Dim HouseG As String

        Dim NameG As String
        Dim CountryCodeG As String
        Dim GoodsDescriptionG As String

        Dim PkgAmount As String
        Dim PkgUnit As String
        Dim Weight As String
        Dim NetWeightus As String
        Dim GrossWeightG As String
        Dim GrossWeightUnitG As String
        Dim Quantity2_G As String
        Dim UnitCodeUS As String

        Dim PurchaseCo As String
        Dim DestinationCo As String
        Dim ReleaseP As String
        Dim LastEntry As String

        ' A line shorter than 818 characters leaves the export part empty, so every export field
        ' comes out empty while the export tags are still written.
        NewBLofImportExportK = Mid(Line, 1, 817)
        NewBLofImportExportG = Mid(Line, 818, 783)
        NewBLofImportExport = New StringBuilder
        NewBLofImportExport.AppendLine("<BLofImportExport>")

        ' Import layout: mode 1, vessel 35, arrival date 8 at 37, discharge port 4 at 45, master
        ' and house bills 35 each, consignee name 70 at 119, country 2 at 189, goods description
        ' 512 at 191.
        ModeOfTransport = Mid(NewBLofImportExportK, 1, 1)
        VesselName = Mid(NewBLofImportExportK, 2, 35)
        ArrivalDate = Mid(NewBLofImportExportK, 37, 8)
        DischargePort = Mid(NewBLofImportExportK, 45, 4)
        MasterBL = Mid(NewBLofImportExportK, 49, 35)
        HouseBL = Mid(NewBLofImportExportK, 84, 35)
        Name = Mid(NewBLofImportExportK, 119, 70)
        CountryCode = Mid(NewBLofImportExportK, 189, 2)
        GoodsDescription = Mid(NewBLofImportExportK, 191, 512)
        ' Package count and unit (703-712), net weight and unit (713-726), gross weight and unit
        ' (727-740) and quantity and unit (741-757) follow the description.
        PkiAmount = Mid(NewBLofImportExportK, 703, 8)
        PKIunit = Mid(NewBLofImportExportK, 711, 2)
        NetWeight = Mid(NewBLofImportExportK, 713, 11)
        NetWeightUnit = Mid(NewBLofImportExportK, 724, 3)

        GrossWeight = Mid(NewBLofImportExportK, 727, 11)
        ' Gross weight is 11 characters split 8 + 3, for example "00000250000" becomes
        ' "00000250.000"; the split is unconditional, as in the other detail record.
        GrossWeight = Mid(GrossWeight, 1, 8) & "." & Mid(GrossWeight, 9, 3)
        GrossWeightUnit = Mid(NewBLofImportExportK, 738, 3)
        Quantity2 = Mid(NewBLofImportExportK, 741, 14)
        UnitCode3 = Mid(NewBLofImportExportK, 755, 3)

        ' Foreign value and baht value are 16 characters each, followed by a three-character
        ' currency code and a twelve-character exchange rate, all written without inserting a
        ' decimal point.
        Foreign = Mid(NewBLofImportExportK, 758, 16)

        Baht = Mid(NewBLofImportExportK, 774, 16)
        CurrencyCode = Mid(NewBLofImportExportK, 790, 3)

        RateofExchange = Mid(NewBLofImportExportK, 793, 12)


        OriginCountryCode = Mid(NewBLofImportExportK, 805, 2)
        ConsignmentCountryCode = Mid(NewBLofImportExportK, 807, 2)

        PortOfLoading = Mid(NewBLofImportExportK, 809, 5)
        ReleasePort = Mid(NewBLofImportExportK, 814, 4)


        NewBLofImportExport.AppendLine("<ImportBL>")

        NewBLofImportExport.AppendLine("<BorderTransportMeans>")
        NewBLofImportExport.AppendLine(String.Format("<ModeOfTransport>{0}</ModeOfTransport>", Trim(ModeOfTransport)))
        NewBLofImportExport.AppendLine(String.Format("<VesselName>{0}</VesselName>", ReplaceSPChar(Trim(VesselName))))
        ' The arrival date gets hyphens after its fourth and sixth characters, with no trimming or
        ' validation.
        ArrivalDate = Mid(ArrivalDate, 1, 4) & "-" & Mid(ArrivalDate, 5, 2) & "-" & Mid(ArrivalDate, 7, 2)
        NewBLofImportExport.AppendLine(String.Format("<ArrivalDate>{0}</ArrivalDate>", ArrivalDate))
        NewBLofImportExport.AppendLine("</BorderTransportMeans>")
        NewBLofImportExport.AppendLine(String.Format("<DischargePort>{0}</DischargePort>", Trim(DischargePort)))

        NewBLofImportExport.AppendLine("<BillofLading>")
        ' Master is written only when non-blank, and House always; both are trimmed.
        If trim(MasterBL) <> "" Then NewBLofImportExport.AppendLine(String.Format("<Master>{0}</Master>", Trim(MasterBL)))
        NewBLofImportExport.AppendLine(String.Format("<House>{0}</House>", Trim(HouseBL)))
        NewBLofImportExport.AppendLine("</BillofLading>")
        NewBLofImportExport.AppendLine("<Consignee>")
        NewBLofImportExport.AppendLine(String.Format("<Name>{0}</Name>", ReplaceSPChar(Trim(Name))))
        NewBLofImportExport.AppendLine(String.Format("<CountryCode>{0}</CountryCode>", Trim(CountryCode)))

        NewBLofImportExport.AppendLine("</Consignee>")

        ' The 512-character goods description is trimmed and escaped and is always written, even
        ' when empty.
        NewBLofImportExport.AppendLine(String.Format("<GoodsDescription>{0}</GoodsDescription>", ReplaceSPChar(Trim(GoodsDescription))))

        NewBLofImportExport.AppendLine("<Package>")
        NewBLofImportExport.AppendLine(String.Format("<Amount>{0}</Amount>", PkiAmount))
        NewBLofImportExport.AppendLine(String.Format("<UnitCode>{0}</UnitCode>", PKIunit))
        NewBLofImportExport.AppendLine("</Package>")

        ' Net weight is keyed on its unit code at 724-726 and gets its 8 + 3 split only inside the
        ' block.
        If trim(NetWeightUnit) <> "" Then
            NetWeight = Mid(NetWeight, 1, 8) & "." & Mid(NetWeight, 9, 3)
            NewBLofImportExport.AppendLine("<NetWeight>")
            NewBLofImportExport.AppendLine(String.Format("<Weight>{0}</Weight>", NetWeight))
            NewBLofImportExport.AppendLine(String.Format("<UnitCode>{0}</UnitCode>", NetWeightUnit))
            NewBLofImportExport.AppendLine("</NetWeight>")
        End If

        NewBLofImportExport.AppendLine("<GrossWeight>")
        NewBLofImportExport.AppendLine(String.Format("<Weight>{0}</Weight>", GrossWeight))
        NewBLofImportExport.AppendLine(String.Format("<UnitCode>{0}</UnitCode>", GrossWeightUnit))
        NewBLofImportExport.AppendLine("</GrossWeight>")

        ' Quantity is split 11 + 3 and written only when its unit code is non-blank, as in the
        ' transhipment detail.
        If trim(UnitCode3) <> "" Then
            Quantity2 = Mid(Quantity2, 1, 11) & "." & Mid(Quantity2, 12, 3)
            NewBLofImportExport.AppendLine("<Quantity>")
            NewBLofImportExport.AppendLine(String.Format("<Quantity>{0}</Quantity>", Quantity2))
            NewBLofImportExport.AppendLine(String.Format("<UnitCode>{0}</UnitCode>", UnitCode3))
            NewBLofImportExport.AppendLine("</Quantity>")
        End If

        ' Val reads a blank or non-numeric Foreign field as zero, so the block is then left out.
        ' Foreign and Baht are written as read.
        If Val(Foreign) > 0 Then
            Quantity2 = Mid(Foreign, 1, 16) & "." & Mid(Foreign, 17, 2)
            ' Val reads the leading digits of the field, so "0000000001234550" gives 1234550 and
            ' the block is written, while a field of all zeros gives 0 and the block is skipped.
            NewBLofImportExport.AppendLine("<CIFValue>")
            NewBLofImportExport.AppendLine(String.Format("<Foreign>{0}</Foreign>", Foreign))
            NewBLofImportExport.AppendLine(String.Format("<Baht>{0}</Baht>", Baht))
            NewBLofImportExport.AppendLine("</CIFValue>")
        End If
        ' RateofExchange, the 12 characters at 793, is written as RateofExchange next to the currency code.
        If Trim(CurrencyCode) <> "" Then
            ' The currency code is written as cut, three characters without trimming, and
            ' RateofExchange comes right after it, also untrimmed.
            NewBLofImportExport.AppendLine(String.Format("<CurrencyCode>{0}</CurrencyCode>", CurrencyCode))
            Quantity2 = Mid(Quantity2, 1, 7) & "." & Mid(Quantity2, 8, 5)
            NewBLofImportExport.AppendLine(String.Format("<RateofExchange>{0}</RateofExchange>", RateofExchange))
        End If
        ' The origin and consignment countries, loading port and release port are always written
        ' and close the ImportBL element.
        NewBLofImportExport.AppendLine(String.Format("<OriginCountryCode>{0}</OriginCountryCode>", Trim(OriginCountryCode)))
        NewBLofImportExport.AppendLine(String.Format("<ConsignmentCountryCode>{0}</ConsignmentCountryCode>", Trim(ConsignmentCountryCode)))
        NewBLofImportExport.AppendLine(String.Format("<PortOfLoading>{0}</PortOfLoading>", Trim(PortOfLoading)))
        NewBLofImportExport.AppendLine(String.Format("<ReleasePort>{0}</ReleasePort>", Trim(ReleasePort)))
        NewBLofImportExport.AppendLine("</ImportBL>")

        '----------------------------------------------------------------

        ModeOfTransportG = Mid(NewBLofImportExportG, 1, 1)
        ' Export layout, relative to position 818: mode 1, vessel 35, voyage 17 at 37, departure
        ' date 8 at 54, loading port 4 at 62, then master and house bills and the consignor name
        ' and country up to 207.
        VesselNameG = Mid(NewBLofImportExportG, 2, 35)
        VoyageG = Mid(NewBLofImportExportG, 37, 17)
        DepartureDate = Mid(NewBLofImportExportG, 54, 8)
        PortOfLoadingG = Mid(NewBLofImportExportG, 62, 4)
        MasterG = Mid(NewBLofImportExportG, 66, 35)
        HouseG = Mid(NewBLofImportExportG, 101, 35)
        NameG = Mid(NewBLofImportExportG, 136, 70)
        CountryCodeG = Mid(NewBLofImportExportG, 206, 2)
        GoodsDescriptionG = Mid(NewBLofImportExportG, 208, 512)
        ' Package count and unit (720-729) come next. Then follow the net weight (730-740) and its
        ' unit (741-743), and the gross weight (744-754) and its unit (755-757).
        PkgAmount = Mid(NewBLofImportExportG, 720, 8)
        PkgUnit = Mid(NewBLofImportExportG, 728, 2)
        Weight = Mid(NewBLofImportExportG, 730, 11)

        NetWeightus = Mid(NewBLofImportExportG, 741, 3)
        GrossWeightG = Mid(NewBLofImportExportG, 744, 11)
        ' The export gross weight is split 8 + 3 at once, while the net weight held in Weight
        ' waits for its unit check below.
        GrossWeightG = Mid(GrossWeightG, 1, 8) & "." & Mid(GrossWeightG, 9, 3)

        GrossWeightUnitG = Mid(NewBLofImportExportG, 755, 3)
        ' Quantity (758-771) and its unit (772-774) precede the purchase and destination countries
        ' and the release port, ending at 782. Position 783 of the part, line position 1600, is
        ' the last-entry flag.
        Quantity2_G = Mid(NewBLofImportExportG, 758, 14)
        UnitCodeUS = Mid(NewBLofImportExportG, 772, 3)
        PurchaseCo = Mid(NewBLofImportExportG, 775, 2)
        DestinationCo = Mid(NewBLofImportExportG, 777, 2)
        ReleaseP = Mid(NewBLofImportExportG, 779, 4)
        LastEntry = Mid(NewBLofImportExportG, 783, 1)

        NewBLofImportExport.AppendLine("<ExportBL>")
        NewBLofImportExport.AppendLine("<DepartureTransportMeans>")
        NewBLofImportExport.AppendLine(String.Format("<ModeOfTransport>{0}</ModeOfTransport>", Trim(ModeOfTransportG)))
        NewBLofImportExport.AppendLine(String.Format("<VesselName>{0}</VesselName>", ReplaceSPChar(Trim(VesselNameG))))
        If trim(VoyageG) <> "" Then NewBLofImportExport.AppendLine(String.Format("<Voyage>{0}</Voyage>", Trim(VoyageG)))
        DepartureDate = Mid(DepartureDate, 1, 4) & "-" & Mid(DepartureDate, 5, 2) & "-" & Mid(DepartureDate, 7, 2)
        NewBLofImportExport.AppendLine(String.Format("<DepartureDate>{0}</DepartureDate>", DepartureDate))
        NewBLofImportExport.AppendLine("</DepartureTransportMeans>")
        ' The export loading port is written as LoadPort, matching the element name used in the
        ' transition control's ExportMovement.
        NewBLofImportExport.AppendLine(String.Format("<LoadPort>{0}</LoadPort>", Trim(PortOfLoadingG)))


        NewBLofImportExport.AppendLine("<BillofLading>")
        If trim(MasterG) <> "" Then NewBLofImportExport.AppendLine(String.Format("<Master>{0}</Master>", ReplaceSPChar(Trim(MasterG))))
        NewBLofImportExport.AppendLine(String.Format("<House>{0}</House>", ReplaceSPChar(Trim(HouseG))))
        NewBLofImportExport.AppendLine("</BillofLading>")
        NewBLofImportExport.AppendLine("<Consignor>")
        NewBLofImportExport.AppendLine(String.Format("<Name>{0}</Name>", ReplaceSPChar(Trim(NameG))))

        NewBLofImportExport.AppendLine(String.Format("<CountryCode>{0}</CountryCode>", Trim(CountryCodeG)))
        NewBLofImportExport.AppendLine("</Consignor>")

        NewBLofImportExport.AppendLine(String.Format("<GoodsDescription>{0}</GoodsDescription>", ReplaceSPChar(GoodsDescriptionG)))


        NewBLofImportExport.AppendLine("<Package>")
        NewBLofImportExport.AppendLine(String.Format("<Amount>{0}</Amount>", PkgAmount))
        NewBLofImportExport.AppendLine(String.Format("<UnitCode>{0}</UnitCode>", PkgUnit))
        NewBLofImportExport.AppendLine("</Package>")
        ' The export net weight appears only when its unit at 741-743 is non-blank, and the 8 + 3
        ' split is applied only then.
        If trim(NetWeightus) <> "" Then
            Weight = Mid(Weight, 1, 8) & "." & Mid(Weight, 9, 3)

            NewBLofImportExport.AppendLine("<NetWeight>")
            NewBLofImportExport.AppendLine(String.Format("<Weight>{0}</Weight>", Weight))
            NewBLofImportExport.AppendLine(String.Format("<UnitCode>{0}</UnitCode>", NetWeightus))
            NewBLofImportExport.AppendLine("</NetWeight>")
        End If

        NewBLofImportExport.AppendLine("<GrossWeight>")
        NewBLofImportExport.AppendLine(String.Format("<Weight>{0}</Weight>", GrossWeightG))
        NewBLofImportExport.AppendLine(String.Format("<UnitCode>{0}</UnitCode>", GrossWeightUnitG))
        NewBLofImportExport.AppendLine("</GrossWeight>")
        ' The export quantity is split 11 + 3 and written only with a non-blank unit code at
        ' 772-774.
        If trim(UnitCodeUS) <> "" Then
            Quantity2_G = Mid(Quantity2_G, 1, 11) & "." & Mid(Quantity2_G, 12, 3)
            NewBLofImportExport.AppendLine("<Quantity>")
            NewBLofImportExport.AppendLine(String.Format("<Quantity>{0}</Quantity>", Quantity2_G))
            NewBLofImportExport.AppendLine(String.Format("<UnitCode>{0}</UnitCode>", UnitCodeUS))
            NewBLofImportExport.AppendLine("</Quantity>")
        End If
        NewBLofImportExport.AppendLine(String.Format("<PurchaseCountryCode>{0}</PurchaseCountryCode>", Trim(PurchaseCo)))
        NewBLofImportExport.AppendLine(String.Format("<DestinationCountryCode>{0}</DestinationCountryCode>", Trim(DestinationCo)))
        NewBLofImportExport.AppendLine(String.Format("<ReleasePort>{0}</ReleasePort>", Trim(ReleaseP)))
        NewBLofImportExport.AppendLine("</ExportBL>")
        ' LastEntry follows ExportBL inside BLofImportExport, so the returned fragment is closed
        ' and balanced.
        NewBLofImportExport.AppendLine(String.Format("<LastEntry>{0}</LastEntry>", LastEntry))
        NewBLofImportExport.AppendLine("</BLofImportExport>") '------------------


        GenXMLTGDSDetailItem = NewBLofImportExport.ToString
    End Function

    ''' <summary>
    ''' Returns the XML declaration and the opening TransitionControl root tag with its namespaces.
    ''' It must precede every TGDS fragment, and FooterTGDSXML must close it. Like the transhipment
    ''' header, it declares UTF-8 for the whole joined document.
    ''' </summary>
    Function HeaderTGDSXML() As String
        Dim xmlH As New StringBuilder

        xmlH.AppendLine("<?xml version=""1.0"" encoding=""UTF-8""?>")


        xmlH.AppendLine("<TransitionControl xmlns=""http://ebxml.customs.go.th/XMLSchema/TransitionControl_1_00"" xmlns:ds=""http://www.w3.org/2000/09/xmldsig#"" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xsi:schemaLocation=""http://ebxml.customs.go.th/XMLSchema/TransitionControl_1_00"">")

        HeaderTGDSXML = xmlH.ToString
    End Function
    ''' <summary>
    ''' Closes the TranshipmentTransitDeclarationNumber element opened by GenXMLTGDSControlItem,
    ''' without a trailing line break.
    ''' </summary>
    Function FooterTGDSControlItemXML() As String
        Dim xmlH As New StringBuilder
        xmlH.Append("</TranshipmentTransitDeclarationNumber>")
        FooterTGDSControlItemXML = xmlH.ToString
    End Function
    ''' <summary>
    ''' Closes the TransitionControl root and must be the final fragment of a transition control
    ''' document.
    ''' </summary>
    Function FooterTGDSXML() As String
        Dim xmlH As New StringBuilder
        xmlH.Append("</TransitionControl>")
        FooterTGDSXML = xmlH.ToString
    End Function
    ''' <summary>
    ''' Escapes the five XML special characters in free text. The ampersand is replaced first so
    ''' that entities produced by the later steps are not escaped again: "A&amp;B &lt;C&gt;" becomes
    ''' "A&amp;amp;B &amp;lt;C&amp;gt;", whereas doing "&lt;" first would turn "&amp;lt;" into
    ''' "&amp;amp;lt;". An empty string comes back unchanged.
    ''' </summary>
    Private Function ReplaceSPChar(ByVal text As String) As String
        'Replace character that special in XML by SP code
        'Ampersand
        text = text.Replace("&", "&amp;")
        text = text.Replace("""", "&quot;")
        text = text.Replace("'", "&apos;")
        text = text.Replace("<", "&lt;")
        text = text.Replace(">", "&gt;")

        Return text
    End Function
End Class
