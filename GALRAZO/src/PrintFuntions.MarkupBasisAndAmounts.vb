' Builds printable text about the markups on one sales line: the basis of each of five markup
' slots as a suffix such as "%", "/Amt" or "/" plus a name, and the slot amounts with 2 decimals.
' Every function selects the TRAN2 row with TRANTYPE=1 for the given voucher code and serial
' number. Each one runs that query on the shared recordset GlobalConntion.KP_DBFY_Rs over
' GlobalConntion.KP_DBFY_Conn, closing it first if it is open. Because the recordset is shared,
' each call replaces whatever an earlier call or other code left open on it, so callers must read
' their values before calling the next function. Only the current row after Open is read.
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports excel = Microsoft.Office.Interop.Excel
Imports word = Microsoft.Office.Interop.Word
Imports NewAccountFinal.CLS
Partial Public Class PrintFuntions

#Region "Markup On Basis"

    ''' <summary>
    ''' Returns the basis suffix for markup slot 5 only. The natureDisc of the disstructure row with
    ''' srno 5 and the line's v83 as mastercode chooses the text: 0 gives "%", 1 gives "/Amt", and
    ''' 2, 3 or 4 give "/" followed by the master1 name found through v4, v7 or v10. Any other code,
    ''' a null code, or no matching TRAN2 row returns an empty string.
    ''' </summary>
    Public Function Markup_Basis5(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long,
                                   Optional ByVal TMPDESCNO As Long = 0) As String

        Dim MarkupStr As String = ""
        Dim TMPSTR As String
        ' The selected columns come in this order: 0 is the name for v4, 1 the name for v7, 2 the
        ' name for v10, 3 the natureDisc code. The Fields indexes below depend on this order, so
        ' reordering the subqueries means renumbering them.
        TMPSTR = " select (select m.name from master1 as m where m.code = tran2.v4) as m,"
        TMPSTR = TMPSTR & "(select a.name from master1 as a where a.code = tran2.v7) as A,"
        TMPSTR = TMPSTR & "(select s.name from master1 as s where s.code = tran2.v10) as S,"
        TMPSTR = TMPSTR &
            "(select natureDisc from disstructure where srno=5 and mastercode =tran2.v83) as dsc from tran2 where TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & ""

        ' ADO raises an error if Open is called on a recordset that is already open, so a leftover
        ' open state from any earlier query has to be cleared first.
        If GlobalConntion.KP_DBFY_Rs.State = ConnectionState.Open Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPSTR, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        Dim Mkp As String = ""

        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then

            ' A null code here comes from no disstructure row for srno 5 under this v83, and
            ' leaves the result empty.
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(3).Value) Then
                If GlobalConntion.KP_DBFY_Rs.Fields(3).Value = 0 Then
                    MarkupStr = "%"
                ElseIf GlobalConntion.KP_DBFY_Rs.Fields(3).Value = 1 Then
                    MarkupStr = "/Amt"
                ElseIf GlobalConntion.KP_DBFY_Rs.Fields(3).Value = 2 Then
                    ' Example: with code 2 and a master1 name of "Box" for v4, the result is
                    ' "/Box". Codes 3 and 4 work the same way with the v7 and v10 names.
                    MarkupStr = "/" & GlobalConntion.KP_DBFY_Rs.Fields(0).Value
                ElseIf GlobalConntion.KP_DBFY_Rs.Fields(3).Value = 3 Then
                    MarkupStr = "/" & GlobalConntion.KP_DBFY_Rs.Fields(1).Value
                ElseIf GlobalConntion.KP_DBFY_Rs.Fields(3).Value = 4 Then
                    MarkupStr = "/" & GlobalConntion.KP_DBFY_Rs.Fields(2).Value
                End If
            End If
        End If


        Return MarkupStr
    End Function

    ''' <summary>
    ''' Joins the basis suffixes of all five markup slots with "+". It keeps only slots up to the
    ''' highest one whose rate column (v27 to v31) is nonzero, so unused trailing slots do not
    ''' print. The result is empty when no row matches or all five rates are zero or null.
    ''' </summary>
    Public Function Markup_Basis_All(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long,
                                   Optional ByVal TMPDESCNO As Long = 0) As String

        Dim MarkupStr1 As String
        Dim MarkupStr2 As String
        Dim MarkupStr3 As String
        Dim MarkupStr4 As String
        Dim MarkupStr5 As String

        Markup_Basis_All = ""

        ' Column indexes: 0 to 4 are the rates v27 to v31, which decide how many slots appear; 5
        ' to 7 are the master1 names for v4, v7 and v10; 8 to 12 are the natureDisc codes for
        ' disstructure srno 1 to 5. The blocks below rely on these positions.
        Dim TMPSTR As String = "  SELECT v27,v28,v29,v30,v31,"
        TMPSTR = TMPSTR & "(select m.name from master1 as m where m.code = tran2.v4) as m,"
        TMPSTR = TMPSTR & "(select a.name from master1 as a where a.code = tran2.v7) as A,"
        TMPSTR = TMPSTR & "(select s.name from master1 as s where s.code = tran2.v10) as S,"
        TMPSTR = TMPSTR &
            "(select b1.natureDisc from disstructure as b1 where b1.srno=1 and b1.mastercode =tran2.v83) as dsc1,"
        TMPSTR = TMPSTR &
            "(select b2.natureDisc from disstructure as b2 where b2.srno=2 and b2.mastercode =tran2.v83) as dsc2,"
        TMPSTR = TMPSTR &
            "(select b3.natureDisc from disstructure as b3 where b3.srno=3 and b3.mastercode =tran2.v83) as dsc3,"
        TMPSTR = TMPSTR &
            "(select b4.natureDisc from disstructure as b4 where b4.srno=4 and b4.mastercode =tran2.v83) as dsc4,"
        TMPSTR = TMPSTR &
            "(select b5.natureDisc from disstructure as b5 where b5.srno=5 and b5.mastercode =tran2.v83) as dsc5 "
        TMPSTR = TMPSTR & " FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "

        If GlobalConntion.KP_DBFY_Rs.State = ConnectionState.Open Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPSTR, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        Dim Mkp As String = ""
        MarkupStr1 = ""
        MarkupStr2 = ""
        MarkupStr3 = ""
        MarkupStr4 = ""
        MarkupStr5 = ""

        Dim Markup_Basis_Details As String = ""

        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then

            ' Each of the five blocks maps its slot's code by the same rule as Markup_Basis5, with
            ' codes 2, 3 and 4 taking names from fields 5, 6 and 7. A null or unknown code leaves
            ' that slot's text empty.
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(8).Value) Then
                If GlobalConntion.KP_DBFY_Rs.Fields(8).Value = 0 Then
                    MarkupStr1 = "%"
                ElseIf GlobalConntion.KP_DBFY_Rs.Fields(8).Value = 1 Then
                    MarkupStr1 = "/Amt"
                ElseIf GlobalConntion.KP_DBFY_Rs.Fields(8).Value = 2 Then
                    MarkupStr1 = "/" & GlobalConntion.KP_DBFY_Rs.Fields(5).Value
                ElseIf GlobalConntion.KP_DBFY_Rs.Fields(8).Value = 3 Then
                    MarkupStr1 = "/" & GlobalConntion.KP_DBFY_Rs.Fields(6).Value
                ElseIf GlobalConntion.KP_DBFY_Rs.Fields(8).Value = 4 Then
                    MarkupStr1 = "/" & GlobalConntion.KP_DBFY_Rs.Fields(7).Value
                End If
            End If

            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(9).Value) Then
                If GlobalConntion.KP_DBFY_Rs.Fields(9).Value = 0 Then
                    MarkupStr2 = "%"
                ElseIf GlobalConntion.KP_DBFY_Rs.Fields(9).Value = 1 Then
                    MarkupStr2 = "/Amt"
                ElseIf GlobalConntion.KP_DBFY_Rs.Fields(9).Value = 2 Then
                    MarkupStr2 = "/" & GlobalConntion.KP_DBFY_Rs.Fields(5).Value
                ElseIf GlobalConntion.KP_DBFY_Rs.Fields(9).Value = 3 Then
                    MarkupStr2 = "/" & GlobalConntion.KP_DBFY_Rs.Fields(6).Value
                ElseIf GlobalConntion.KP_DBFY_Rs.Fields(9).Value = 4 Then
                    MarkupStr2 = "/" & GlobalConntion.KP_DBFY_Rs.Fields(7).Value
                End If
            End If

            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(10).Value) Then
                If GlobalConntion.KP_DBFY_Rs.Fields(10).Value = 0 Then
                    MarkupStr3 = "%"
                ElseIf GlobalConntion.KP_DBFY_Rs.Fields(10).Value = 1 Then
                    MarkupStr3 = "/Amt"
                ElseIf GlobalConntion.KP_DBFY_Rs.Fields(10).Value = 2 Then
                    MarkupStr3 = "/" & GlobalConntion.KP_DBFY_Rs.Fields(5).Value
                ElseIf GlobalConntion.KP_DBFY_Rs.Fields(10).Value = 3 Then
                    MarkupStr3 = "/" & GlobalConntion.KP_DBFY_Rs.Fields(6).Value
                ElseIf GlobalConntion.KP_DBFY_Rs.Fields(10).Value = 4 Then
                    MarkupStr3 = "/" & GlobalConntion.KP_DBFY_Rs.Fields(7).Value
                End If
            End If

            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(11).Value) Then
                If GlobalConntion.KP_DBFY_Rs.Fields(11).Value = 0 Then
                    MarkupStr4 = "%"
                ElseIf GlobalConntion.KP_DBFY_Rs.Fields(11).Value = 1 Then
                    MarkupStr4 = "/Amt"
                ElseIf GlobalConntion.KP_DBFY_Rs.Fields(11).Value = 2 Then
                    MarkupStr4 = "/" & GlobalConntion.KP_DBFY_Rs.Fields(5).Value
                ElseIf GlobalConntion.KP_DBFY_Rs.Fields(11).Value = 3 Then
                    MarkupStr4 = "/" & GlobalConntion.KP_DBFY_Rs.Fields(6).Value
                ElseIf GlobalConntion.KP_DBFY_Rs.Fields(11).Value = 4 Then
                    MarkupStr4 = "/" & GlobalConntion.KP_DBFY_Rs.Fields(7).Value
                End If
            End If

            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(12).Value) Then
                If GlobalConntion.KP_DBFY_Rs.Fields(12).Value = 0 Then
                    MarkupStr5 = "%"
                ElseIf GlobalConntion.KP_DBFY_Rs.Fields(12).Value = 1 Then
                    MarkupStr5 = "/Amt"
                ElseIf GlobalConntion.KP_DBFY_Rs.Fields(12).Value = 2 Then
                    MarkupStr5 = "/" & GlobalConntion.KP_DBFY_Rs.Fields(5).Value
                ElseIf GlobalConntion.KP_DBFY_Rs.Fields(12).Value = 3 Then
                    MarkupStr5 = "/" & GlobalConntion.KP_DBFY_Rs.Fields(6).Value
                ElseIf GlobalConntion.KP_DBFY_Rs.Fields(12).Value = 4 Then
                    MarkupStr5 = "/" & GlobalConntion.KP_DBFY_Rs.Fields(7).Value
                End If
            End If


            ' These checks run in order, and each one that passes overwrites the whole result, so
            ' the last nonzero rate decides how many suffixes are joined. Example: v27=5, v28=0,
            ' v29=2 and v30, v31 null give MarkupStr1+"+"+MarkupStr2+"+"+MarkupStr3, such as
            ' "%+/Amt+%". Slot 2 is still included although its rate is zero, because a later slot
            ' is nonzero.
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) AndAlso GlobalConntion.KP_DBFY_Rs.Fields(0).Value <> 0 Then
                Markup_Basis_Details = ""
                Markup_Basis_Details = Markup_Basis_Details & MarkupStr1

            End If
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(1).Value) AndAlso GlobalConntion.KP_DBFY_Rs.Fields(1).Value <> 0 Then
                Markup_Basis_Details = ""
                Markup_Basis_Details = Markup_Basis_Details & MarkupStr1 & "+" & MarkupStr2

            End If
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(2).Value) AndAlso GlobalConntion.KP_DBFY_Rs.Fields(2).Value <> 0 Then
                Markup_Basis_Details = ""
                Markup_Basis_Details = Markup_Basis_Details & MarkupStr1 & "+" & MarkupStr2 & "+" & MarkupStr3

            End If
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(3).Value) AndAlso GlobalConntion.KP_DBFY_Rs.Fields(3).Value <> 0 Then
                Markup_Basis_Details = ""
                Markup_Basis_Details = Markup_Basis_Details & MarkupStr1 & "+" & MarkupStr2 & "+" & MarkupStr3 & "+" & MarkupStr4

            End If
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(4).Value) AndAlso GlobalConntion.KP_DBFY_Rs.Fields(4).Value <> 0 Then
                Markup_Basis_Details = ""
                ' With all five rates nonzero the text has four "+" separators. A slot whose code
                ' was null still contributes an empty piece, so adjacent separators such as
                ' "%++/Amt" can appear.
                Markup_Basis_Details = Markup_Basis_Details & MarkupStr1 & "+" & MarkupStr2 & "+" & MarkupStr3 & "+" & MarkupStr4 & "+" & MarkupStr5

            End If

        End If

        Return Markup_Basis_Details
    End Function


#End Region

#Region "Amount On Markup"

    ''' <summary>
    ''' Returns the sum of the five markup amounts on the line as formatted text. The zero check
    ''' here is on nulls, not on zero values. Five zeros still set Found and so produce a formatted
    ''' 0, while only five nulls or no matching row return an empty string.
    ''' </summary>
    Public Function Multiple_Markup_Amount_Item_Total(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long,
                                   Optional ByVal TMPDESCNO As Long = 0) As String

        Dim MarkupStr As String = ""


        ' The five amounts V124..V128 are read separately and the non-null ones are added here.
        ' Example: 10, 0, 5.5, 0 and 0 give 15.5, formatted
        ' with 2 decimals.
        Dim TMPSTR = "SELECT V124,V125,V126,V127,V128 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If GlobalConntion.KP_DBFY_Rs.State = ConnectionState.Open Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPSTR, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        Dim Mkp As String = ""

        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then

            ' If all five amounts are null the result is left as an empty string and nothing is
            ' passed to the formatter.
            Dim Total As Decimal = 0
            Dim Found As Boolean = False
            For i As Integer = 0 To 4
                If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(i).Value) Then
                    ' CDec turns each field into a Decimal before adding, so the total avoids
                    ' floating-point drift. A value that cannot be converted to Decimal makes CDec
                    ' throw instead of being skipped.
                    Total += CDec(GlobalConntion.KP_DBFY_Rs.Fields(i).Value)
                    Found = True
                End If
            Next
            If Found Then
                Mkp = NumToWords.KPCurrencyFormat(Total, 2)
            End If
        End If


        Return Mkp
    End Function
