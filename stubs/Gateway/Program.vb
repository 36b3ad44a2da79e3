' Stand-in for the customs message gateway, written for this project: the program Send & Receive starts
' (xml_doc_path.send_received_xml, run with no arguments in ZenneLin's working folder) and waits for.
' For each folder set in Gateway.exe.config ("sent|receive|audit") it takes every XML file from the sent
' folder, delivers it to the department named at the end of its file name (TCD, PATBKK, THPATLCB, MD, OPS;
' any other name is a private port, B2B), deletes it, and writes the department's answer into the receive
' folder, in the forms the receiving side of Send & Receive routes:
'   - a document that is not well-formed XML, has no known message root, a reference number that is not
'     13 characters, or a date or number element whose text is not one: a schema error text file
'     (<TransactionNo>, <ReferenceNo>, <ErroType>, <ErrorItems>, <ErrorDate>, <ErrorDescription>, one tag a
'     line) named like the document with .txt;
'   - a readable document with a required element left blank: the reject table (ManifestReject,
'     TranshipmentTransitEntryReject or TransitionControlReject), one row per blank element;
'   - otherwise the accept table (ManifestAccept, TranshipmentTransitEntryAccept or TransitionControlAccept),
'     one row per port, operator, bill or container of the document;
' each answer with a DocumentControl {ReferenceNumber, MessageType, RegistrationID}. Every document taken
' and every answer written adds a line "HH:mm:ss:<text>:<status>" to <audit folder>yyyyMMdd.log. An empty
' file is not sent: its SendFile line says Failed and the file stays. A change manifest (RMMAN) is taken
' without an answer: Send & Receive routes none for it.

Imports System.Configuration
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Xml

