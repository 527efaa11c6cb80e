' Seeds the VchMasterCaption table with a default caption row for each voucher kind: Sales,
' Purchase, Receipt, Journal, Stock Transfer, Work Order and others. InsertDefaultVchMastCaption
' builds one INSERT statement per row by string concatenation. Each statement goes at once to
' Save_Sql_Access_Table. That method picks a database connection from its DBType argument and
' executes the text there. Because the default DBType is used for every row, all of these inserts
' land on the KP_DBFY_Conn connection.
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports System.Data.SqlClient

Partial Public Class UpdateRelease

    ''' <summary>
    ''' Inserts 32 caption rows in a fixed order, with SrNo running from 1 to 32. Every row uses
    ''' MasterType 21 and B1 = 0. DefaultName and FullName are given the same text, and ShortName
    ''' gets a short code. Nothing here checks for rows that already exist, so calling this twice
    ''' inserts the whole set again unless the table's own constraints reject duplicates. No
    ''' transaction is opened and no exception is caught. If one insert fails, the exception escapes
    ''' this method, the rows inserted before it stay, and the later rows are skipped.
    ''' </summary>
    Private Sub InsertDefaultVchMastCaption()

        Dim SqlStr As String = ""
        ' CInt turns the Enm_Is member into its integer, which is concatenated as unquoted numeric
        ' text. The captions are literal strings inside single quotes, so any caption text added
        ' here must not contain an apostrophe unless it is doubled.
        SqlStr = " INSERT INTO VchMasterCaption  " &
                 "(Vchtype,MasterType,SrNo,DefaultName,B1,FullName,ShortName)" &
                 " VALUES " &
                 "(" & CInt(Enm_Is.Quotation) & ",21,1,'Sale Quotation',0,'Sale Quotation','SlQt')"
        ' Called without a DBType, so the default ImperialTally applies and the statement runs on
        ' KP_DBFY_Conn.
        Save_Sql_Access_Table(SqlStr)
        ' Enm_Is.SalesOrder is also used for SrNo 3 ('Sale Order'). Two rows therefore share a
        ' Vchtype and differ only in SrNo and their names. Code that looks up a caption by Vchtype
        ' alone can match either row.
        SqlStr = " INSERT INTO VchMasterCaption  " &
                 "(Vchtype,MasterType,SrNo,DefaultName,B1,FullName,ShortName)" &
                 " VALUES " &
                 "(" & CInt(Enm_Is.SalesOrder) & ",21,2,'Open Sales Order',0,'Open Sales Order','OPSO')"
        Save_Sql_Access_Table(SqlStr)
        SqlStr = " INSERT INTO VchMasterCaption  " &
                 "(Vchtype,MasterType,SrNo,DefaultName,B1,FullName,ShortName)" &
                 " VALUES " &
                 "(" & CInt(Enm_Is.SalesOrder) & ",21,3,'Sale Order',0,'Sale Order','SlOd')"
        Save_Sql_Access_Table(SqlStr)
        SqlStr = " INSERT INTO VchMasterCaption  " &
                 "(Vchtype,MasterType,SrNo,DefaultName,B1,FullName,ShortName)" &
                 " VALUES " &
                 "(" & CInt(Enm_Is.DeliveryNote) & ",21,4,'Delivery Note',0,'Delivery Note','MtIs')"
        Save_Sql_Access_Table(SqlStr)
        SqlStr = " INSERT INTO VchMasterCaption  " &
                 "(Vchtype,MasterType,SrNo,DefaultName,B1,FullName,ShortName)" &
                 " VALUES " &
                 "(" & CInt(Enm_Is.Sale) & ",21,5,'Sales',0,'Sales','Sale')"
        Save_Sql_Access_Table(SqlStr)
        SqlStr = " INSERT INTO VchMasterCaption  " &
                 "(Vchtype,MasterType,SrNo,DefaultName,B1,FullName,ShortName)" &
                 " VALUES " &
                 "(" & CInt(Enm_Is.SaleReturn) & ",21,6,'Sale Return',0,'Sale Return','SlRt')"
        Save_Sql_Access_Table(SqlStr)
        SqlStr = " INSERT INTO VchMasterCaption  " &
                 "(Vchtype,MasterType,SrNo,DefaultName,B1,FullName,ShortName)" &
                 " VALUES " &
                 "(" & CInt(Enm_Is.PurchaseQuotation) & ",21,7,'Purchase Quotation',0,'Purchase Quotation','PrQt')"
        Save_Sql_Access_Table(SqlStr)
        ' Enm_Is.Purchase_Order likewise backs two rows, SrNo 8 ('Open Purchase Order') and SrNo 9
        ' ('Purchase Order').
        SqlStr = " INSERT INTO VchMasterCaption  " &
                 "(Vchtype,MasterType,SrNo,DefaultName,B1,FullName,ShortName)" &
                 " VALUES " &
                 "(" & CInt(Enm_Is.Purchase_Order) & ",21,8,'Open Purchase Order',0,'Open Purchase Order','OPPO')"
        Save_Sql_Access_Table(SqlStr)
        SqlStr = " INSERT INTO VchMasterCaption  " &
                 "(Vchtype,MasterType,SrNo,DefaultName,B1,FullName,ShortName)" &
                 " VALUES " &
                 "(" & CInt(Enm_Is.Purchase_Order) & ",21,9,'Purchase Order',0,'Purchase Order','PuOd')"
        Save_Sql_Access_Table(SqlStr)
        SqlStr = " INSERT INTO VchMasterCaption  " &
                 "(Vchtype,MasterType,SrNo,DefaultName,B1,FullName,ShortName)" &
                 " VALUES " &
                 "(" & CInt(Enm_Is.MaterialReceiptNote) & ",21,10,'Material Receipt Note',0,'Material Receipt Note','MtRc')"
        Save_Sql_Access_Table(SqlStr)
        ' Vchtype is written here as the literal 39 instead of through Enm_Is. Renumbering the
        ' enumeration will not change this row, so the value must be kept in step with the
        ' enumeration by hand.
        SqlStr = " INSERT INTO VchMasterCaption  " &
                 "(Vchtype,MasterType,SrNo,DefaultName,B1,FullName,ShortName)" &
                 " VALUES " &
                 "(39,21,11,'Job Work Transfer',0,'Job Work Transfer','JWT')"
        Save_Sql_Access_Table(SqlStr)
        SqlStr = " INSERT INTO VchMasterCaption  " &
                 "(Vchtype,MasterType,SrNo,DefaultName,B1,FullName,ShortName)" &
                 " VALUES " &
                 "(" & CInt(Enm_Is.Purchase) & ",21,12,'Purchase',0,'Purchase','Purc')"
        Save_Sql_Access_Table(SqlStr)
        SqlStr = " INSERT INTO VchMasterCaption  " &
                 "(Vchtype,MasterType,SrNo,DefaultName,B1,FullName,ShortName)" &
                 " VALUES " &
                 "(" & CInt(Enm_Is.PurchaseReturn) & ",21,13,'Purchase Return',0,'Purchase Return','PrRt')"
        Save_Sql_Access_Table(SqlStr)
        SqlStr = " INSERT INTO VchMasterCaption  " &
                 "(Vchtype,MasterType,SrNo,DefaultName,B1,FullName,ShortName)" &
                 " VALUES " &
                 "(" & CInt(Enm_Is.PurchaseReq) & ",21,14,'Purchase Requisition',0,'Purchase Requisition','PrRq')"
        Save_Sql_Access_Table(SqlStr)
        SqlStr = " INSERT INTO VchMasterCaption  " &
                 "(Vchtype,MasterType,SrNo,DefaultName,B1,FullName,ShortName)" &
                 " VALUES " &
                 "(" & CInt(Enm_Is.Receipt) & ",21,15,'Receipt',0,'Receipt','Rcpt')"
        Save_Sql_Access_Table(SqlStr)
        SqlStr = " INSERT INTO VchMasterCaption  " &
                 "(Vchtype,MasterType,SrNo,DefaultName,B1,FullName,ShortName)" &
                 " VALUES " &
                 "(" & CInt(Enm_Is.Payment) & ",21,16,'Payment',0,'Payment','Pymt')"
        Save_Sql_Access_Table(SqlStr)
        SqlStr = " INSERT INTO VchMasterCaption  " &
                 "(Vchtype,MasterType,SrNo,DefaultName,B1,FullName,ShortName)" &
                 " VALUES " &
                 "(" & CInt(Enm_Is.Journal) & ",21,17,'Journal',0,'Journal','Jrnl')"
        Save_Sql_Access_Table(SqlStr)
        SqlStr = " INSERT INTO VchMasterCaption  " &
                 "(Vchtype,MasterType,SrNo,DefaultName,B1,FullName,ShortName)" &
                 " VALUES " &
                 "(" & CInt(Enm_Is.Contra) & ",21,18,'Contra',0,'Contra','Cntr')"
        Save_Sql_Access_Table(SqlStr)
        SqlStr = " INSERT INTO VchMasterCaption  " &
                 "(Vchtype,MasterType,SrNo,DefaultName,B1,FullName,ShortName)" &
                 " VALUES " &
                 "(" & CInt(Enm_Is.DebitNote) & ",21,19,'Debit Note',0,'Debit Note','DrNt')"
        Save_Sql_Access_Table(SqlStr)
        SqlStr = " INSERT INTO VchMasterCaption  " &
                 "(Vchtype,MasterType,SrNo,DefaultName,B1,FullName,ShortName)" &
                 " VALUES " &
                 "(" & CInt(Enm_Is.CreditNote) & ",21,20,'Credit Note',0,'Credit Note','CrNt')"
        Save_Sql_Access_Table(SqlStr)
        ' Stock-side voucher kinds start here and run through SrNo 25 (Stock Verification). SrNo
        ' keeps counting up from the sales and purchase rows above rather than restarting.
        SqlStr = " INSERT INTO VchMasterCaption  " &
                 "(Vchtype,MasterType,SrNo,DefaultName,B1,FullName,ShortName)" &
                 " VALUES " &
                 "(" & CInt(Enm_Is.StockTransfer) & ",21,21,'Stock Transfer',0,'Stock Transfer','StTf')"
        Save_Sql_Access_Table(SqlStr)
        SqlStr = " INSERT INTO VchMasterCaption  " &
                 "(Vchtype,MasterType,SrNo,DefaultName,B1,FullName,ShortName)" &
                 " VALUES " &
                 "(" & CInt(Enm_Is.StockJournal) & ",21,22,'Stock Journal',0,'Stock Journal','Sjrl')"
        Save_Sql_Access_Table(SqlStr)
        SqlStr = " INSERT INTO VchMasterCaption  " &
                 "(Vchtype,MasterType,SrNo,DefaultName,B1,FullName,ShortName)" &
                 " VALUES " &
                 "(" & CInt(Enm_Is.Production) & ",21,23,'Production',0,'Production','Prod')"
        Save_Sql_Access_Table(SqlStr)
        SqlStr = " INSERT INTO VchMasterCaption  " &
                 "(Vchtype,MasterType,SrNo,DefaultName,B1,FullName,ShortName)" &
                 " VALUES " &
                 "(" & CInt(Enm_Is.Unassemble) & ",21,24,'Unassemble',0,'Unassemble','UnAs')"
        Save_Sql_Access_Table(SqlStr)
        SqlStr = " INSERT INTO VchMasterCaption  " &
                 "(Vchtype,MasterType,SrNo,DefaultName,B1,FullName,ShortName)" &
                 " VALUES " &
                 "(" & CInt(Enm_Is.PhysicalStk) & ",21,25,'Stock Verification',0,'Stock Verification','PhyS')"
        Save_Sql_Access_Table(SqlStr)
        SqlStr = " INSERT INTO VchMasterCaption  " &
                 "(Vchtype,MasterType,SrNo,DefaultName,B1,FullName,ShortName)" &
                 " VALUES " &
                 "(" & CInt(Enm_Is.PackingList) & ",21,26,'Packing List',0,'Packing List','Pkng')"
        Save_Sql_Access_Table(SqlStr)
        ' The gate pass and QC rows come in pairs, In before Out. Each pair uses its own Enm_Is
        ' members and consecutive SrNo values (27/28 and 29/30).
        SqlStr = " INSERT INTO VchMasterCaption  " &
                 "(Vchtype,MasterType,SrNo,DefaultName,B1,FullName,ShortName)" &
                 " VALUES " &
                 "(" & CInt(Enm_Is.GatePassIN) & ",21,27,'Gate Pass In',0,'Gate Pass In','GtIn')"
        Save_Sql_Access_Table(SqlStr)
        SqlStr = " INSERT INTO VchMasterCaption  " &
                 "(Vchtype,MasterType,SrNo,DefaultName,B1,FullName,ShortName)" &
                 " VALUES " &
                 "(" & CInt(Enm_Is.GatePassOut) & ",21,28,'Gate Pass Out',0,'Gate Pass Out','GtOt')"
        Save_Sql_Access_Table(SqlStr)
        SqlStr = " INSERT INTO VchMasterCaption  " &
                 "(Vchtype,MasterType,SrNo,DefaultName,B1,FullName,ShortName)" &
                 " VALUES " &
                 "(" & CInt(Enm_Is.QCMaterial_In) & ",21,29,'QC Material In',0,'QC Material In','Qcin')"
        Save_Sql_Access_Table(SqlStr)
        SqlStr = " INSERT INTO VchMasterCaption  " &
                 "(Vchtype,MasterType,SrNo,DefaultName,B1,FullName,ShortName)" &
                 " VALUES " &
                 "(" & CInt(Enm_Is.QCMaterial_Out) & ",21,30,'QC Material Out',0,'QC Material Out','QcOt')"
        Save_Sql_Access_Table(SqlStr)
        SqlStr = " INSERT INTO VchMasterCaption  " &
                 "(Vchtype,MasterType,SrNo,DefaultName,B1,FullName,ShortName)" &
                 " VALUES " &
                 "(" & CInt(Enm_Is.Indent) & ",21,31,'Indent',0,'Indent','Indt')"
        Save_Sql_Access_Table(SqlStr)
        ' This is the last default row, with SrNo 32. Any caption appended here should take SrNo
        ' 33 and keep MasterType 21 and B1 = 0 to match the rest of the set.
        SqlStr = " INSERT INTO VchMasterCaption  " &
                 "(Vchtype,MasterType,SrNo,DefaultName,B1,FullName,ShortName)" &
                 " VALUES " &
                 "(" & CInt(Enm_Is.WorkOrder) & ",21,32,'Work Order',0,'Work Order','WkOd')"
        Save_Sql_Access_Table(SqlStr)

    End Sub

    ''' <summary>
    ''' Executes a single SQL statement on one of two global connections, chosen by DBType. It
    ''' defaults to ImperialTally, so callers that pass nothing reach the KP_DBFY_Conn connection.
    ''' No result is returned. Errors from Execute reach the caller unchanged.
    ''' </summary>
    Private Sub Save_Sql_Access_Table(ByVal SqlQuery As String,
                             Optional ByVal DBType As Integer = MyGlobal.DataBaseType.ImperialTally)

        Dim ConStrModel As String = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\DollarERP\", "StringModel", Nothing)

        ' The two checks are separate If blocks with no Else. A DBType matching neither Common nor
        ' ImperialTally runs nothing and raises no error, so the statement is dropped silently.
        If DBType = MyGlobal.DataBaseType.Common Then
            ' Common routes the statement to KP_DB_Conn instead of the KP_DBFY_Conn connection
            ' used by default.
            GlobalConntion.KP_DB_Conn.Execute(SqlQuery)
        End If
        ' This is the path every call from InsertDefaultVchMastCaption takes, because none of
        ' those calls passes a DBType.
        If DBType = MyGlobal.DataBaseType.ImperialTally Then
            GlobalConntion.KP_DBFY_Conn.Execute(SqlQuery)
        End If

    End Sub

End Class
