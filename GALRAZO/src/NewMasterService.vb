' Reads voucher data from the tran1 table through ADODB queries on KP_DBFY_Conn and holds the
' integer codes for voucher types. GetLastVchDate finds the latest voucher date in a series within
' a one-year window. GetLastVchMCName and GetLastVchSTPTName look up, from master1, the name of
' the master referenced in column v2 or v3 of the newest voucher in a series. Each query opens and
' closes its own client-side recordset, so no recordset state is shared between calls.
Partial Public Class NewMasterService

#Region "Constants"
    ''' <summary>
    ''' Each constant below has a distinct value, so a stored type code maps back to exactly one
    ''' name.
    ''' </summary>
    Public Const SALE_ORDER As Integer = 12
    Public Const CR_NOTE As Integer = 18
    Public Const QCMaterial_Out As Integer = 34
    Public Const QCMaterial_In As Integer = 33
    Public Const Purchase_Requisition As Integer = 32
    Public Const Indent As Integer = 31
    Public Const Work_Order As Integer = 30
    Public Const Gate_Pass_Out As Integer = 29
    Public Const Gate_Pass_IN As Integer = 28
    Public Const PURCHASE_QUOTATION As Integer = 27
    Public Const SALE_QUOTATION As Integer = 26
    Public Const PAYMENT As Integer = 19
    Public Const Packing_List As Integer = 35
        Public Const SALE As Integer = 9
        Public Const PURCHASE As Integer = 2
        Public Const SALE_RETURN As Integer = 3
        Public Const MATERIAL_RECEIPT As Integer = 4
        Public Const STOCK_TRANSFER As Integer = 5
        Public Const PRODUCTION As Integer = 6
        Public Const RECEIPT As Integer = 14
        Public Const STOCK_JOURNAL As Integer = 8
        Public Const DR_NOTE As Integer = 17
        Public Const PURCHASE_RETURN As Integer = 10
        Public Const MATERIAL_ISSUE As Integer = 11

        Public Const PStk_Verification As Integer = 36
    Public Const PURCHASE_ORDER As Integer = 13
        Public Const CONTRA As Integer = 15
    Public Const JOURNAL As Integer = 16
    Public Const UNASSEMBLE As Integer = 7
        Public Const UNASSEMBLEPurchase As Integer = 700
#End Region


    Public Function GetLastVchDate(ByVal SelectVchSeriesCode As Long, ByVal BooksFromDate As Date) As Date
        Dim UpToDate As Date
        GetLastVchDate = BooksFromDate
        Dim RsTemp As New ADODB.Recordset
        Dim strSQL As String
        ' A client-side cursor gives an accurate RecordCount, which the checks below rely on.
        RsTemp.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        ' The window ends one day before the same date next year, so a start of 1 April gives an
        ' end of 31 March.
        UpToDate = DateAdd("d", -1, DateAdd("yyyy", 1, BooksFromDate))
        strSQL = "Select top 1 dated  from tran1 where  SeriesCode = " & SelectVchSeriesCode & _
                "   and Dated >= " & KP_DateQry(BooksFromDate, 0) & " and Dated <= " & KP_DateQry(UpToDate, 0) & "  order by dated desc"
        If RsTemp.State = ADODB.ObjectStateEnum.adStateOpen Then RsTemp.Close()
        RsTemp.Open(strSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic, -1)
        If RsTemp.RecordCount > 0 Then
            If IsDBNull(RsTemp.Fields(0).Value) = False Then
                ' Only a non-null date replaces the start date, so an empty series or a null date
                ' returns BooksFromDate itself.
                BooksFromDate = RsTemp.Fields(0).Value
            End If
        End If
        RsTemp.Close()
        GetLastVchDate = BooksFromDate

    End Function

    Public Function GetLastVchMCName(ByVal SelectVchSeriesCode As Long) As String


        Dim RsTemp As New ADODB.Recordset
        Dim strSQL As String
        RsTemp.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        ' The correlated subquery resolves v2 to its master1 name in the same query, ordered so
        ' that the newest voucher comes first.
        strSQL = "Select top 1 v2 ,(Select name from master1 where code = tran1.v2) as TempName  from tran1 where  SeriesCode = " & SelectVchSeriesCode & _
                " order by dated desc"
        If RsTemp.State = ADODB.ObjectStateEnum.adStateOpen Then RsTemp.Close()
        RsTemp.Open(strSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic, -1)
        If RsTemp.RecordCount > 0 Then
            ' If there is no row or the name is null, the function is never assigned and returns
            ' its default value, Nothing.
            If IsDBNull(RsTemp.Fields(1).Value) = False Then
                GetLastVchMCName = RsTemp.Fields(1).Value
            End If
        End If
        RsTemp.Close()


    End Function
    Public Function GetLastVchSTPTName(ByVal SelectVchSeriesCode As Long) As String


        Dim RsTemp As New ADODB.Recordset
        Dim strSQL As String
        RsTemp.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        ' This is the same lookup as GetLastVchMCName, but it uses column v3.
        strSQL = "Select top 1 v3,(Select name from master1 where code = tran1.v3) as TempName   from tran1 where  SeriesCode = " & SelectVchSeriesCode & _
                " order by dated desc"
        If RsTemp.State = ADODB.ObjectStateEnum.adStateOpen Then RsTemp.Close()
        RsTemp.Open(strSQL, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic, -1)
        If RsTemp.RecordCount > 0 Then
            If IsDBNull(RsTemp.Fields(1).Value) = False Then
                GetLastVchSTPTName = RsTemp.Fields(1).Value
            End If
        End If
        RsTemp.Close()


    End Function
    Public Function TestingQueryActive() As Boolean
        ' The function sets the shared QueryTest flag and then returns that value, which is True.
        MasterStuctures.QueryTest = True

        Return MasterStuctures.QueryTest
    End Function
End Class
