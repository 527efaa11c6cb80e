' Fetches single values from the itemparameterdetails row with srno 1 for a given voucher code and
' item serial number, and turns them into printable strings. Every function takes the same path:
' build a SQL string, close the shared KP_DBFY_Rs recordset if it is open, reopen it on
' KP_DBFY_Conn, and read field 0 of the current record only when rows came back and the value is
' not DBNull. Parameter columns go through MasterParameterCode2Alias or MasterParameterCode2Name,
' quantities through the KP*QtyFormat helpers, and money columns through
' NumToWords.KPCurrencyFormat with 2 as its second argument. All functions reuse one recordset, so
' each call discards whatever KP_DBFY_Rs held before, and a caller must not be walking that
' recordset when it calls any of them.
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic
Partial Public Class PrintFuntions
    ''' <summary>
    ''' Returns the alias of the code stored in Para3 of the first parameter row of the item, or an
    ''' empty string when there is no such row or the column is null.
    ''' </summary>
    Function Param3_Alias_First(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        ' The empty string is the result for every case that skips the lookup below.
        Param3_Alias_First = ""
        Dim mCnt As String
        Dim SQry As String
        ' Both keys are Long, so they are concatenated as plain digits; for voucher 120 and item 3
        ' the query ends "where vchcode=120 and itemsrno=3 and srno=1". The srno filter is fixed
        ' at 1, so only the first parameter row is ever read.
        SQry = "select Para3 from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=1"
        ' In ADO a State of 1 means open, and calling Open on an open recordset raises an error,
        ' so any earlier result held by the shared recordset is closed first.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        ' Cursor type 2 is a dynamic cursor and lock type 3 is optimistic locking.
        KP_DBFY_Rs.Open(SQry, KP_DBFY_Conn, 2, 3)
        mCnt = ""
        ' With no matching row the function returns the empty string set at the start.
        If KP_DBFY_Rs.RecordCount > 0 Then
            ' Guards the mapping helper from ever receiving a DBNull value.
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' The stored value is a master parameter code, translated here to its alias.
                Param3_Alias_First = MasterParameterCode2Alias(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function
    ''' <summary>
    ''' Same query as Param3_Alias_First, but the Para3 code is translated to the parameter name.
    ''' </summary>
    Function Param3_Value_First(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Param3_Value_First = ""
        Dim mCnt As String
        Dim SQry As String
        SQry = "select Para3 from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=1"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQry, KP_DBFY_Conn, 2, 3)
        mCnt = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' Name lookup of the stored code, where the alias functions use
                ' MasterParameterCode2Alias.
                Param3_Value_First = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function
    ''' <summary>
    ''' Alias of the Para4 code in the first parameter row; empty string when the row or value is
    ''' missing.
    ''' </summary>
    Function Param4_Alias_First(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Param4_Alias_First = ""
        Dim mCnt As String
        Dim SQry As String
        SQry = "select Para4 from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=1"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQry, KP_DBFY_Conn, 2, 3)
        mCnt = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' Translates the Para4 code to its alias.
                Param4_Alias_First = MasterParameterCode2Alias(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function
    ''' <summary>
    ''' Name of the Para4 code in the first parameter row; empty string when the row or value is
    ''' missing.
    ''' </summary>
    Function Param4_Value_First(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Param4_Value_First = ""
        Dim mCnt As String
        Dim SQry As String
        SQry = "select Para4 from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=1"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQry, KP_DBFY_Conn, 2, 3)
        mCnt = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' Translates the Para4 code to its name.
                Param4_Value_First = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function
    ''' <summary>
    ''' Alias of the Para5 code in the first parameter row; empty string when the row or value is
    ''' missing.
    ''' </summary>
    Function Param5_Alias_First(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Param5_Alias_First = ""
        Dim mCnt As String
        Dim SQry As String
        SQry = "select Para5 from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=1"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQry, KP_DBFY_Conn, 2, 3)
        mCnt = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' Translates the Para5 code to its alias.
                Param5_Alias_First = MasterParameterCode2Alias(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function
    ''' <summary>
    ''' Name of the Para5 code in the first parameter row; empty string when the row or value is
    ''' missing.
    ''' </summary>
    Function Param5_Value_First(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Param5_Value_First = ""
        Dim mCnt As String
        Dim SQry As String
        SQry = "select Para5 from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=1"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQry, KP_DBFY_Conn, 2, 3)
        mCnt = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' Translates the Para5 code to its name.
                Param5_Value_First = MasterParameterCode2Name(KP_DBFY_Rs.Fields(0).Value)
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns the BCN value of the first parameter row as stored, without any translation or
    ''' formatting.
    ''' </summary>
    Function UBC_No_First(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Dim SQry As String
        UBC_No_First = ""
        Dim mCnt As String
        ' Two columns are selected, but only field 0, BCN, is read below.
        SQry = "select BCN,BatchNo from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=1"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQry, KP_DBFY_Conn, 2, 3)
        mCnt = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' The field value is assigned straight to the String result, so it is converted
                ' implicitly.
                UBC_No_First = KP_DBFY_Rs.Fields(0).Value
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns the MainQty of the first parameter row formatted by KPMainQtyFormat, always without
    ''' a minus sign.
    ''' </summary>
    Function Param_Qty_Main_First(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Param_Qty_Main_First = ""
        Dim mCnt As String
        Dim SQry As String
        SQry = "select MainQty from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=1"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQry, KP_DBFY_Conn, 2, 3)
        mCnt = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' Formats the raw value first; positive and zero quantities keep this result.
                Param_Qty_Main_First = KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value)
                ' For a negative quantity the formatted text is replaced, so a stored -2.5 is
                ' printed as the formatted form of 2.5.
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    Param_Qty_Main_First = KPMainQtyFormat(KP_DBFY_Rs.Fields(0).Value * (-1))
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns the AltQty of the first parameter row formatted by KPAltQtyFormat, with the sign
    ''' dropped.
    ''' </summary>
    Function Param_Qty_Alt_First(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Param_Qty_Alt_First = ""
        Dim mCnt As String
        Dim SQry As String
        SQry = "select AltQty from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=1"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQry, KP_DBFY_Conn, 2, 3)
        mCnt = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Param_Qty_Alt_First = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value)
                ' Negative alternate quantities are reformatted from their absolute value, so -4
                ' is printed like 4.
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    Param_Qty_Alt_First = KPAltQtyFormat(KP_DBFY_Rs.Fields(0).Value * (-1))
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns the SubQty of the first parameter row formatted by KPSubQtyFormat, with the sign
    ''' dropped.
    ''' </summary>
    Function Param_Qty_Sub_First(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Param_Qty_Sub_First = ""
        Dim mCnt As String
        Dim SQry As String
        SQry = "select SubQty from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=1"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQry, KP_DBFY_Conn, 2, 3)
        mCnt = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Param_Qty_Sub_First = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value)
                ' Negative sub quantities are reformatted from their absolute value, so -1 is
                ' printed like 1.
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    Param_Qty_Sub_First = KPSubQtyFormat(KP_DBFY_Rs.Fields(0).Value * (-1))
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns the V5 column of the first parameter row as currency text, with the sign dropped.
    ''' </summary>
    Function Param_Amount_First(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Param_Amount_First = ""
        Dim mCnt As String
        Dim SQry As String
        SQry = "select V5 from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=1"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQry, KP_DBFY_Conn, 2, 3)
        mCnt = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                ' Formats with 2 as the second argument; a non-negative value keeps this text.
                Param_Amount_First = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                ' A stored -150.75 is formatted again as 150.75, so the printout never shows the
                ' minus sign.
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    Param_Amount_First = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * (-1), 2)
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns ListPrice from the first parameter row as currency text; negative values are printed
    ''' as their absolute value.
    ''' </summary>
    Function Param_ListPrice_First(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Param_ListPrice_First = ""
        Dim mCnt As String
        Dim SQry As String
        SQry = "select ListPrice from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=1"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQry, KP_DBFY_Conn, 2, 3)
        mCnt = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Param_ListPrice_First = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                ' Replaces the text formatted from a negative list price with the text for its
                ' positive counterpart.
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    Param_ListPrice_First = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * (-1), 2)
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns the V4 column of the first parameter row as currency text; negative values are
    ''' printed as their absolute value.
    ''' </summary>
    Function Param_Price_First(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Param_Price_First = ""
        Dim mCnt As String
        Dim SQry As String
        SQry = "select V4 from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=1"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQry, KP_DBFY_Conn, 2, 3)
        mCnt = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Param_Price_First = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                ' Replaces the text formatted from a negative V4 with the text for its positive
                ' counterpart.
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    Param_Price_First = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * (-1), 2)
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns SalePrice1 from the first parameter row as currency text; negative values are
    ''' printed as their absolute value.
    ''' </summary>
    Function Param_SalesPrice1_First(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Param_SalesPrice1_First = ""
        Dim mCnt As String
        Dim SQry As String
        SQry = "select SalePrice1 from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=1"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQry, KP_DBFY_Conn, 2, 3)
        mCnt = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Param_SalesPrice1_First = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                ' Replaces the text formatted from a negative SalePrice1 with the text for its
                ' positive counterpart.
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    Param_SalesPrice1_First = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * (-1), 2)
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns SalePrice2 from the first parameter row as currency text; negative values are
    ''' printed as their absolute value.
    ''' </summary>
    Function Param_SalesPrice2_First(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Param_SalesPrice2_First = ""
        Dim mCnt As String
        Dim SQry As String
        SQry = "select SalePrice2 from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=1"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQry, KP_DBFY_Conn, 2, 3)
        mCnt = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Param_SalesPrice2_First = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                ' Replaces the text formatted from a negative SalePrice2 with the text for its
                ' positive counterpart.
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    Param_SalesPrice2_First = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * (-1), 2)
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns SalePrice3 from the first parameter row as currency text; negative values are
    ''' printed as their absolute value.
    ''' </summary>
    Function Param_SalesPrice3_First(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Param_SalesPrice3_First = ""
        Dim mCnt As String
        Dim SQry As String
        SQry = "select SalePrice3 from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=1"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQry, KP_DBFY_Conn, 2, 3)
        mCnt = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Param_SalesPrice3_First = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                ' Replaces the text formatted from a negative SalePrice3 with the text for its
                ' positive counterpart.
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    Param_SalesPrice3_First = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * (-1), 2)
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns MRP from the first parameter row as currency text; negative values are printed as
    ''' their absolute value, and a missing row or null gives an empty string.
    ''' </summary>
    Function Param_MRP_First(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long, Optional ByVal ParaSrno As Long = 1) As String
        Param_MRP_First = ""
        Dim mCnt As String
        Dim SQry As String
        SQry = "select MRP from itemparameterdetails where vchcode=" & TMPVCHCODE & " and itemsrno=" & TMPSRNO & " and srno=1"
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(SQry, KP_DBFY_Conn, 2, 3)
        mCnt = ""
        If KP_DBFY_Rs.RecordCount > 0 Then
            If IsDBNull(KP_DBFY_Rs.Fields(0).Value) = False Then
                Param_MRP_First = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value, 2)
                ' Replaces the text formatted from a negative MRP with the text for its positive
                ' counterpart, so -99 is printed like 99.
                If KP_DBFY_Rs.Fields(0).Value < 0 Then
                    Param_MRP_First = NumToWords.KPCurrencyFormat(KP_DBFY_Rs.Fields(0).Value * (-1), 2)
                End If
            End If
        End If
    End Function
End Class
