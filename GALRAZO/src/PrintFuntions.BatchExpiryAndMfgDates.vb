' Builds print text for a voucher item's batch details. Each function looks up rows by voucher
' code and item serial number, using the shared recordset KP_DBFY_Rs on KP_DBFY_Conn, and closes
' that recordset before reopening it, so each call leaves it open on its own last query and moves
' any caller's position off it. Batch_Number_Continuous first reads print flags from
' Configuration2 to choose which columns to join, then emits one layout command line per batch
' row. Most of the other functions read only the batch row with Srno = 1 and return one formatted
' value, or an empty string when there is no row or the field is null. Quantities and prices are
' printed without their sign.
Option Strict Off
Option Explicit On

Imports ADODB
Partial Public Class PrintFuntions
	
	'================================================= Start of KPITBATCHNO ===================================
	Function Batch_Number_Continuous(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
		
		' S_ROW holds the batch row currently being assembled; it is written out only when the
		' next row begins or after the loop ends, which is why the loop flushes before building.
		Dim S_ROW As String
		Dim SQLOUT As String
		Dim SQLSTR As String
		
		' Accumulates one "{SET_LEFT,*}{TEXT,<row>,80,L}" command per batch, each ended by CRLF;
		' stays empty if no batch produced any text.
		Dim EnadisString As String = ""
		
		' These flags start as False, so when the matching Configuration2 row is missing the
		' optional columns are simply left out of every batch line.
		Dim ForMRP As Boolean
		Dim ForListPrice As Boolean
		Dim ForMfg_Date As Boolean
		Dim ForExp_Date As Boolean
		Dim EnableBillCut As Boolean
		Dim EnableAlternateQty As Boolean
		Dim EnableSubQty As Boolean
		
		'Getting print options from Configuration2 Start:
		SQLOUT = "Select B79,B82,B83,B84,B85 FROM Configuration2 where masterCode = 6 and MasterType = 5"
		Dim rsKp1 As New ADODB.Recordset
		' Opening an ADODB recordset that is already open raises an error, so the shared
		' recordset, possibly still open from an earlier call, is closed first; the same guard
		' precedes every Open in this class.
		If KP_DBFY_Rs.State = 1 Then
			KP_DBFY_Rs.Close()
		End If
		
		' The masterCode 6 / MasterType 5 row supplies the column switches: B79 for the V3 amount,
		' B82 for manufacturing date, B83 for expiry date, B84 for list price and B85 for MRP.
		KP_DBFY_Rs.Open(SQLOUT, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
		If KP_DBFY_Rs.RecordCount > 0 Then
			' With Option Strict Off the field values are converted implicitly to Boolean here;
			' only the first returned row is read.
			ForMRP = KP_DBFY_Rs.Fields("B85").Value
			EnableBillCut = KP_DBFY_Rs.Fields("B79").Value
			ForListPrice = KP_DBFY_Rs.Fields("B84").Value
			ForMfg_Date = KP_DBFY_Rs.Fields("B82").Value
			ForExp_Date = KP_DBFY_Rs.Fields("B83").Value
		End If
		
		
		' A second configuration row (MasterType 6) holds the switches for the alternate quantity
		' (b57) and sub quantity (b58) columns.
		SQLOUT = "Select b57,b58 FROM Configuration2 where masterCode = 6 and MasterType = 6"
		If KP_DBFY_Rs.State = 1 Then
			KP_DBFY_Rs.Close()
		End If
		
		KP_DBFY_Rs.Open(SQLOUT, KP_DBFY_Conn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
		If KP_DBFY_Rs.RecordCount > 0 Then
			EnableAlternateQty = KP_DBFY_Rs.Fields("b57").Value
			EnableSubQty = KP_DBFY_Rs.Fields("b58").Value
		End If
		'Getting print options from Configuration2 END
		
        SQLSTR = "select BatchNo,MfgDated,ExpDated,MRP,ListPrice,MainQty,AltQty,SubQty,V3 from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & ""
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        ' Fetches every batch row of this item with no ORDER BY, so the printed batch order is
        ' whatever order the database returns.
        KP_DBFY_Rs.Open(SQLSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        S_ROW = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            Do While Not KP_DBFY_Rs.EOF
                ' Emits the previous batch's text before starting a new one. Example with batches
                ' A and B: the first pass writes nothing, the second pass writes A, and B is
                ' written after the loop. A row that built no text is skipped because its trimmed
                ' text is empty.
                If Len(Trim(S_ROW)) > 0 Then
                    EnadisString = EnadisString & "{SET_LEFT,*}" & "{TEXT," & S_ROW & ",80,L}" & vbCrLf
                End If
                S_ROW = ""
                ' The batch number leads the line; when it is null the line starts with the " , "
                ' separator of the next field instead.
                If Not IsDBNull(KP_DBFY_Rs.Fields("BatchNo").Value) Then
                    S_ROW = KP_DBFY_Rs.Fields("BatchNo").Value
                End If
                ' Dates are printed as two-digit day, two-digit month and four-digit year joined
                ' by hyphens, and only when the B82/B83 switch is on.
                If Not IsDBNull(KP_DBFY_Rs.Fields("MfgDated").Value) And ForMfg_Date Then
                    S_ROW = S_ROW & " , " & Format(KP_DBFY_Rs.Fields("MfgDated").Value, "dd-MM-yyyy")
                End If
                If Not IsDBNull(KP_DBFY_Rs.Fields("ExpDated").Value) And ForExp_Date Then
                    S_ROW = S_ROW & " , " & Format(KP_DBFY_Rs.Fields("ExpDated").Value, "dd-MM-yyyy")
                End If
                ' MRP and list price are appended with their default string conversion, not passed
                ' through a number formatter as the quantities are.
                If Not IsDBNull(KP_DBFY_Rs.Fields("MRP").Value) And ForMRP Then
                    S_ROW = S_ROW & " , " & KP_DBFY_Rs.Fields("MRP").Value
                End If
                If Not IsDBNull(KP_DBFY_Rs.Fields("ListPrice").Value) And ForListPrice Then
                    S_ROW = S_ROW & " , " & KP_DBFY_Rs.Fields("ListPrice").Value
                End If
                ' Main quantity is printed without any configuration switch; zero adds nothing,
                ' and a negative value is negated, so -12 is printed as KPMainQtyFormat(12).
                If Not IsDBNull(KP_DBFY_Rs.Fields("MainQty").Value) Then
                    If KP_DBFY_Rs.Fields("MainQty").Value > 0 Then
                        S_ROW = S_ROW & " , " & KPMainQtyFormat(KP_DBFY_Rs.Fields("MainQty").Value)
                    ElseIf KP_DBFY_Rs.Fields("MainQty").Value < 0 Then
                        S_ROW = S_ROW & " , " & KPMainQtyFormat(KP_DBFY_Rs.Fields("MainQty").Value * -1)
                    End If
                End If
                ' Alternate quantity follows the same sign and zero rules as main quantity but
                ' only when the b57 switch is on.
                If Not IsDBNull(KP_DBFY_Rs.Fields("AltQty").Value) And EnableAlternateQty Then
                    If KP_DBFY_Rs.Fields("AltQty").Value > 0 Then
                        S_ROW = S_ROW & " , " & KPAltQtyFormat(KP_DBFY_Rs.Fields("AltQty").Value)
                    ElseIf KP_DBFY_Rs.Fields("AltQty").Value < 0 Then
                        S_ROW = S_ROW & " , " & KPAltQtyFormat(KP_DBFY_Rs.Fields("AltQty").Value * -1)
                    End If
                End If
                ' Sub quantity follows the same rules, gated by the b58 switch.
                If Not IsDBNull(KP_DBFY_Rs.Fields("SubQty").Value) And EnableSubQty Then
                    If KP_DBFY_Rs.Fields("SubQty").Value > 0 Then
                        S_ROW = S_ROW & " , " & KPSubQtyFormat(KP_DBFY_Rs.Fields("SubQty").Value)
                    ElseIf KP_DBFY_Rs.Fields("SubQty").Value < 0 Then
                        S_ROW = S_ROW & " , " & KPSubQtyFormat(KP_DBFY_Rs.Fields("SubQty").Value * -1)
                    End If
                End If
                ' V3 is printed through KPCurrencyFormat with 2 as its second argument, only when
                ' the B79 switch is on; zero is omitted and a negative value is printed as its
                ' absolute value.
                If Not IsDBNull(KP_DBFY_Rs.Fields("V3").Value) And EnableBillCut Then
                    If KP_DBFY_Rs.Fields("V3").Value > 0 Then
                        S_ROW = S_ROW & " , " & KPCurrencyFormat(KP_DBFY_Rs.Fields("V3").Value, 2)
                    ElseIf KP_DBFY_Rs.Fields("V3").Value < 0 Then
                        S_ROW = S_ROW & " , " & KPCurrencyFormat(KP_DBFY_Rs.Fields("V3").Value * -1, 2)
                    End If
                End If
                KP_DBFY_Rs.MoveNext()
            Loop
        End If

        ' Flushes the last batch row, which the loop itself never writes; each line is placed as
        ' left-aligned text with 80 as its width argument.
        If Len(Trim(S_ROW)) > 0 Then
            EnadisString = EnadisString & "{SET_LEFT,*}" & "{TEXT," & S_ROW & ",80,L}" & vbCrLf
        End If

        Return EnadisString
	End Function
	'================================================ End Of KPITBATCHNO ============================================
	
	'================================================= Start Of KPITEXPDT ==================================================
	Function Expiry_Date(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
		Dim SQLSTR As String
		Dim TMPSDESC As String
		
		Expiry_Date = ""
		' Only the batch row with Srno = 1 is read, so for an item split across several batches
		' just that row's expiry date is shown.
		SQLSTR = "select ExpDated from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
		If KP_DBFY_Rs.State = 1 Then
			KP_DBFY_Rs.Close()
		End If
		KP_DBFY_Rs.Open(SQLSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
		
		TMPSDESC = ""
		If KP_DBFY_Rs.RecordCount > 0 Then
			If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
				' Returns the date as dd-MM-yyyy; the result stays empty when no row matches or
				' the date is null.
				Expiry_Date = Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy")
			End If
		End If
		
		Return Expiry_Date
	End Function
	'================================================= End OF KPITEXPDT ==================================================
	
	'================================================= Start Of KPITBEXP ==================================================
	Function Batch_Expiry_Continuous(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
		
		Dim SQLSTR As String
		Dim TMPSDESC As String
		
		Batch_Expiry_Continuous = ""
        ' Same query and output format as Expiry_Date, so both produce identical text for the same
        ' item.
        SQLSTR = "select ExpDated from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(SQLSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        TMPSDESC = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Batch_Expiry_Continuous = Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy")
            End If
        End If
        Return Batch_Expiry_Continuous
	End Function
	'================================================= End OF KPITBEXP ================================================
	
	'================================================= Start OF KPITMFGDT ==================================================
	Function Mafg_Date(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
		Dim SQLSTR As String
        Dim TMPSDESC As String

        TMPSDESC = ""

        ' Reads the manufacturing date of the Srno = 1 batch row; the result is carried in
        ' TMPSDESC and returned directly rather than through the function-name variable.
        SQLSTR = "select MfgDated from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(SQLSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        Mafg_Date = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' Formatted as dd-MM-yyyy, leaving the empty string when the date is null or no
                ' row exists.
                TMPSDESC = Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy")
            End If
        End If

        Return TMPSDESC
	End Function
	'================================================= End OF KPITMFGDT ==================================================
	
	'================================================= Start OF KPITBEMFG ==================================================
	Function Batch_Expiry_Mfg_Date_Continuous(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
		
		Dim SQLSTR As String
		Dim TMPSDESC As String
		
		Batch_Expiry_Mfg_Date_Continuous = ""
        ' Reads MfgDated only, so the output matches Batch_Mfg_Date_Continuous and Mafg_Date
        ' rather than including an expiry date.
        SQLSTR = "select MfgDated from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(SQLSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        TMPSDESC = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Batch_Expiry_Mfg_Date_Continuous = Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy")
            End If
        End If
        Return Batch_Expiry_Mfg_Date_Continuous
	End Function
	'================================================= End OF KPITBEMFG ==================================================
	
	'================================================= Start Of KPITMFGB ==================================================
	Function Batch_Mfg_Date_Continuous(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim SQLSTR As String
        Dim TMPSDESC As String
        Batch_Mfg_Date_Continuous = ""
        ' Returns the Srno = 1 batch's manufacturing date as dd-MM-yyyy, the same text Mafg_Date
        ' produces.
        SQLSTR = "select MfgDated from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(SQLSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        TMPSDESC = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Batch_Mfg_Date_Continuous = Format(KP_DBFY_Rs.Fields(0).Value, "dd-MM-yyyy")
            End If
        End If
        Return Batch_Mfg_Date_Continuous
	End Function
	'================================================= End Of KPITMFGB ==================================================
	
	'================================================= Strat Of KPITBALTQ ==================================================
	Function Batch_Alt_Quantity(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
		
		Dim SQLSTR As String
		Dim TMPSDESC As String
		
		Batch_Alt_Quantity = ""
        ' Reads the alternate quantity of the Srno = 1 batch row only.
        SQLSTR = "select AltQty from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(SQLSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        TMPSDESC = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' Formats the raw value first, then reformats its negation when negative, so -3
                ' prints as KPAltQtyFormat(3); unlike Batch_Number_Continuous, a zero is still
                ' passed to the formatter and returned.
                Batch_Alt_Quantity = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value)
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    Batch_Alt_Quantity = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value * -1)
                End If
            End If
        End If

        Return Batch_Alt_Quantity
	End Function
	'================================================= End Of KPITBALTQ ==================================================
	
	'================================================= Strat Of KPITBSUBQ ==================================================
	Function Batch_Sub_Quantity(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
		
		Dim SQLSTR As String
		Dim TMPSDESC As String
		
		Batch_Sub_Quantity = ""
        ' Reads the sub quantity of the Srno = 1 batch row only.
        SQLSTR = "select SubQty from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(SQLSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        TMPSDESC = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' Same sign handling as the alternate quantity: a negative value is replaced by
                ' the formatted absolute value, and zero is formatted rather than omitted.
                Batch_Sub_Quantity = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value)
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    Batch_Sub_Quantity = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value * -1)
                End If
            End If
        End If

        Return Batch_Sub_Quantity
	End Function
	'================================================= End Of KPITBSUBQ ==================================================
	
	'================================================= Start Of KPITSALE ==================================================
	Function Batch_Sale_Price(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
		
		Dim SQLSTR As String
		Dim TMPSDESC As String
		
		Batch_Sale_Price = ""
        ' Uses SalePrice1 of the Srno = 1 batch row, formatted through KPPriceFormat.
        SQLSTR = "select SalePrice1 from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(SQLSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        TMPSDESC = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                Batch_Sale_Price = KPPriceFormat(KP_DBFY_Rs.Fields(0).Value)
                ' A negative price is reformatted as its absolute value, so the printed price
                ' never carries a minus sign.
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    Batch_Sale_Price = KPPriceFormat(KP_DBFY_Rs.Fields(0).Value * -1)
                End If
            End If
        End If
        Return Batch_Sale_Price
	End Function
	'================================================= End Of KPITSALE ==================================================
	
	'================================================= Start Of KPITEXPM ==================================================
	Function Expiry_Month_Year(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
		
		Dim SQLSTR As String
		Dim TMPSDESC As String
		
		Expiry_Month_Year = ""
        ' Reads the expiry date of the Srno = 1 batch row.
        SQLSTR = "select ExpDated from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(SQLSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        TMPSDESC = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' Keeps only month and four-digit year, for example a March expiry prints as 03
                ' followed by a hyphen and the year.
                Expiry_Month_Year = Format(KP_DBFY_Rs.Fields(0).Value, "MM-yyyy")
            End If
        End If
        Return Expiry_Month_Year
	End Function
	'================================================= End Of KPITEXPM ==================================================
	
	'================================================= Start Of KPITMFGM =================================================
	Function Mfg_Month_Year(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim SQLSTR As String
        Dim TMPSDESC As String
        TMPSDESC = ""
        ' Reads the manufacturing date of the Srno = 1 batch row; the formatted value is returned
        ' through TMPSDESC.
        SQLSTR = "select MfgDated from BatchDetails where  Vchcode=" & TMPVCHCODE & " and  ItemSrno=" & TMPSRNO & " and Srno = 1 "
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(SQLSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Mfg_Month_Year = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' Formatted as MM-yyyy like Expiry_Month_Year, empty when the date is null or no
                ' row exists.
                TMPSDESC = Format(KP_DBFY_Rs.Fields(0).Value, "MM-yyyy")
            End If
        End If
        Return TMPSDESC
	End Function
	'================================================= End Of KPITMFGM ==================================================
	
	'================================================= Start Of KPITEMIMG ==================================================
	Function Item_Batch_Image(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        ' Returns a fixed text without querying the database, so unlike the other functions it
        ' leaves the shared recordset untouched.
        Return "PENDING *********"
	End Function
	'================================================= End Of KPITEMIMG ==================================================
	
	'================================================= Start Of KPITSERSN1 ==================================================
    Function Single_Serial_Number(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal TMPDESCNO As Long = 0) As String
        Dim SQLSTR As String
        Dim TMPSDESC As String

        TMPSDESC = ""
        ' The subquery takes the item code from the tran2 row of this voucher with trantype 1 and
        ' the given serial number, then picks that item's serial entry with gridsn 1; if no tran2
        ' row matches, the comparison matches nothing and an empty string is returned.
        SQLSTR = "select SerialNo from vchitemserialnumer where vchcode=" & TMPVCHCODE & " and gridsn=1 and itemcode = (select mastercode1 from tran2 where vchcode=" & TMPVCHCODE & " and trantype= 1 and srno=" & TMPSRNO & ")  "
        If KP_DBFY_Rs.State = 1 Then
            KP_DBFY_Rs.Close()
        End If
        KP_DBFY_Rs.Open(SQLSTR, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        Single_Serial_Number = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
                ' Only the first returned record's serial number is used, even when several rows
                ' match.
                TMPSDESC = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
        Return TMPSDESC
    End Function
	'================================================= End Of KPITSERSN1 ==================================================
End Class
