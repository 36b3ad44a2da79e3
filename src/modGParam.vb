''' <summary>
''' Holds program-wide state as public module fields: the connection string, two shared
''' SqlConnection objects, file and folder paths built from the application directory, and many
''' strings and flags that forms set for one another. Every field can be read or replaced from
''' anywhere, and values stay until overwritten, so a form sees whatever the last caller left.
''' StrConn has to be assigned before a form such as Master_UNNo is created, because that form reads
''' it in a field initializer.
''' </summary>
Module modGParam
    'Connect with SQL
    Public StrConn As String
    Public MyStrConn As String
    ''' <summary>
    ''' Master_UNNo assigns the result of its OpenConnection call to this field, so the instance
    ''' created here is replaced whenever such a form loads, and other code sees the last connection
    ''' stored.
    ''' </summary>
    Public SqlConn As New SqlClient.SqlConnection
    Public SqlConn2 As New SqlClient.SqlConnection
    ' Declared only: nothing uses it, and Mono's OleDbConnection throws when created.
    Public OleConn As OleDb.OleDbConnection
    Public sToForm, sStatusForm As String
    ''' <summary>
    ''' ConStr is a String array and strsql a single String, because the parentheses apply only to
    ''' the name they follow. The arrays declared on this and similar lines stay Nothing until
    ''' something sizes them.
    ''' </summary>
    Public ConStr(), strsql As String
    Public PassReference, PassCustomer, PasstypeCustomer As String
    Public sServer, sDB, sUser, sPassword, sName As String
    Public smyServer, smyDB, smyUser, smyPassword As String
    Public sDBType(), sMailbox(), sPathReport(), sPathBack() As String
    Public sMargeDoc As String
    Public doServer, doDB, doUser, doPassword, doCompany As String
    ''' <summary>
    ''' Trim leaves these literals unchanged; the paths are fixed once, on first use of the module,
    ''' from the folder holding the executable.
    ''' </summary>
    Public inifile As String = My.Application.Info.DirectoryPath & Trim("\Config.ini")
    Public configfile As String = My.Application.Info.DirectoryPath & Trim("\Config.csv")
    Public DOINI As String = My.Application.Info.DirectoryPath & Trim("\DOReport.ini")
    Public YMApplication As String = My.Application.Info.DirectoryPath & Trim("\ConvertYMCLIS.exe")
    Public sEntryToCus As Boolean = False
    Public sCusname, sCusaddress, sCusdistrict, sCussubprovince, sCusprovince, sCuspostcode, sCuscountry As String
    'Variable for Insert Item Master
    Public shp_array(), con_array(), not_array(), app_array() As String
    Public sFlagshp As Boolean = False
    Public sFlagcon As Boolean = False
    Public sFlagnot As Boolean = False
    Public sFlagapp As Boolean = False
    Public sReferenceNo As String = ""
    Public sItemNo As String = ""
    Public sMovement As String = ""
    Public sReqReferenceNo As String = ""
    Public sImpReferenceNo As String = ""
    Public sDocReferenceNo As String = ""
    Public sImpPrimary As String = ""
    Public sPrePrimary As String = ""
    Public sCaseCancel As String = ""
    Public sOldHAWB As String = ""
    Public CMCode As String = "FW04"
    Public audi_flag As Boolean = False ' for detect commission insert for log audi at form t/s job
    Public sFlagErr As Boolean = False
    Public sFlaglog As Boolean = False
    Public refno, MAWB, HAWB, cat, puchure, detina, pathsend, pathrecv, pathaudilog, pathprogram, pathschema As String
    Public sLoginUser As String = "admin"
    Public sLoginRole As String = ""
    Public in_path As String = ""
    Public out_path As String = ""
    Public sPort As String = ""
    Public sPortcase As String = ""
    Public sCompany As String = ""
    Public sXMLUser As String = ""
    Public sCustype As String = ""
    ' variable pass to master vessel form 
    Public sCaseSelectVSL As String = ""
    Public sCaseCLIS As String = ""
    Public sVoy As String = ""
    Public sCallsign As String = ""
    Public sPOD As String = ""
    Public sProcess As String = ""
    Public sArrival As String = ""
    Public sSeq As String = ""
    ''' <summary>
    ''' The trailing backslash lets callers append a file name directly; the same holds for the
    ''' three folders below.
    ''' </summary>
    Public sPathLog As String = My.Application.Info.DirectoryPath & Trim("\LogUpdate\")
    Public c_lineAudilog As Integer
    Public sCusCode As String = ""
    Public sGoods As String = ""
    Public sMark As String = ""
    Public sReplace As Boolean = False
    Public sUpdate As Boolean = False
    Public sNewRef As Boolean = False
    Public sPathXML As String = My.Application.Info.DirectoryPath & Trim("\XMLFile\")
    Public sPathEDI As String = My.Application.Info.DirectoryPath & Trim("\EDIFile\")
    Public sPathXLS As String = My.Application.Info.DirectoryPath & Trim("\ExcelFile\")
    Public case_send As String
    Public sblno As String = ""
    Public sStrPass As String = ""
    Public sXML As Boolean = False
    Public sDocPass As String = ""
    Public sAudiFlag As String = ""
    Public sAudiServer As String = ""
    Public sAudiDB As String = ""
    Public sAudiPort As String = ""
    Public sAudiUser As String = ""
    Public sAudiPass As String = ""
    Public sProcessing As String = "23"
    Public sService_type As Integer
    Public sCategory As String
    Public sVoyEx As String = ""
    Public sCallsignEx As String = ""
    ''' <summary>
    ''' Fields with no initializer, such as this one, start as Nothing rather than an empty string.
    ''' VB's = operator treats the two as equal, but String methods called on Nothing throw.
    ''' </summary>
    Public sDepartureDate As String
    Public sRMMANImportFG As String = ""
    Public sDoctypeRef As String = ""
    Public sTariff As String = ""
    Public sStat As String = ""
    Public sTrantype As String = ""
    Public sBroker As String = ""
    Public sBrokerBn As String = ""
    Public sPD As String = ""
End Module