Module Program

    Private iTrans As Integer = 0

    Function Main() As Integer
        For Each sSet As String In Split(ConfigurationManager.AppSettings("Folders"), ";")
            Dim a As String() = Split(sSet, "|")
            If a.Length < 3 Then Continue For
            Dim sSent As String = Local(a(0))
            Dim sRecv As String = Local(a(1))
            Dim sAudit As String = Local(a(2))
            If Not Directory.Exists(sSent) Then Continue For
            Directory.CreateDirectory(sRecv)
            Directory.CreateDirectory(sAudit)
            Dim aFiles As New List(Of String)
            For Each sFile As String In Directory.GetFiles(sSent)
                If sFile.EndsWith(".xml", StringComparison.OrdinalIgnoreCase) Then aFiles.Add(sFile)
            Next
            aFiles.Sort(StringComparer.Ordinal)
            For Each sFile As String In aFiles
                Take(sFile, sRecv, sAudit)
            Next
        Next
        Return 0
    End Function

    ' A configured folder as a path of this system: "*.xml" dropped, separators made native.
    Private Function Local(ByVal s As String) As String
        s = Replace(Trim(s), "*.xml", "", , , CompareMethod.Text)
        s = s.Replace("\"c, Path.DirectorySeparatorChar).Replace("/"c, Path.DirectorySeparatorChar)
        If s = "" Then s = "."
        Return Path.GetFullPath(s)
    End Function

    Private Sub Take(ByVal sFile As String, ByVal sRecv As String, ByVal sAudit As String)
        Dim sName As String = Path.GetFileName(sFile)
        If New FileInfo(sFile).Length = 0 Then
            Audit(sAudit, "SendFile " & sName, "Failed")
            Return
        End If
        Audit(sAudit, "SendFile " & sName, "Success")

        ' ebxml_<kind>_<reference>_<time>_<count>_0000_M_<department>.XML
        Dim aPart As String() = Split(Path.GetFileNameWithoutExtension(sName), "_")
        Dim sDept As String = aPart(aPart.Length - 1)
        Dim sRef As String = If(aPart.Length > 2, aPart(2), "")

        Dim doc As New XmlDocument
        doc.XmlResolver = Nothing
        Dim sError As String = ""
        Dim sItem As String = ""
        Try
            doc.Load(sFile)
        Catch ex As XmlException
            sError = "The document is not well-formed XML: " & ex.Message
            sItem = "line " & ex.LineNumber.ToString
        End Try
        File.Delete(sFile)

        Dim sKind As String = ""
        If sError = "" Then
            sKind = KindOf(doc.DocumentElement.LocalName)
            sRef = ValueAt(doc.DocumentElement, "DocumentControl/ReferenceNumber")
            If sKind = "" Then
                sError = "Unknown message " & doc.DocumentElement.LocalName
                sItem = "/" & doc.DocumentElement.LocalName
            ElseIf sRef.Length <> 13 Then
                sError = "ReferenceNumber '" & sRef & "' is not 13 characters"
                sItem = "/" & doc.DocumentElement.LocalName & "/DocumentControl/ReferenceNumber"
            ElseIf sKind <> "TSHIP" And sKind <> "TGDS" Then
                CheckTypes(doc.DocumentElement, sError, sItem)
            End If
        End If
        If sError <> "" Then
            WriteError(sRecv, sAudit, Path.GetFileNameWithoutExtension(sName) & ".txt", sRef, sItem, sError)
            Return
        End If
        If sKind = "RMMAN" Then Return

        Dim sTable As String = ""
        Dim aRows As List(Of String()) = Rejects(doc.DocumentElement, sKind, sTable)
        Dim sType As String
        If aRows.Count > 0 Then
            sType = MessageType(sKind, False)
        Else
            sType = MessageType(sKind, True)
            aRows = Accepts(doc.DocumentElement, sKind, sTable)
        End If
        If sKind = "TSHIP" Or sKind = "TGDS" Then
            sDept = "TCD"
        ElseIf sDept <> "TCD" Then
            sType = sType & Suffix(sDept)
        End If
        Dim sRegId As String = ConfigurationManager.AppSettings("Department." & sDept)
        If sRegId Is Nothing Then sRegId = sDept
        WriteAnswer(sRecv, sAudit, sRef, sType, sRegId, sDept, sTable, aRows)
    End Sub

    Private Function KindOf(ByVal sRoot As String) As String
        Select Case sRoot
            Case "CustomsVesselSchedule" : Return "VSED"
            Case "CustomsShipAgentOperator" : Return "SAOPER"
            Case "CustomsMasterSeaCargoManifest" : Return "MMAN"
            Case "CustomsContainerList" : Return "CLIS"
            Case "CustomsCancelManifest" : Return "CANMAN"
            Case "CustomsChangeManifest" : Return "RMMAN"
            Case "TranshipmentTransitEntry" : Return "TSHIP"
            Case "TransitionControl" : Return "TGDS"
        End Select
        Return ""
    End Function

    ' The message type of an accept or a reject of each kind.
    Private Function MessageType(ByVal sKind As String, ByVal bAccept As Boolean) As String
        Select Case sKind
            Case "VSED" : Return If(bAccept, "VSEA", "VSER")
            Case "SAOPER" : Return If(bAccept, "SAOA", "SAOR")
            Case "MMAN" : Return If(bAccept, "MMAA", "MMAR")
            Case "CLIS" : Return If(bAccept, "CLSA", "CLSR")
            Case "CANMAN" : Return If(bAccept, "CAMA", "CAMR")
            Case "TSHIP" : Return If(bAccept, "TSMA", "TSMR")
            Case "TGDS" : Return If(bAccept, "GDSA", "GDSR")
        End Select
        Return ""
    End Function

    Private Function Suffix(ByVal sDept As String) As String
        Select Case sDept
            Case "PATBKK" : Return "_BKK"
            Case "THPATLCB" : Return "_LCB"
            Case "MD" : Return "_MD"
            Case "OPS" : Return "_OPS"
        End Select
        Return "_B2B"
    End Function

    ' Dates must read as yyyy-MM-dd and amounts, weights and counts as numbers.
    Private Sub CheckTypes(ByVal el As XmlElement, ByRef sError As String, ByRef sItem As String)
        For Each n As XmlNode In el.ChildNodes
            If sError <> "" Then Return
            Dim c As XmlElement = TryCast(n, XmlElement)
            If c Is Nothing Then Continue For
            Dim s As String = Trim(c.InnerText)
            Select Case c.LocalName
                Case "Date", "BerthDate"
                    If Not DateTime.TryParseExact(s, "yyyy-MM-dd", CultureInfo.InvariantCulture, DateTimeStyles.None, Nothing) Then
                        sError = c.LocalName & " '" & s & "' is not a date (yyyy-MM-dd)"
                    End If
                Case "Weight", "Amount", "Measurement", "Value", "Net", "Gross", "DeadWeight", "NumberOfMaster", "NumberOfHouse", "NumberOfContainers"
                    If Not Decimal.TryParse(s, NumberStyles.AllowDecimalPoint, CultureInfo.InvariantCulture, Nothing) Then
                        sError = c.LocalName & " '" & s & "' is not a number"
                    End If
            End Select
            If sError <> "" Then
                sItem = PathOf(c)
            Else
                CheckTypes(c, sError, sItem)
            End If
        Next
    End Sub

    Private Function PathOf(ByVal el As XmlNode) As String
        Dim s As String = ""
        While el IsNot Nothing AndAlso TypeOf el Is XmlElement
            s = "/" & el.LocalName & s
            el = el.ParentNode
        End While
        Return s
    End Function

    ' Reject rows for the required elements left blank: the header's, then each item's.
    Private Function Rejects(ByVal root As XmlElement, ByVal sKind As String, ByRef sTable As String) As List(Of String())
        Dim aRows As New List(Of String())
        Dim dc As XmlElement = Child(root, "DocumentControl")
        Dim sRcn As String = ValueAt(dc, "ReceivedControlNumber")
        Select Case sKind
            Case "VSED", "SAOPER", "MMAN", "CLIS", "CANMAN"
                sTable = "ManifestReject"
                Dim aHead As String() = {}
                Dim aItem As String() = {}
                Select Case sKind
                    Case "VSED"
                        aHead = {"ModeOfTransport", "ProcessingIndicator", "ShipAgentInfo/TaxNumber", "Callsign", "VesselName"}
                        aItem = {"VoyageNumber", "DischargeLoadPort"}
                    Case "SAOPER"
                        aHead = {"CompanyInfo/TaxNumber", "ShipAgentInfo/TaxNumber", "Callsign", "VoyageNumber", "DischargeLoadPort"}
                        aItem = {"ContainerOperatorsInfo/TaxNumber"}
                    Case "MMAN"
                        aHead = {"ShipAgentInfo/TaxNumber", "ContainerOperatorInfo/TaxNumber", "Callsign", "VoyageNumber"}
                        aItem = {"MasterBL", "PortOfLoading", "PortOfDischarge"}
                    Case "CLIS"
                        aHead = {"ShipAgentInfo/TaxNumber", "Callsign", "VoyageNumber"}
                        aItem = {"ContainerInfo/Number", "ContainerInfo/SizeAndTypeCode", "PortOfLoading", "PortOfDischarge"}
                    Case "CANMAN"
                        aHead = {"DocumentType", "ReceivedControlNumber"}
                End Select
                For Each s As String In aHead
                    If ValueAt(dc, s) = "" Then aRows.Add({sRcn, "", "", "0", "REQUIRED", "DocumentControl/" & s & " is required"})
                Next
                Dim i As Integer = 0
                For Each g As XmlElement In Children(root, "GoodsShipment")
                    i = i + 1
                    For Each s As String In aItem
                        If ValueAt(g, s) = "" Then aRows.Add({sRcn, Port(dc, g, sKind), DocNo(g, sKind), i.ToString, "REQUIRED", "GoodsShipment/" & s & " is required"})
                    Next
                Next
            Case "TSHIP"
                sTable = "TranshipmentTransitEntryReject"
                Dim i As Integer = 0
                For Each b As XmlElement In Descendants(root, "BillofLading")
                    i = i + 1
                    ' The import bill holds its house bill as HouseBL, the export bill as House (Cls_XMLTemplate).
                    Dim sHouse As String = If(b.ParentNode.LocalName = "ExportTransitEntry", "House", "HouseBL")
                    If ValueAt(b, sHouse) = "" Then aRows.Add({"", i.ToString, "REQUIRED", "BillofLading/" & sHouse & " is required"})
                Next
            Case "TGDS"
                sTable = "TransitionControlReject"
                For Each d As XmlElement In Descendants(root, "TranshipmentTransitDeclarationNumber")
                    If ValueAt(d, "DeclarationNumber") = "" Then aRows.Add({"", "", "REQUIRED", "DeclarationNumber is required"})
                Next
        End Select
        Return aRows
    End Function

    ' Accept rows: one per port (VSED), operator (SAOPER), bill (MMAN), container (CLIS) or cancelled
    ' document (CANMAN); one for a transhipment or transition control declaration.
    Private Function Accepts(ByVal root As XmlElement, ByVal sKind As String, ByRef sTable As String) As List(Of String())
        Dim aRows As New List(Of String())
        Dim dc As XmlElement = Child(root, "DocumentControl")
        Dim sRef As String = ValueAt(dc, "ReferenceNumber")
        Dim sRcn As String = ValueAt(dc, "ReceivedControlNumber")
        ' The control number the customs gives a vessel schedule: V, the reference's running number and the day.
        If sKind = "VSED" Then sRcn = "V" & Right(sRef, 9) & Now.ToString("yyMMdd")
        Select Case sKind
            Case "TSHIP"
                sTable = "TranshipmentTransitEntryAccept"
                aRows.Add({"TS" & Right(sRef, 9), First(root, "PortOfDischarge"), First(root, "HouseBL"), "TRANSHIPMENT ENTRY ACCEPTED"})
            Case "TGDS"
                sTable = "TransitionControlAccept"
                aRows.Add({"GD" & Right(sRef, 9), First(root, "DischargePort"), First(root, "LoadPort"), "TRANSITION CONTROL ACCEPTED"})
            Case Else
                sTable = "ManifestAccept"
                Dim i As Integer = 0
                For Each g As XmlElement In Children(root, "GoodsShipment")
                    i = i + 1
                    Dim sMsg As String = ""
                    Select Case sKind
                        Case "VSED" : sMsg = "VESSEL SCHEDULE ACCEPTED"
                        Case "SAOPER" : sMsg = "SHIP AGENT OPERATOR ACCEPTED"
                        ' A bill's message starts with its declaration number, which the program keeps.
                        Case "MMAN" : sMsg = "MM" & Right(sRef, 9) & "-" & Format(i, "000") & " MASTER BL ACCEPTED"
                        Case "CLIS" : sMsg = "CONTAINER ACCEPTED"
                        Case "CANMAN" : sMsg = "CANCEL ACCEPTED"
                    End Select
                    aRows.Add({sRcn, Port(dc, g, sKind), DocNo(g, sKind), sMsg})
                Next
                If aRows.Count = 0 Then aRows.Add({sRcn, ValueAt(dc, "DischargeLoadPort"), "", "ACCEPTED"})
        End Select
        Return aRows
    End Function

    Private Function Port(ByVal dc As XmlElement, ByVal g As XmlElement, ByVal sKind As String) As String
        Select Case sKind
            Case "VSED" : Return ValueAt(g, "DischargeLoadPort")
            Case "MMAN", "CLIS" : Return ValueAt(g, "PortOfDischarge")
        End Select
        Return ValueAt(dc, "DischargeLoadPort")
    End Function

    Private Function DocNo(ByVal g As XmlElement, ByVal sKind As String) As String
        Select Case sKind
            Case "VSED" : Return ValueAt(g, "VoyageNumber")
            Case "SAOPER" : Return ValueAt(g, "ContainerOperatorsInfo/TaxNumber")
            Case "MMAN" : Return ValueAt(g, "MasterBL")
            Case "CLIS" : Return ValueAt(g, "ContainerInfo/Number")
            Case "CANMAN" : Return If(ValueAt(g, "MasterBL") <> "", ValueAt(g, "MasterBL"), ValueAt(g, "ContainerNumber"))
        End Select
        Return ""
    End Function

    Private Sub WriteAnswer(ByVal sRecv As String, ByVal sAudit As String, ByVal sRef As String, ByVal sType As String, ByVal sRegId As String, ByVal sDept As String, ByVal sTable As String, ByVal aRows As List(Of String()))
        Dim aCols As String() = {}
        Select Case sTable
            Case "ManifestAccept" : aCols = {"ReceivedControlNumber", "PortCode", "DocumentNumber", "Message"}
            Case "ManifestReject" : aCols = {"ReceivedControlNumber", "PortCode", "DocumentNumber", "ItemNumber", "ErrorCode", "Message"}
            Case "TranshipmentTransitEntryAccept" : aCols = {"DeclarationNumber", "DischargePort", "HouseBillofLading", "Message"}
            Case "TranshipmentTransitEntryReject" : aCols = {"HouseBillofLading", "ItemNumber", "ErrorCode", "Message"}
            Case "TransitionControlAccept" : aCols = {"TransitionControlNumber", "DischargePort", "LoadPort", "Message"}
            Case "TransitionControlReject" : aCols = {"HouseBillofLading", "DeclarationNumber", "ErrorCode", "Message"}
        End Select
        ' ebxml_<type>_<reference>_<nnnn>_0000_RECV_<yyyyMMddHHmmss>_<department>.XML: the receive time is
        ' both the seventh "_" part (mainscreen's Export and Transshipment tabs) and characters 41-54 (the
        ' Import tab, tracking and the queries' order); the type is its 4 letters, the reference 13.
        Dim sName As String = ""
        Dim n As Integer = 0
        Do
            n = n + 1
            sName = "ebxml_" & Left(sType, 4) & "_" & sRef & "_" & Format(n, "0000") & "_0000_RECV_" & Now.ToString("yyyyMMddHHmmss") & "_" & sDept & ".XML"
        Loop While File.Exists(Path.Combine(sRecv, sName))
        Dim xs As New XmlWriterSettings
        xs.Indent = True
        xs.Encoding = New UTF8Encoding(False)
        Using xw As XmlWriter = XmlWriter.Create(Path.Combine(sRecv, sName), xs)
            xw.WriteStartDocument()
            xw.WriteStartElement(sTable.Replace("Accept", "").Replace("Reject", "") & "Response")
            xw.WriteStartElement("DocumentControl")
            xw.WriteElementString("ReferenceNumber", sRef)
            xw.WriteElementString("MessageType", sType)
            xw.WriteElementString("RegistrationID", sRegId)
            xw.WriteEndElement()
            For Each r As String() In aRows
                xw.WriteStartElement(sTable)
                For i As Integer = 0 To aCols.Length - 1
                    xw.WriteElementString(aCols(i), r(i))
                Next
                xw.WriteEndElement()
            Next
            xw.WriteEndDocument()
        End Using
        Audit(sAudit, "Receive File " & sName, "Success")
    End Sub

    Private Sub WriteError(ByVal sRecv As String, ByVal sAudit As String, ByVal sName As String, ByVal sRef As String, ByVal sItem As String, ByVal sError As String)
        iTrans = iTrans + 1
        Dim sb As New StringBuilder
        sb.Append("<ErrorMessage>").Append(vbCrLf)
        sb.Append("<DocumentDetails>").Append(vbCrLf)
        sb.Append("<TransactionNo>GW" & Now.ToString("yyyyMMddHHmmss") & Format(iTrans, "0000") & "</TransactionNo>").Append(vbCrLf)
        sb.Append("<ReferenceNo>" & sRef & "</ReferenceNo>").Append(vbCrLf)
        sb.Append("<ErroType>SCHEMA</ErroType>").Append(vbCrLf)
        sb.Append("<ErrorItems>" & sItem & "</ErrorItems>").Append(vbCrLf)
        sb.Append("<ErrorDate>" & Now.ToString("yyyy-MM-ddTHH:mm:ss") & "</ErrorDate>").Append(vbCrLf)
        sb.Append("<ErrorDescription>" & sError.Replace("<", "(").Replace(">", ")") & "</ErrorDescription>").Append(vbCrLf)
        sb.Append("</DocumentDetails>").Append(vbCrLf)
        sb.Append("</ErrorMessage>").Append(vbCrLf)
        File.WriteAllText(Path.Combine(sRecv, sName), sb.ToString(), Encoding.ASCII)
        Audit(sAudit, "Receive File " & sName, "Success")
    End Sub

    ' One audit line; the text must hold no colon, as the reader splits the line at them.
    Private Sub Audit(ByVal sAudit As String, ByVal sText As String, ByVal sStatus As String)
        File.AppendAllText(Path.Combine(sAudit, Today.ToString("yyyyMMdd") & ".log"), Now.ToString("HH:mm:ss") & ":" & sText.Replace(":", " ") & ":" & sStatus & vbCrLf)
    End Sub

    Private Function Child(ByVal el As XmlElement, ByVal sName As String) As XmlElement
        If el Is Nothing Then Return Nothing
        For Each n As XmlNode In el.ChildNodes
            If TypeOf n Is XmlElement AndAlso n.LocalName = sName Then Return CType(n, XmlElement)
        Next
        Return Nothing
    End Function

    Private Function Children(ByVal el As XmlElement, ByVal sName As String) As List(Of XmlElement)
        Dim a As New List(Of XmlElement)
        For Each n As XmlNode In el.ChildNodes
            If TypeOf n Is XmlElement AndAlso n.LocalName = sName Then a.Add(CType(n, XmlElement))
        Next
        Return a
    End Function

    Private Function Descendants(ByVal el As XmlElement, ByVal sName As String) As List(Of XmlElement)
        Dim a As New List(Of XmlElement)
        For Each n As XmlNode In el.GetElementsByTagName("*")
            If n.LocalName = sName Then a.Add(CType(n, XmlElement))
        Next
        Return a
    End Function

    Private Function First(ByVal el As XmlElement, ByVal sName As String) As String
        Dim a As List(Of XmlElement) = Descendants(el, sName)
        Return If(a.Count > 0, Trim(a(0).InnerText), "")
    End Function

    ' The trimmed text at a path of child names under el, or "" when a step is missing.
    Private Function ValueAt(ByVal el As XmlElement, ByVal sPath As String) As String
        For Each sName As String In Split(sPath, "/")
            el = Child(el, sName)
            If el Is Nothing Then Return ""
        Next
        Return Trim(el.InnerText)
    End Function

End Module
