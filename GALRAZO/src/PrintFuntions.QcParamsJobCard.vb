' Provides print-time lookups that each take a voucher code (and, for the QC group, an item serial
' and a parameter serial), run a one-column query and return the result as a string for a printed
' document. The QC methods read a row of VchQCItems_Parameter keyed by vchcode, ItemSrno and SrNo;
' the others read one column of the Tran1 row for the voucher, sometimes resolving a stored code
' to its master1 Name through a subquery. Every method reuses the shared recordset KP_DBFY_Rs on
' KP_DBFY_Conn and closes it first if it is open, so a caller must finish reading any earlier
' result before calling the next method. Each method keeps an empty string when no row comes back
' or the field is null, so a missing value prints as a blank.
Partial Public Class PrintFuntions

    ''' <summary>
    ''' Returns the V19 value of the matching QC parameter row, formatted by KPSubQtyFormat; the
    ''' other QC methods below follow the same query, close, open and read steps, differing only in
    ''' the column and in how the value is converted.
    ''' </summary>
    Public Function QC_Param_Accepted_Sub_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long, ByVal TempSrno1 As Long) As String
        QC_Param_Accepted_Sub_Qty = ""

        Dim SStr As String

        ' The three numeric arguments are concatenated straight into the WHERE clause, so all
        ' three keys must match for a row to be found.
        SStr = "select V19 from VchQCItems_Parameter  where vchcode=" & TMPVCHCODE & " and  ItemSrno = " & TMPSrNo & " and SrNo = " & TempSrno1 & ""
        ' State 1 means the shared recordset is still open from an earlier call; opening it again
        ' without closing would raise an error, and closing it discards whatever another caller
        ' was reading.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        ' The recordset is opened as a dynamic, optimistic-lock cursor even though the value is
        ' only read.
        KP_DBFY_Rs.Open(SStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        QC_Param_Accepted_Sub_Qty = ""
        ' With no matching row the count is zero, no field is touched, and the empty string set
        ' above is returned.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' A NULL column is skipped so the formatter is never handed DBNull; the result then
            ' stays empty.
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' Only the first row is read; if several rows share the same three keys, the
                ' others are ignored.
                QC_Param_Accepted_Sub_Qty = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns the Para1 code of the matching QC parameter row, turned into a display name by
    ''' MasterParameterCode2Name.
    ''' </summary>
    Public Function QC_Parameter_1(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long, ByVal TempSrno1 As Long) As String
        QC_Parameter_1 = ""

        Dim SStr As String

        SStr = "select Para1 from VchQCItems_Parameter  where vchcode=" & TMPVCHCODE & " and  ItemSrno = " & TMPSrNo & " and SrNo = " & TempSrno1 & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        QC_Parameter_1 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' The stored value is a code, not text; the name lookup decides what is printed,
                ' so a code it cannot resolve prints whatever that helper returns for it.
                QC_Parameter_1 = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function

    ''' <summary>
    ''' Same as QC_Parameter_1 but reads column Para2 of the same row.
    ''' </summary>
    Public Function QC_Parameter_2(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long, ByVal TempSrno1 As Long) As String
        QC_Parameter_2 = ""

        Dim SStr As String

        SStr = "select Para2 from VchQCItems_Parameter  where vchcode=" & TMPVCHCODE & " and  ItemSrno = " & TMPSrNo & " and SrNo = " & TempSrno1 & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        QC_Parameter_2 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                QC_Parameter_2 = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function

    ''' <summary>
    ''' Same as QC_Parameter_1 but reads column Para3 of the same row.
    ''' </summary>
    Public Function QC_Parameter_3(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long, ByVal TempSrno1 As Long) As String
        QC_Parameter_3 = ""

        Dim SStr As String

        SStr = "select Para3 from VchQCItems_Parameter  where vchcode=" & TMPVCHCODE & " and  ItemSrno = " & TMPSrNo & " and SrNo = " & TempSrno1 & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        QC_Parameter_3 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                QC_Parameter_3 = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function

    ''' <summary>
    ''' Same as QC_Parameter_1 but reads column Para4 of the same row.
    ''' </summary>
    Public Function QC_Parameter_4(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long, ByVal TempSrno1 As Long) As String
        QC_Parameter_4 = ""

        Dim SStr As String

        SStr = "select Para4 from VchQCItems_Parameter  where vchcode=" & TMPVCHCODE & " and  ItemSrno = " & TMPSrNo & " and SrNo = " & TempSrno1 & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        QC_Parameter_4 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                QC_Parameter_4 = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function

    ''' <summary>
    ''' Same as QC_Parameter_1 but reads column Para5 of the same row.
    ''' </summary>
    Public Function QC_Parameter_5(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long, ByVal TempSrno1 As Long) As String
        QC_Parameter_5 = ""

        Dim SStr As String

        SStr = "select Para5 from VchQCItems_Parameter  where vchcode=" & TMPVCHCODE & " and  ItemSrno = " & TMPSrNo & " and SrNo = " & TempSrno1 & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        QC_Parameter_5 = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                QC_Parameter_5 = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns the BCN column of the matching QC parameter row as it is stored, with no formatting
    ''' or name lookup.
    ''' </summary>
    Public Function QC_BCN(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long, ByVal TempSrno1 As Long) As String
        QC_BCN = ""

        Dim SStr As String

        SStr = "select BCN from VchQCItems_Parameter  where vchcode=" & TMPVCHCODE & " and  ItemSrno = " & TMPSrNo & " and SrNo = " & TempSrno1 & ""
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        QC_BCN = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' The field value is converted to String implicitly on assignment; a numeric BCN
                ' comes back as its plain digits, for example 1024 becomes "1024".
                QC_BCN = (KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function

    ''' <summary>
    ''' Builds the copy caption from the VchPrintNo column of the voucher's Tran1 row; only the
    ''' voucher code selects the row, and TMPSrNo plays no part in the query.
    ''' </summary>
    Public Function Print_Sequence_No(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String
        Print_Sequence_No = ""

        Dim SStr As String
        Print_Sequence_No = ""
        ' Tran1 is read by vchcode alone, so one header row per voucher is expected and only its
        ' first row is used.
        SStr = "select VchPrintNo from Tran1  where vchcode=" & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Print_Sequence_No = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' A print count of zero means the voucher has not been printed before, so the
                ' original caption is used.
                If KP_DBFY_Rs.Fields(0).Value = 0 Then
                    Print_Sequence_No = "Original Invoice Copy"
                Else
                    ' Any non-zero count is appended after the text, for example a stored 2 gives
                    ' "Duplicate copy 2".
                    Print_Sequence_No = "Duplicate copy " & KP_DBFY_Rs.Fields(0).Value
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns the t1 column of the voucher's Tran1 row unchanged, or an empty string when it is
    ''' null or the voucher is absent.
    ''' </summary>
    Public Function GatePass_Party_DocNo(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String
        GatePass_Party_DocNo = ""

        Dim SStr As String
        SStr = "select t1 from Tran1  where vchcode=" & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        GatePass_Party_DocNo = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' The value is assigned without Trim, so any padding stored in the column is
                ' printed as is.
                GatePass_Party_DocNo = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns the StkUpdateDated column of the voucher's Tran1 row as a formatted date string.
    ''' </summary>
    Public Function GatePass_Party_Doc_Date(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String
        GatePass_Party_Doc_Date = ""

        Dim SStr As String
        SStr = "select StkUpdateDated from Tran1  where vchcode=" & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        GatePass_Party_Doc_Date = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' The pattern gives two-digit day, two-digit month and four-digit year separated
                ' by dashes; the time part of the stored value is dropped by the pattern.
                GatePass_Party_Doc_Date = (Format((KP_DBFY_Rs.Fields(0).Value), "dd-MM-yyyy"))
            End If
        End If
    End Function

    ''' <summary>
    ''' Resolves the code held in Tran1.v5 to its master1 Name in the same query, so only one round
    ''' trip is made.
    ''' </summary>
    Public Function Job_Card_Item_Name(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String
        Job_Card_Item_Name = ""

        Dim SStr As String
        ' The scalar subquery yields NULL when no master1 row has that code, which the null check
        ' below turns into an empty string.
        SStr = "select (select Name from master1 where code=tran1.v5) as iName from Tran1  where vchcode=" & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Job_Card_Item_Name = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' If the code matches more than one master1 row the subquery itself fails at the
            ' database, so master1.code is expected to be unique here.
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Job_Card_Item_Name = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Same lookup as Job_Card_Item_Name but resolves the code in Tran1.v2.
    ''' </summary>
    Public Function Job_Card_BOM_Name(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String
        Job_Card_BOM_Name = ""

        Dim SStr As String
        SStr = "select (select Name from master1 where code=tran1.v2) as BomName from Tran1  where vchcode=" & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Job_Card_BOM_Name = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Job_Card_BOM_Name = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Same lookup as Job_Card_Item_Name but resolves the code in Tran1.V3.
    ''' </summary>
    Public Function Job_Card_ProcessBOM_Name(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String
        Job_Card_ProcessBOM_Name = ""

        Dim SStr As String
        SStr = "select (select Name from master1 where code=tran1.V3) as PBomName from Tran1  where vchcode=" & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Job_Card_ProcessBOM_Name = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Job_Card_ProcessBOM_Name = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns the t3 column of the voucher's Tran1 row as stored.
    ''' </summary>
    Public Function Job_Card_TrackingID(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String
        Job_Card_TrackingID = ""

        Dim SStr As String
        SStr = "select t3 from Tran1  where vchcode=" & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Job_Card_TrackingID = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Job_Card_TrackingID = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Reads v10 of the voucher's Tran1 row and formats it with KPMainQtyFormat; the three quantity
    ''' methods differ only in column and formatter.
    ''' </summary>
    Public Function Job_Card_Main_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String
        Job_Card_Main_Qty = ""

        Dim SStr As String
        SStr = "select v10 from Tran1  where vchcode=" & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Job_Card_Main_Qty = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' The formatter receives the raw field value, so its rounding and decimal places
                ' decide the printed quantity.
                Job_Card_Main_Qty = KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function

    ''' <summary>
    ''' Reads v17 of the voucher's Tran1 row and formats it with KPAltQtyFormat.
    ''' </summary>
    Public Function Job_Card_Alt_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String
        Job_Card_Alt_Qty = ""

        Dim SStr As String
        SStr = "select v17 from Tran1  where vchcode=" & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Job_Card_Alt_Qty = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Job_Card_Alt_Qty = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function

    ''' <summary>
    ''' Reads v22 of the voucher's Tran1 row and formats it with KPSubQtyFormat, the same formatter
    ''' used for the QC V19 value.
    ''' </summary>
    Public Function Job_Card_Sub_Qty(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String
        Job_Card_Sub_Qty = ""

        Dim SStr As String
        SStr = "select v22 from Tran1  where vchcode=" & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Job_Card_Sub_Qty = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Job_Card_Sub_Qty = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function

    ''' <summary>
    ''' Resolves the code in Tran1.v8 to its master1 Name; the unit methods below use the same
    ''' subquery pattern as the item and BOM names.
    ''' </summary>
    Public Function Job_Card_Main_Unit(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String
        Job_Card_Main_Unit = ""

        Dim SStr As String
        SStr = "select (select Name from master1 where code=tran1.v8) as iName from Tran1  where vchcode=" & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Job_Card_Main_Unit = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Job_Card_Main_Unit = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Same unit lookup but resolves the code in Tran1.v11.
    ''' </summary>
    Public Function Job_Card_Alt_Unit(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String
        Job_Card_Alt_Unit = ""

        Dim SStr As String
        SStr = "select (select Name from master1 where code=tran1.v11) as iName from Tran1  where vchcode=" & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Job_Card_Alt_Unit = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Job_Card_Alt_Unit = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Same unit lookup but resolves the code in Tran1.v12.
    ''' </summary>
    Public Function Job_Card_Sub_Unit(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String
        Job_Card_Sub_Unit = ""

        Dim SStr As String
        SStr = "select (select Name from master1 where code=tran1.v12) as iName from Tran1  where vchcode=" & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Job_Card_Sub_Unit = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Job_Card_Sub_Unit = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Maps the numeric AdjRecType of the voucher's Tran1 row to a caption; a null value or any
    ''' number outside the four listed leaves the result empty.
    ''' </summary>
    Public Function Job_Card_Job_Type(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String
        Job_Card_Job_Type = ""

        Dim SStr As String
        SStr = "select AdjRecType from Tran1  where vchcode=" & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Job_Card_Job_Type = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' The four checks are independent Ifs rather than an ElseIf chain; since they test
                ' distinct numbers, at most one can set the caption.
                If KP_DBFY_Rs.Fields(0).Value = 53 Then Job_Card_Job_Type = "Direct"
                If KP_DBFY_Rs.Fields(0).Value = 3 Then Job_Card_Job_Type = "Against Order"
                If KP_DBFY_Rs.Fields(0).Value = 4 Then Job_Card_Job_Type = "Against Job Order"
                ' For example a stored 28 prints "Against Job Work In", while a stored 5 matches
                ' none of the checks and prints nothing.
                If KP_DBFY_Rs.Fields(0).Value = 28 Then Job_Card_Job_Type = "Against Job Work In"
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns the OrginalPurVchNo column of the voucher's Tran1 row, trimmed.
    ''' </summary>
    Public Function Org_Vch_No_Sale_Purc_Return(ByVal TMPVCHCODE As Long, ByVal TMPSrNo As Long) As String
        Org_Vch_No_Sale_Purc_Return = ""

        Dim SStr As String
        SStr = "select OrginalPurVchNo from Tran1  where vchcode=" & TMPVCHCODE & " "
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SStr, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Org_Vch_No_Sale_Purc_Return = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' Trim removes leading and trailing spaces, so a stored "  A-17 " prints as
                ' "A-17"; a value that is only spaces prints as an empty string.
                Org_Vch_No_Sale_Purc_Return = Trim(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function

End Class
