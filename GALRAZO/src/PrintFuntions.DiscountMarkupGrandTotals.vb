' Formats voucher-level totals of discount and markup columns from the TRAN2 table for printing,
' each as text with two decimals. Every function follows the same path: build a SELECT on the
' voucher code, close the shared KP_DBFY_Rs recordset if it is still open, reopen it on
' KP_DBFY_Conn with the query, then pass the first field through NumToWords.KPCurrencyFormat. Only
' rows with TRANTYPE=1 are summed. Because all functions reuse the one recordset, each call throws
' away whatever the previous call or any other caller left in it, and the recordset stays open
' after return. When no rows match or the sum is NULL, the result is an empty string rather than
' zero.
Partial Public Class PrintFuntions

	''' <summary>
	''' Returns the running total of column V21 over the voucher's type-1 rows whose SRNO is at most
	''' TMPSRNO, so calling it once per row gives a cumulative figure. For example, rows with SRNO
	''' 1, 2 and 3 holding 10, 20 and 30 give 30 for TMPSRNO=2.
	''' </summary>
	Function Discount_Amt_Sub_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

		Discount_Amt_Sub_Total = ""

		Dim op, sql As String

		' With no GROUP BY, the aggregate always yields one row. If nothing matches, SUM gives
		' NULL, which the DBNull test below turns into an empty string.
		sql = "SELECT SUM(v21)  FROM TRAN2 WHERE TRANTYPE=1 AND SRNO <= " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
		' State 1 means the recordset is open. It has to be closed before Open can run a new query
		' on the same object.
		If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
		KP_DBFY_Rs.Open(sql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		op = ""

		' Both checks leave the preset empty string in place, so a blank is printed instead of a
		' zero when there is no data.
		If KP_DBFY_Rs.RecordCount > 0 Then
			' CDbl cannot convert DBNull, so the NULL case must be filtered out before the
			' conversion.
			If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
				Discount_Amt_Sub_Total = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
			End If
		End If

	End Function
	''' <summary>
	''' Sums V119 across all type-1 rows of the voucher. TMPSRNO is accepted but not used, so the
	''' result is the same for every row of a voucher.
	''' </summary>
	Function Discount1_Grand_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

		Discount1_Grand_Total = ""

		Dim op, sql As String

		' GROUP BY vchcode means a voucher with no type-1 rows returns no row at all, and the
		' RecordCount test catches that case.
		sql = "SELECT sum(V119) FROM TRAN2 WHERE TRANTYPE=1 AND VCHCODE=" & TMPVCHCODE & " group by vchcode "
		If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
		KP_DBFY_Rs.Open(sql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		op = ""

		If KP_DBFY_Rs.RecordCount > 0 Then
			If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
				Discount1_Grand_Total = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
			End If
		End If

	End Function
	''' <summary>
	''' Runs the same V119 query as Discount1_Grand_Total, so both return identical text.
	''' </summary>
	Function Discount1_Amt_Grand_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

		Discount1_Amt_Grand_Total = ""

		Dim op, sql As String

		sql = "SELECT sum(V119) FROM TRAN2 WHERE TRANTYPE=1 AND VCHCODE=" & TMPVCHCODE & " group by vchcode "
		If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
		KP_DBFY_Rs.Open(sql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		op = ""

		If KP_DBFY_Rs.RecordCount > 0 Then
			If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
				Discount1_Amt_Grand_Total = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
			End If
		End If

	End Function
	''' <summary>
	''' Voucher total of V120 for type-1 rows. TMPSRNO is ignored.
	''' </summary>
	Function Discount2_Grand_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

		Discount2_Grand_Total = ""

		Dim op, sql As String

		sql = "SELECT sum(V120) FROM TRAN2 WHERE TRANTYPE=1 AND VCHCODE=" & TMPVCHCODE & " group by vchcode "
		If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
		KP_DBFY_Rs.Open(sql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		op = ""

		If KP_DBFY_Rs.RecordCount > 0 Then
			If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
				Discount2_Grand_Total = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
			End If
		End If

	End Function
	''' <summary>
	''' Same V120 query and result as Discount2_Grand_Total.
	''' </summary>
	Function Discount2_Amt_Grand_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

		Discount2_Amt_Grand_Total = ""

		Dim op, sql As String

		sql = "SELECT sum(V120) FROM TRAN2 WHERE TRANTYPE=1 AND VCHCODE=" & TMPVCHCODE & " group by vchcode "
		If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
		KP_DBFY_Rs.Open(sql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		op = ""

		If KP_DBFY_Rs.RecordCount > 0 Then
			If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
				Discount2_Amt_Grand_Total = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
			End If
		End If

	End Function
	''' <summary>
	''' Voucher total of V121 for type-1 rows. TMPSRNO is ignored.
	''' </summary>
	Function Discount3_Grand_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

		Discount3_Grand_Total = ""

		Dim op, sql As String

		sql = "SELECT sum(V121) FROM TRAN2 WHERE TRANTYPE=1 AND VCHCODE=" & TMPVCHCODE & " group by vchcode "
		If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
		KP_DBFY_Rs.Open(sql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		op = ""

		If KP_DBFY_Rs.RecordCount > 0 Then
			If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
				Discount3_Grand_Total = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
			End If
		End If

	End Function
	''' <summary>
	''' Same V121 query and result as Discount3_Grand_Total.
	''' </summary>
	Function Discount3_Amt_Grand_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

		Discount3_Amt_Grand_Total = ""

		Dim op, sql As String

		sql = "SELECT sum(V121) FROM TRAN2 WHERE TRANTYPE=1 AND VCHCODE=" & TMPVCHCODE & " group by vchcode "
		If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
		KP_DBFY_Rs.Open(sql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		op = ""

		If KP_DBFY_Rs.RecordCount > 0 Then
			If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
				Discount3_Amt_Grand_Total = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
			End If
		End If

	End Function
	''' <summary>
	''' Voucher total of V122 for type-1 rows. TMPSRNO is ignored.
	''' </summary>
	Function Discount4_Grand_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

		Discount4_Grand_Total = ""

		Dim op, sql As String

		sql = "SELECT sum(V122) FROM TRAN2 WHERE TRANTYPE=1 AND VCHCODE=" & TMPVCHCODE & " group by vchcode "
		If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
		KP_DBFY_Rs.Open(sql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		op = ""

		If KP_DBFY_Rs.RecordCount > 0 Then
			If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
				Discount4_Grand_Total = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
			End If
		End If

	End Function
	''' <summary>
	''' Same V122 query and result as Discount4_Grand_Total.
	''' </summary>
	Function Discount4_Amt_Grand_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

		Discount4_Amt_Grand_Total = ""

		Dim op, sql As String

		sql = "SELECT sum(V122) FROM TRAN2 WHERE TRANTYPE=1 AND VCHCODE=" & TMPVCHCODE & " group by vchcode "
		If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
		KP_DBFY_Rs.Open(sql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		op = ""

		If KP_DBFY_Rs.RecordCount > 0 Then
			If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
				Discount4_Amt_Grand_Total = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
			End If
		End If

	End Function
	''' <summary>
	''' Voucher total of V123 for type-1 rows. TMPSRNO is ignored.
	''' </summary>
	Function Discount5_Grand_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

		Discount5_Grand_Total = ""

		Dim op, sql As String

		sql = "SELECT sum(V123) FROM TRAN2 WHERE TRANTYPE=1 AND VCHCODE=" & TMPVCHCODE & " group by vchcode "
		If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
		KP_DBFY_Rs.Open(sql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		op = ""

		If KP_DBFY_Rs.RecordCount > 0 Then
			If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
				Discount5_Grand_Total = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
			End If
		End If

	End Function
	''' <summary>
	''' Same V123 query and result as Discount5_Grand_Total.
	''' </summary>
	Function Discount5_Amt_Grand_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

		Discount5_Amt_Grand_Total = ""

		Dim op, sql As String

		sql = "SELECT sum(V123) FROM TRAN2 WHERE TRANTYPE=1 AND VCHCODE=" & TMPVCHCODE & " group by vchcode "
		If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
		KP_DBFY_Rs.Open(sql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		op = ""

		If KP_DBFY_Rs.RecordCount > 0 Then
			If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
				Discount5_Amt_Grand_Total = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
			End If
		End If

	End Function
	''' <summary>
	''' Voucher total of V124 for type-1 rows, built in the local op rather than in the function
	''' name. TMPSRNO is ignored.
	''' </summary>
	Function Markup1_Grand_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

		Dim op, sql As String

		op = ""

		sql = "SELECT sum(V124) FROM TRAN2 WHERE TRANTYPE=1 AND VCHCODE=" & TMPVCHCODE & " group by vchcode "
		If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
		KP_DBFY_Rs.Open(sql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		' This assignment does not affect the result, because the explicit Return of op below
		' decides what the caller gets.
		Markup1_Grand_Total = ""
		If KP_DBFY_Rs.RecordCount > 0 Then
			If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
				op = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
			End If
		End If
		' op is still the empty string when the query found no row or the sum was NULL.
		Return op

	End Function
	''' <summary>
	''' Same V124 query and result as Markup1_Grand_Total.
	''' </summary>
	Function Markup1_Amt_Grand_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

		Dim op, sql As String

		op = ""

		sql = "SELECT sum(V124) FROM TRAN2 WHERE TRANTYPE=1 AND VCHCODE=" & TMPVCHCODE & " group by vchcode "
		If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
		KP_DBFY_Rs.Open(sql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		Markup1_Amt_Grand_Total = ""
		If KP_DBFY_Rs.RecordCount > 0 Then
			If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
				op = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
			End If
		End If
		Return op

	End Function
	''' <summary>
	''' Voucher total of V125 for type-1 rows, returned through op. TMPSRNO is ignored.
	''' </summary>
	Function Markup2_Grand_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

		Dim op, sql As String

		op = ""

		sql = "SELECT sum(V125) FROM TRAN2 WHERE TRANTYPE=1 AND VCHCODE=" & TMPVCHCODE & " group by vchcode "
		If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
		KP_DBFY_Rs.Open(sql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		Markup2_Grand_Total = ""
		If KP_DBFY_Rs.RecordCount > 0 Then
			If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
				op = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
			End If
		End If
		Return op

	End Function
	''' <summary>
	''' Same V125 query and result as Markup2_Grand_Total.
	''' </summary>
	Function Markup2_Amt_Grand_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

		Dim op, sql As String

		op = ""

		sql = "SELECT sum(V125) FROM TRAN2 WHERE TRANTYPE=1 AND VCHCODE=" & TMPVCHCODE & " group by vchcode "
		If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
		KP_DBFY_Rs.Open(sql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		Markup2_Amt_Grand_Total = ""
		If KP_DBFY_Rs.RecordCount > 0 Then
			If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
				op = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
			End If
		End If
		Return op

	End Function
	''' <summary>
	''' Voucher total of V126 for type-1 rows, returned through op. TMPSRNO is ignored.
	''' </summary>
	Function Markup3_Grand_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

		Dim op, sql As String

		op = ""

		sql = "SELECT sum(V126) FROM TRAN2 WHERE TRANTYPE=1 AND VCHCODE=" & TMPVCHCODE & " group by vchcode "
		If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
		KP_DBFY_Rs.Open(sql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		Markup3_Grand_Total = ""
		If KP_DBFY_Rs.RecordCount > 0 Then
			If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
				op = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
			End If
		End If
		Return op

	End Function
	''' <summary>
	''' Same V126 query and result as Markup3_Grand_Total.
	''' </summary>
	Function Markup3_Amt_Grand_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

		Dim op, sql As String

		op = ""

		sql = "SELECT sum(V126) FROM TRAN2 WHERE TRANTYPE=1 AND VCHCODE=" & TMPVCHCODE & " group by vchcode "
		If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
		KP_DBFY_Rs.Open(sql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		Markup3_Amt_Grand_Total = ""
		If KP_DBFY_Rs.RecordCount > 0 Then
			If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
				op = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
			End If
		End If
		Return op

	End Function
	''' <summary>
	''' Voucher total of V127 for type-1 rows, returned through op. TMPSRNO is ignored.
	''' </summary>
	Function Markup4_Grand_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

		Dim op, sql As String

		op = ""

		sql = "SELECT sum(V127) FROM TRAN2 WHERE TRANTYPE=1 AND VCHCODE=" & TMPVCHCODE & " group by vchcode "
		If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
		KP_DBFY_Rs.Open(sql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		Markup4_Grand_Total = ""
		If KP_DBFY_Rs.RecordCount > 0 Then
			If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
				op = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
			End If
		End If
		Return op

	End Function
	''' <summary>
	''' Same V127 query and result as Markup4_Grand_Total.
	''' </summary>
	Function Markup4_Amt_Grand_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

		Dim op, sql As String

		op = ""

		sql = "SELECT sum(V127) FROM TRAN2 WHERE TRANTYPE=1 AND VCHCODE=" & TMPVCHCODE & " group by vchcode "
		If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
		KP_DBFY_Rs.Open(sql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		Markup4_Amt_Grand_Total = ""
		If KP_DBFY_Rs.RecordCount > 0 Then
			If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
				op = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
			End If
		End If
		Return op

	End Function
	''' <summary>
	''' Voucher total of V128 for type-1 rows, returned through op. TMPSRNO is ignored.
	''' </summary>
	Function Markup5_Grand_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

		Dim op, sql As String

		op = ""

		sql = "SELECT sum(V128) FROM TRAN2 WHERE TRANTYPE=1 AND VCHCODE=" & TMPVCHCODE & " group by vchcode "
		If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
		KP_DBFY_Rs.Open(sql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		Markup5_Grand_Total = ""
		If KP_DBFY_Rs.RecordCount > 0 Then
			If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
				op = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
			End If
		End If
		Return op

	End Function
	''' <summary>
	''' Same V128 query and result as Markup5_Grand_Total.
	''' </summary>
	Function Markup5_Amt_Grand_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

		Dim op, sql As String

		op = ""

		sql = "SELECT sum(V128) FROM TRAN2 WHERE TRANTYPE=1 AND VCHCODE=" & TMPVCHCODE & " group by vchcode "
		If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
		KP_DBFY_Rs.Open(sql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		Markup5_Amt_Grand_Total = ""
		If KP_DBFY_Rs.RecordCount > 0 Then
			If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
				op = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value), 2)
			End If
		End If
		Return op

	End Function
	''' <summary>
	''' Adds the five voucher totals of V119 through V123 into one formatted figure. These are the
	''' same columns that the Discount1 to Discount5 grand-total functions read one at a time.
	''' </summary>
	Function Multiple_Disc_Amt_Grand_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String

		Dim op, sql As String

		op = ""

		' There is no GROUP BY here, so one row always comes back, and an empty voucher shows up
		' as NULL sums rather than an empty result.
		sql = "SELECT sum(V119),sum(V120),sum(V121),sum(V122),sum(V123)  FROM TRAN2 WHERE TRANTYPE=1 AND VCHCODE= " & TMPVCHCODE & " "
		If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
		KP_DBFY_Rs.Open(sql, KP_DBFY_Conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
		' Overridden by the Return of op below.
		Multiple_Disc_Amt_Grand_Total = ""
		If KP_DBFY_Rs.RecordCount > 0 Then
			' Only the V119 sum controls the output. If it is NULL, the function returns an empty
			' string even when the later columns hold values.
			If Not IsDBNull(KP_DBFY_Rs.Fields(0).Value) Then
				' NULL sums in fields 1 to 4 count as 0. For example, sums of 10, NULL, 5, NULL
				' and NULL give 10 + 0 + 5 + 0 + 0 = 15, which is then formatted with two
				' decimals.
				op = NumToWords.KPCurrencyFormat(CDbl(KP_DBFY_Rs.Fields(0).Value) + CDbl(IIf(IsDBNull(KP_DBFY_Rs.Fields(1).Value), 0, KP_DBFY_Rs.Fields(1).Value)) + CDbl(IIf(IsDBNull(KP_DBFY_Rs.Fields(2).Value), 0, KP_DBFY_Rs.Fields(2).Value)) + CDbl(IIf(IsDBNull(KP_DBFY_Rs.Fields(3).Value), 0, KP_DBFY_Rs.Fields(3).Value)) + CDbl(IIf(IsDBNull(KP_DBFY_Rs.Fields(4).Value), 0, KP_DBFY_Rs.Fields(4).Value)), 2)
			End If
		End If
		' Returns an empty string when the first sum was NULL or no row was read.
		Return op

	End Function
End Class
