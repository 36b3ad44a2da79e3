Imports System.Data
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Math

Partial Public Class MainMenu
    Inherits System.Windows.Forms.Form

#Region " Update AddonData "
    ''' <summary>
    ''' Replaces the rows of five lookup tables with fixed codes and descriptions. Each table is
    ''' emptied before it is filled, so running this again gives the same rows rather than
    ''' duplicates.
    ''' </summary>
    Private Sub UpdateMasterData()
        ' Each statement is assigned to Sql and sent before the next assignment replaces it. Every
        ' statement is a fixed literal, and nothing from outside the method is joined into the
        ' text.
        Dim Sql As String
        Dim ds As New DataSet
        Dim dt As New DataTable

        ' One connection serves every statement below. It is opened outside any Try, so an
        ' exception here reaches the caller before any table is touched.
        SqlConn = Conn.OpenConnection(StrConn)

        ' Each table has its own Try. An exception skips only the remaining statements for that
        ' table, and the next table is still processed.
        Try
            ' The delete must run before the inserts. Reversed, the table would end up empty.
            Sql = "Delete From container_action"
            ' Each call sends one statement over the shared SqlConn. If a later insert throws, the
            ' delete and earlier inserts have already been sent, and nothing in this method undoes
            ' them. The table can then hold only some of its rows.
            Conn.Update_Insert_Delete_Data(Sql, SqlConn)
            ' After a full run container_action holds five rows, with codes 2, 5, 6, 7 and 11.
            ' Codes are quoted strings, so '11' is stored as given.
            Sql = "Insert Into container_action (CONTAINER_ACTION_CODE ,CONTAINER_ACTION_DESC)values('2','RE - Export')"
            Conn.Update_Insert_Delete_Data(Sql, SqlConn)
            Sql = "Insert Into container_action (CONTAINER_ACTION_CODE ,CONTAINER_ACTION_DESC)values('5','SHIFTING')"
            Conn.Update_Insert_Delete_Data(Sql, SqlConn)
            Sql = "Insert Into container_action (CONTAINER_ACTION_CODE ,CONTAINER_ACTION_DESC)values('6','TRANSHIPMENT')"
            Conn.Update_Insert_Delete_Data(Sql, SqlConn)
            Sql = "Insert Into container_action (CONTAINER_ACTION_CODE ,CONTAINER_ACTION_DESC)values('7','TRANSIT')"
            Conn.Update_Insert_Delete_Data(Sql, SqlConn)
            Sql = "Insert Into container_action (CONTAINER_ACTION_CODE ,CONTAINER_ACTION_DESC)values('11','DIRECT DELIVERY')"
            Conn.Update_Insert_Delete_Data(Sql, SqlConn)
        Catch ex As Exception

        End Try

        ' The same delete-then-insert pattern leaves container_type with twelve rows. If, say, the
        ' 'HO' insert throws, the table keeps only D, C, H and HD.
        Try
            Sql = "Delete from container_type"
            Conn.Update_Insert_Delete_Data(Sql, SqlConn)
            Sql = "Insert Into container_type(CONTAINER_TYPE_CODE ,CONTAINER_TYPE_DESC)values('D','REEFER AS DRY')"
            Conn.Update_Insert_Delete_Data(Sql, SqlConn)
            Sql = "Insert Into container_type(CONTAINER_TYPE_CODE ,CONTAINER_TYPE_DESC)values('C','COTTON')"
            Conn.Update_Insert_Delete_Data(Sql, SqlConn)
            Sql = "Insert Into container_type(CONTAINER_TYPE_CODE ,CONTAINER_TYPE_DESC)values('H','HAZARDOUS')"
            Conn.Update_Insert_Delete_Data(Sql, SqlConn)
            ' The two-letter codes HD, HO and HQ pair H with another letter. Their descriptions
            ' join HAZARDOUS with the description that letter has in this list, for example D
            ' gives REEFER AS DRY, so HD gives HAZARDOUS AND REEFER AS DRY.
            Sql = "Insert Into container_type(CONTAINER_TYPE_CODE ,CONTAINER_TYPE_DESC)values('HD','HAZARDOUS AND REEFER AS DRY')"
            Conn.Update_Insert_Delete_Data(Sql, SqlConn)
            Sql = "Insert Into container_type(CONTAINER_TYPE_CODE ,CONTAINER_TYPE_DESC)values('HO','HAZARDOUS AND OVER-DIMENSION')"
            Conn.Update_Insert_Delete_Data(Sql, SqlConn)
            Sql = "Insert Into container_type(CONTAINER_TYPE_CODE ,CONTAINER_TYPE_DESC)values('HQ','HAZARDOUS AND HI-CUBE')"
            Conn.Update_Insert_Delete_Data(Sql, SqlConn)
            ' OH, OW and OL have no combined HAZARDOUS row of their own, while the over-dimension
            ' case is covered only by the single HO code.
            Sql = "Insert Into container_type(CONTAINER_TYPE_CODE ,CONTAINER_TYPE_DESC)values('OH','OVERHEIGHT')"
            Conn.Update_Insert_Delete_Data(Sql, SqlConn)
            Sql = "Insert Into container_type(CONTAINER_TYPE_CODE ,CONTAINER_TYPE_DESC)values('OW','OVERWIDTH')"
            Conn.Update_Insert_Delete_Data(Sql, SqlConn)
            Sql = "Insert Into container_type(CONTAINER_TYPE_CODE ,CONTAINER_TYPE_DESC)values('OL','OVERLENGTH')"
            Conn.Update_Insert_Delete_Data(Sql, SqlConn)
            Sql = "Insert Into container_type(CONTAINER_TYPE_CODE ,CONTAINER_TYPE_DESC)values('Q','HI-CUBE')"
            Conn.Update_Insert_Delete_Data(Sql, SqlConn)
            Sql = "Insert Into container_type(CONTAINER_TYPE_CODE ,CONTAINER_TYPE_DESC)values('U','RUBBER')"
            Conn.Update_Insert_Delete_Data(Sql, SqlConn)
            ' ZZ is the last of the twelve inserts, and its description covers any case the other
            ' codes do not name.
            Sql = "Insert Into container_type(CONTAINER_TYPE_CODE ,CONTAINER_TYPE_DESC)values('ZZ','IN OTHER CASES')"
            Conn.Update_Insert_Delete_Data(Sql, SqlConn)

        Catch ex As Exception

        End Try

        ' This block leaves four rows in container_status. STATUS and seq_no are separate columns
        ' that do not match, so code '8' carries seq_no '4'.
        Try
            Sql = "Delete From container_status"
            Conn.Update_Insert_Delete_Data(Sql, SqlConn)
            ' LAST_USER and LAST_UPDATED are written as empty strings. The seq_no values are
            ' stored as given and skip 3 (1, 2, 4, 5).
            Sql = "Insert Into container_status(STATUS ,STATUS_DESC,LAST_USER,LAST_UPDATED,seq_no)values('4','MTY','','','1')"
            ' Every value here is a quoted string, including seq_no. Anything ordering by seq_no
            ' gets MTY, LCL, FCL, LCL(CFS), which is the same as the insert order.
            Conn.Update_Insert_Delete_Data(Sql, SqlConn)
            Sql = "Insert Into container_status(STATUS ,STATUS_DESC,LAST_USER,LAST_UPDATED,seq_no)values('7','LCL','','','2')"
            Conn.Update_Insert_Delete_Data(Sql, SqlConn)
            Sql = "Insert Into container_status(STATUS ,STATUS_DESC,LAST_USER,LAST_UPDATED,seq_no)values('8','FCL','','','4')"
            Conn.Update_Insert_Delete_Data(Sql, SqlConn)
            Sql = "Insert Into container_status(STATUS ,STATUS_DESC,LAST_USER,LAST_UPDATED,seq_no)values('9','LCL(CFS)','','','5')"
            Conn.Update_Insert_Delete_Data(Sql, SqlConn)

        Catch ex As Exception

        End Try

        ' cargo_movement ends with seven rows. The codes are 3 to 7 plus the letters L and O, with
        ' O as the general 'Other' entry.
        Try
            Sql = "Delete From cargo_movement"
            Conn.Update_Insert_Delete_Data(Sql, SqlConn)
            ' Some descriptions mix English with Thai text inside the same literal. Others, such
            ' as 'Consolidate', are English only.
            Sql = "Insert Into cargo_movement(CARGOMOVE_CODE, CARGOMOVE_DESC)values('3','Transhipment(ขนถ่ายของถ่ายลำ)')"
            Conn.Update_Insert_Delete_Data(Sql, SqlConn)
            Sql = "Insert Into cargo_movement(CARGOMOVE_CODE, CARGOMOVE_DESC)values('4','Over side(ขนถ่ายข้างลำ)')"
            Conn.Update_Insert_Delete_Data(Sql, SqlConn)
            Sql = "Insert Into cargo_movement(CARGOMOVE_CODE, CARGOMOVE_DESC)values('5','Consolidate')"
            Conn.Update_Insert_Delete_Data(Sql, SqlConn)
            Sql = "Insert Into cargo_movement(CARGOMOVE_CODE, CARGOMOVE_DESC)values('6','Through Cargo (ของติดเรือ)')"
            Conn.Update_Insert_Delete_Data(Sql, SqlConn)
            Sql = "Insert Into cargo_movement(CARGOMOVE_CODE, CARGOMOVE_DESC)values('7','Transit')"
            Conn.Update_Insert_Delete_Data(Sql, SqlConn)
            Sql = "Insert Into cargo_movement(CARGOMOVE_CODE, CARGOMOVE_DESC)values('L','Transit To Lao (ผ่านแดนไปลาว)')"
            Conn.Update_Insert_Delete_Data(Sql, SqlConn)
            Sql = "Insert Into cargo_movement(CARGOMOVE_CODE, CARGOMOVE_DESC)values('O','Other')"
            Conn.Update_Insert_Delete_Data(Sql, SqlConn)
        Catch ex As Exception

        End Try

        ' As with the other tables, an exception after the delete leaves department with only the
        ' rows inserted so far. Here that could be just the first group of four.
        Try
            ' TCD, BKK, LCB and MD are each inserted twice with different ConversionID values, and
            ' OPS once, for nine rows in total.
            Sql = "Delete From department"
            Conn.Update_Insert_Delete_Data(Sql, SqlConn)
            ' The first four inserts form one group whose ConversionID values end in a 'P'
            ' followed by a digit. DepartName repeats the same text for a given DepartID in both
            ' groups.
            Sql = "Insert Into department (DepartID ,DepartName,ConversionID)values('TCD','กรมศุลกากร','TH0109940001630110000010021P8')"
            Conn.Update_Insert_Delete_Data(Sql, SqlConn)
            Sql = "Insert Into department (DepartID ,DepartName,ConversionID)values('BKK','การท่าเรือแห่งประเทศไทย ท่าเรือกรุงเทพ','TH0109940001654800000010021P1')"
            Conn.Update_Insert_Delete_Data(Sql, SqlConn)
            Sql = "Insert Into department (DepartID ,DepartName,ConversionID)values('LCB','การท่าเรือแห่งประเทศไทย ท่าเรือแหลมฉบัง','TH0109940001654800000000021P2')"
            Conn.Update_Insert_Delete_Data(Sql, SqlConn)
            Sql = "Insert Into department (DepartID ,DepartName,ConversionID)values('MD','กรมเจ้าท่า','TH0109940001623160000010021P2')"
            Conn.Update_Insert_Delete_Data(Sql, SqlConn)
            ' The second group repeats TCD, BKK, LCB and MD in the same order, with ConversionID
            ' values ending in a 'T' followed by a digit. A lookup on DepartID alone therefore
            ' finds two rows for each of these four codes.
            Sql = "Insert Into department (DepartID ,DepartName,ConversionID)values('TCD','กรมศุลกากร','TH0041010353980000000010001T5')"
            Conn.Update_Insert_Delete_Data(Sql, SqlConn)
            Sql = "Insert Into department (DepartID ,DepartName,ConversionID)values('BKK','การท่าเรือแห่งประเทศไทย ท่าเรือกรุงเทพ','TH0009940001654800000010011T9')"
            Conn.Update_Insert_Delete_Data(Sql, SqlConn)
            Sql = "Insert Into department (DepartID ,DepartName,ConversionID)values('LCB','การท่าเรือแห่งประเทศไทย ท่าเรือแหลมฉบัง','TH0009940001654800000000011T0')"
            Conn.Update_Insert_Delete_Data(Sql, SqlConn)
            Sql = "Insert Into department (DepartID ,DepartName,ConversionID)values('MD','กรมเจ้าท่า','TH0009940001623160000010011T0')"
            Conn.Update_Insert_Delete_Data(Sql, SqlConn)
            ' OPS is added only in the second group. It is the one DepartID with a single row, so
            ' a lookup on it by DepartID finds exactly one match.
            Sql = "Insert Into department (DepartID ,DepartName,ConversionID)values('OPS','สำนักงานปลัดกระทรวงคมนาคม','TH0009940001619720000010011T5')"
            Conn.Update_Insert_Delete_Data(Sql, SqlConn)

        Catch ex As Exception

        End Try
        ' This line is always reached once the connection is open, because every Catch absorbs its
        ' exception. The connection is closed whether or not any table failed.
        Conn.CloseConnection(SqlConn)
    End Sub
#End Region

End Class