#End Region

    ''' <summary>
    ''' Returns the markup amount of slot 1 (column V124) formatted by NumToWords.KPCurrencyFormat
    ''' with 2 as its second argument. A null value or no matching row returns an empty string.
    ''' </summary>
    Public Function Markup_Amount1(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long,
                                  Optional ByVal TMPDESCNO As Long = 0) As String

        Dim TMP As String = ""
        Dim TMPSTR = "SELECT V124 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If GlobalConntion.KP_DBFY_Rs.State = ConnectionState.Open Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPSTR, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Dim Mkp As String = ""

        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                ' The field value goes to the formatter exactly as the recordset returns it,
                ' without the CDec conversion that the total function uses.
                Mkp = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Return Mkp


    End Function

    ''' <summary>
    ''' Same as Markup_Amount1, but for slot 2, column V125.
    ''' </summary>
    Public Function Markup_Amount2(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long,
                                  Optional ByVal TMPDESCNO As Long = 0) As String

        Dim TMP As String = ""
        ' V125 is the second of the five amounts that Multiple_Markup_Amount_Item_Total adds
        ' together, so per-slot output here matches that total only when the other slots are read
        ' the same way.
        Dim TMPSTR = "SELECT V125 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If GlobalConntion.KP_DBFY_Rs.State = ConnectionState.Open Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPSTR, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Dim Mkp As String = ""

        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Mkp = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Return Mkp


    End Function

    ''' <summary>
    ''' Same as Markup_Amount1, but for slot 3, column V126. It returns an empty string when the
    ''' value is null or no TRAN2 row matches.
    ''' </summary>
    Public Function Markup_Amount3(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long,
                                  Optional ByVal TMPDESCNO As Long = 0) As String

        Dim TMP As String = ""
        Dim TMPSTR = "SELECT V126 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If GlobalConntion.KP_DBFY_Rs.State = ConnectionState.Open Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPSTR, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Dim Mkp As String = ""

        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Mkp = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Return Mkp


    End Function

    ''' <summary>
    ''' Same as Markup_Amount1, but for slot 4, column V127. Calling it reopens the shared
    ''' recordset, so any rows a caller still needed from an earlier call are no longer there.
    ''' </summary>
    Public Function Markup_Amount4(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long,
                                  Optional ByVal TMPDESCNO As Long = 0) As String

        Dim TMP As String = ""
        Dim TMPSTR = "SELECT V127 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If GlobalConntion.KP_DBFY_Rs.State = ConnectionState.Open Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPSTR, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Dim Mkp As String = ""

        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                Mkp = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Return Mkp


    End Function

    ''' <summary>
    ''' Same as Markup_Amount1, but for slot 5, column V128, the last of the five amounts. Its basis
    ''' text comes from Markup_Basis5, so the two are used as a pair when slot 5 is printed alone.
    ''' </summary>
    Public Function Markup_Amount5(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long,
                               Optional ByVal TMPDESCNO As Long = 0) As String

        Dim TMP As String = ""
        Dim TMPSTR = "SELECT V128 FROM TRAN2 WHERE TRANTYPE=1 AND SRNO = " & TMPSRNO & " AND VCHCODE= " & TMPVCHCODE & " "
        If GlobalConntion.KP_DBFY_Rs.State = ConnectionState.Open Then GlobalConntion.KP_DBFY_Rs.Close()
        GlobalConntion.KP_DBFY_Rs.Open(TMPSTR, GlobalConntion.KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Dim Mkp As String = ""

        If GlobalConntion.KP_DBFY_Rs.RecordCount > 0 Then
            If Not IsDBNull(GlobalConntion.KP_DBFY_Rs.Fields(0).Value) Then
                ' An empty string signals a null amount, which is different from a stored zero: a
                ' zero is still passed through the formatter.
                Mkp = NumToWords.KPCurrencyFormat(GlobalConntion.KP_DBFY_Rs.Fields(0).Value, 2)
            End If
        End If
        Return Mkp


    End Function


End Class
