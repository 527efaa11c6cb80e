' Builds a print-markup table for one voucher item, in which one configured item parameter is
' spread across columns and the remaining parameters form the rows. It also resolves a parameter
' name or alias back to its master code. ColumnerParameters finds the item's group configuration
' and reads its column layout into the shared KP_DBFY_Rs recordset. It then walks that layout once
' for the header and again for every grouped quantity row, using MasterParameterCode2Name for
' names and GetSizeQty for cell quantities. Both methods query through KP_DBFY_Conn, and the table
' output is a string of brace tags ending with {FONT_OFF}.
Imports ADODB
Imports System.Data.SqlClient
Partial Public Class PrintFuntions
    ''' <summary>
    ''' Returns "{FONT_OFF}" alone in two cases: the group has no non-blank columns with SrNo 4 to
    ''' 84, or none of P1 to P5 equals the group's spread parameter name. Otherwise it returns a
    ''' header line plus one line per distinct combination of the other four parameters.
    ''' </summary>
    Function ColumnerParameters(ByVal TMPVCHCODE As Long, ByVal TMPSRNO As Long) As String
        Dim TempNoParams As String
        Dim TMPData As String = ""
        TempNoParams = ""
        Dim TMPGrp As New ADODB.Recordset
        Dim TMPParameter As New ADODB.Recordset
        Dim TMPSQL As String
        Dim TMPCnfgStr As String
        ' Picks the column configuration for the item, either the -1 default or a parent group of
        ' the item's master from Tran2 with TranType 1. Sorting by Code descending means a group
        ' row with a larger code is taken ahead of the -1 default.
        TMPSQL = "  Select  Top 1   Code From " & " ParamColumnConfig as Tb2 " & _
               "  Where    GridNo=-1 and SrNo=-1 and    (Tb2.Code=-1 " & _
               " or     " & _
               " Tb2.Code In ( " & _
               "     Select ParentGrp From Master1 " & _
               "  Where   Code In (  Select Mastercode1 " & _
               " From Tran2 Where " & _
               " TranType=1 and  vchcode=" & TMPVCHCODE & "  and SrNo=" & TMPSRNO & "  ) ) )  Order By Tb2.Code Desc"
        TMPGrp.Open(TMPSQL, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        ' The code is read before TMPGrp is closed and reused, because fields cannot be read from
        ' a closed ADO recordset.
        TMPSQL = "Select * From " & " ParameterConfig  Where ItemGrpCode=" & TMPGrp.Fields("Code").Value
        If TMPGrp.State = 1 Then
            TMPGrp.Close()
        End If
        ' From here TMPGrp holds the group's ParameterConfig row, with P1 to P5, NumberOfParameter
        ' and ItemGrpCode, and it stays open until the end of the method.
        TMPGrp.Open(TMPSQL, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ' Loads the printable columns of grid 2 in SrNo order. CnfgParam repeats on each row the
        ' Name of the group's GridNo -1, SrNo -1 row, which names the parameter whose values
        ' become columns.
        TMPSQL = "Select    *,(Select  Tb1.Name From " & "  ParamColumnConfig   as Tb1 " & _
          " Where  Tb1.Code=ParamColumnConfig.Code and  Tb1.GridNo=-1 and  Tb1.SrNo=-1) as CnfgParam " & _
          "  From  ParamColumnConfig    " & _
           "Where  " & "GridNo=2" & _
          "  and SrNo>=4 and SrNo<=84 and " & _
          "Code=" & TMPGrp.Fields("ItemGrpCode").Value & " and len(LTrim(Name))>0  " & _
          "Order By GridNo,SrNo "

        ' KP_DBFY_Rs is shared, so whatever it held is closed and replaced by the column layout
        ' here.
        If KP_DBFY_Rs.State = 1 Then KP_DBFY_Rs.Close()
        KP_DBFY_Rs.Open(TMPSQL, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        TMPCnfgStr = ""
        If KP_DBFY_Rs.RecordCount > 0 Then

            ' Each If tests one of P1 to P5 against CnfgParam. The matching index goes into
            ' TempNoParams, and the query sums MainQty grouped by the other four parameters. If
            ' several match, later tests overwrite earlier ones, so the highest index wins.
            If TMPGrp.Fields("P1").Value = KP_DBFY_Rs.Fields("CnfgParam").Value Then

                TempNoParams = 1
                TMPSQL = "Select " & "   Para2,Para3,Para4,Para5" &
               ",Sum(MainQty) as MQ  " &
            " From ItemParameterDetails Where  VchCode=" & TMPVCHCODE & " and ItemSrNo=" & TMPSRNO &
            " Group By Para2,Para3,Para4,Para5  Order By Para2,Para3,Para4,Para5 "
            End If

            If TMPGrp.Fields("P2").Value = KP_DBFY_Rs.Fields("CnfgParam").Value Then
                TempNoParams = 2
                TMPSQL = "Select " & "   Para1,Para3,Para4,Para5" &
               ",Sum(MainQty) as MQ  " &
            " From ItemParameterDetails Where  VchCode=" & TMPVCHCODE & " and ItemSrNo=" & TMPSRNO &
            " Group By Para1,Para3,Para4,Para5  Order By Para1,Para3,Para4,Para5 "
            End If

            If TMPGrp.Fields("P3").Value = KP_DBFY_Rs.Fields("CnfgParam").Value Then
                TempNoParams = 3
                TMPSQL = "Select " & "   Para1,Para2,Para4,Para5" &
              ",Sum(MainQty) as MQ  " &
            " From ItemParameterDetails Where  VchCode=" & TMPVCHCODE & " and ItemSrNo=" & TMPSRNO &
            " Group By Para1,Para2,Para4,Para5  Order By Para1,Para2,Para4,Para5 "
            End If

            If TMPGrp.Fields("P4").Value = KP_DBFY_Rs.Fields("CnfgParam").Value Then
                TempNoParams = 4
                TMPSQL = "Select " & "   Para1,Para2,Para3,Para5" &
              ",Sum(MainQty) as MQ  " &
            " From ItemParameterDetails Where  VchCode=" & TMPVCHCODE & " and ItemSrNo=" & TMPSRNO &
            " Group By Para1,Para2,Para3,Para5  Order By Para1,Para2,Para3,Para5 "
            End If

            If TMPGrp.Fields("P5").Value = KP_DBFY_Rs.Fields("CnfgParam").Value Then
                TempNoParams = 5
                TMPSQL = "Select " & "   Para1,Para2,Para3,Para4" &
               ",Sum(MainQty) as MQ  " &
           " From ItemParameterDetails Where  VchCode=" & TMPVCHCODE & " and ItemSrNo=" & TMPSRNO &
           " Group By Para1,Para2,Para3,Para4  Order By Para1,Para2,Para3,Para4 "
            End If
            ' No parameter matched the spread name, so there is nothing to lay out and only the
            ' font-off tag is returned.
            If TempNoParams = "" Then
                TMPGrp.Close()
                Return "{FONT_OFF}"
            End If
            TMPParameter.Open(TMPSQL, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            ' Header line: each column adds a vertical line and centred text whose width is the
            ' stored Width divided by 10, so a Width of 150 prints as 15.
            TMPData = "{BLANK_SPACE,4}{START_H_LINE}{BOLD_OFF}{FONT_ON,Tahoma,10}"
            While KP_DBFY_Rs.EOF = False
                ' SrNo 4, 20, 36, 52 and 68 are the slots for P1 to P5. A slot prints only when
                ' NumberOfParameter reaches it and it is not the spread parameter. For example,
                ' with NumberOfParameter 3 and TempNoParams 2, slots 4 and 36 print while 20, 52
                ' and 68 are skipped.
                If KP_DBFY_Rs.Fields("SrNo").Value = 4 Then
                    If (TMPGrp.Fields("NumberOfParameter").Value >= 1) And (TempNoParams <> 1) Then
                        TMPData = TMPData & "{VERTICAL_LINE_FULL}{TEXT," & TMPGrp.Fields("P1").Value & "," & KP_DBFY_Rs.Fields("Width").Value / 10 & ",C}"
                    End If
                ElseIf KP_DBFY_Rs.Fields("SrNo").Value = 20 Then
                    If (TMPGrp.Fields("NumberOfParameter").Value >= 2) And (TempNoParams <> 2) Then
                        TMPData = TMPData & "{VERTICAL_LINE_FULL}{TEXT," & TMPGrp.Fields("P2").Value & "," & KP_DBFY_Rs.Fields("Width").Value / 10 & ",C}"
                    End If
                ElseIf KP_DBFY_Rs.Fields("SrNo").Value = 36 Then
                    If (TMPGrp.Fields("NumberOfParameter").Value >= 3) And (TempNoParams <> 3) Then
                        TMPData = TMPData & "{VERTICAL_LINE_FULL}{TEXT," & TMPGrp.Fields("P3").Value & "," & KP_DBFY_Rs.Fields("Width").Value / 10 & ",C}"
                    End If
                ElseIf KP_DBFY_Rs.Fields("SrNo").Value = 52 Then
                    If (TMPGrp.Fields("NumberOfParameter").Value >= 4) And (TempNoParams <> 4) Then
                        TMPData = TMPData & "{VERTICAL_LINE_FULL}{TEXT," & TMPGrp.Fields("P4").Value & "," & KP_DBFY_Rs.Fields("Width").Value / 10 & ",C}"
                    End If
                ElseIf KP_DBFY_Rs.Fields("SrNo").Value = 68 Then
                    If (TMPGrp.Fields("NumberOfParameter").Value >= 5) And (TempNoParams <> 5) Then
                        TMPData = TMPData & "{VERTICAL_LINE_FULL}{TEXT," & TMPGrp.Fields("P5").Value & "," & KP_DBFY_Rs.Fields("Width").Value / 10 & ",C}"
                    End If
                ElseIf KP_DBFY_Rs.Fields("SrNo").Value = 84 Then
                    ' SrNo 84 and every other column print their configured Name as the heading.
                    TMPData = TMPData & "{VERTICAL_LINE_FULL}{TEXT," & KP_DBFY_Rs.Fields("Name").Value & "," & KP_DBFY_Rs.Fields("Width").Value / 10 & ",C}"
                Else
                    TMPData = TMPData & "{VERTICAL_LINE_FULL}{TEXT," & KP_DBFY_Rs.Fields("Name").Value & "," & KP_DBFY_Rs.Fields("Width").Value / 10 & ",C}"
                End If

                KP_DBFY_Rs.MoveNext()
            End While
            TMPData = TMPData & "{BOLD_OFF}{END_H_LINE}{VERTICAL_LINE_FULL}" & vbCrLf
            While TMPParameter.EOF = False
                TMPData = TMPData & "{BLANK_SPACE,4}"
                ' The column layout is rewound for every grouped row, so each detail line has the
                ' same columns in the same order as the header.
                KP_DBFY_Rs.MoveFirst()
                While KP_DBFY_Rs.EOF = False
                    If KP_DBFY_Rs.Fields("SrNo").Value = 4 Then
                        If (TMPGrp.Fields("NumberOfParameter").Value >= 1) And (TempNoParams <> 1) Then
                            ' Slot cells turn the parameter code of the grouped row into its name
                            ' through MasterParameterCode2Name, under the same NumberOfParameter
                            ' and spread checks as the header.
                            TMPData = TMPData & "{VERTICAL_LINE_FULL}{TEXT," & MasterParameterCode2Name(TMPParameter.Fields("Para1").Value) & "," & KP_DBFY_Rs.Fields("Width").Value / 10 & ",C}"
                        End If
                    ElseIf KP_DBFY_Rs.Fields("SrNo").Value = 20 Then
                        If (TMPGrp.Fields("NumberOfParameter").Value >= 2) And (TempNoParams <> 2) Then
                            TMPData = TMPData & "{VERTICAL_LINE_FULL}{TEXT," & MasterParameterCode2Name(TMPParameter.Fields("Para2").Value) & "," & KP_DBFY_Rs.Fields("Width").Value / 10 & ",C}"
                        End If
                    ElseIf KP_DBFY_Rs.Fields("SrNo").Value = 36 Then
                        If (TMPGrp.Fields("NumberOfParameter").Value >= 3) And (TempNoParams <> 3) Then
                            TMPData = TMPData & "{VERTICAL_LINE_FULL}{TEXT," & MasterParameterCode2Name(TMPParameter.Fields("Para3").Value) & "," & KP_DBFY_Rs.Fields("Width").Value / 10 & ",C}"
                        End If
                    ElseIf KP_DBFY_Rs.Fields("SrNo").Value = 52 Then
                        If (TMPGrp.Fields("NumberOfParameter").Value >= 4) And (TempNoParams <> 4) Then
                            TMPData = TMPData & "{VERTICAL_LINE_FULL}{TEXT," & MasterParameterCode2Name(TMPParameter.Fields("Para4").Value) & "," & KP_DBFY_Rs.Fields("Width").Value / 10 & ",C}"
                        End If
                    ElseIf KP_DBFY_Rs.Fields("SrNo").Value = 68 Then
                        If (TMPGrp.Fields("NumberOfParameter").Value >= 5) And (TempNoParams <> 5) Then
                            TMPData = TMPData & "{VERTICAL_LINE_FULL}{TEXT," & MasterParameterCode2Name(TMPParameter.Fields("Para5").Value) & "," & KP_DBFY_Rs.Fields("Width").Value / 10 & ",C}"
                        End If
                    ElseIf KP_DBFY_Rs.Fields("SrNo").Value = 84 Then
                        ' SrNo 84 holds the summed quantity for the combination and prints it
                        ' without sign, so a sum of -12 prints as 12.
                        If TMPParameter.Fields("MQ").Value < 0 Then
                            TMPData = TMPData & "{VERTICAL_LINE_FULL}{TEXT," & (TMPParameter.Fields("MQ").Value * (-1)) & "," & KP_DBFY_Rs.Fields("Width").Value / 10 & ",C}"
                        Else
                            TMPData = TMPData & "{VERTICAL_LINE_FULL}{TEXT," & TMPParameter.Fields("MQ").Value & "," & KP_DBFY_Rs.Fields("Width").Value / 10 & ",C}"
                        End If
                    Else
                        ' Every other column is one value of the spread parameter. GetSizeQty
                        ' receives the voucher, item serial, spread index, group, column name and
                        ' the current grouped row to produce the cell.
                        TMPData = TMPData & "{VERTICAL_LINE_FULL}{TEXT," & GetSizeQty(TMPVCHCODE, TMPSRNO, TempNoParams, TMPGrp.Fields("ItemGrpCode").Value, KP_DBFY_Rs.Fields("Name").Value, TMPParameter) & "," & KP_DBFY_Rs.Fields("Width").Value / 10 & ",C}"
                    End If
                    KP_DBFY_Rs.MoveNext()
                End While
                ' Closes the detail line with a trailing vertical line before moving to the next
                ' grouped row.
                TMPData = TMPData & "{VERTICAL_LINE_FULL}" & vbCrLf
                TMPParameter.MoveNext()
            End While
        End If
        ' The State check matters because TMPParameter is never opened when the column layout is
        ' empty.
        If TMPParameter.State = 1 Then TMPParameter.Close()
        If TMPGrp.State = 1 Then TMPGrp.Close()
        ' Even with no columns the result still ends with {FONT_OFF}, so the caller always gets
        ' the font reset.
        TMPData = TMPData & "{FONT_OFF}"
        Return TMPData
    End Function


    ''' <summary>
    ''' Returns the MasterCode of the PreDefineParameter row whose Name or Alias equals MasterName,
    ''' for parameter number MasterType in group GrpCode. When Vchtype is non-zero, v1 must also
    ''' match. Returns 0 for an empty name, no match or a runtime error, and Vchtype and GrpCode are
    ''' passed ByRef but never changed.
    ''' </summary>
    Function MasterParaName2Code(ByVal MasterName As String, ByVal MasterType As Integer, Optional ByRef Vchtype As Long = 0, Optional ByRef GrpCode As Long = -1) As Long
        On Error GoTo PROC_Err
        Dim TMPRecStr1 As String
        Dim TMPSQL As String
        Dim RetResult As Long
        RetResult = 0
        ' An empty or Nothing name returns 0 before any query is built.
        If MasterName = "" Or MasterName = Nothing Then Return RetResult

        If Vchtype = 0 Then
            ' Single quotes in the name are doubled so it stays one SQL string literal, e.g. 5'6
            ' is sent as '5''6'.
            TMPSQL = "Select MasterCode " &
                 " from PreDefineParameter where ([Name] = '" & Replace(MasterName, "'", "''") & "' or [Alias] = '" & Replace(MasterName, "'", "''") & "') and ParameterSrno = " & MasterType & " and ItemGrpCode = " & GrpCode & ""
        Else
            TMPSQL = "Select MasterCode " &
               " from PreDefineParameter where ([Name] = '" & Replace(MasterName, "'", "''") & "' or [Alias] = '" & Replace(MasterName, "'", "''") & "') and ParameterSrno = " & MasterType & " and v1 = " & Vchtype & " and ItemGrpCode = " & GrpCode & ""
        End If
        TMPRecStr1 = ""
        Dim TMPRec1 As New ADODB.Recordset
        ' The client-side cursor is set before Open so that RecordCount reports the real row count
        ' that the test below relies on.
        TMPRec1.CursorLocation = CursorLocationEnum.adUseClient
        If TMPRec1.State = 1 Then TMPRec1.Close()
        TMPRec1.Open(TMPSQL, KP_DBFY_Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If TMPRec1.RecordCount > 0 Then
            ' With several matching rows, the first returned row's code is used.
            RetResult = TMPRec1.Fields(0).Value
        End If
        TMPRec1.Close()
        TMPRec1 = Nothing

        Return RetResult
' Any error jumps here and returns whatever RetResult holds, which is 0 unless the code had
' already been read.
PROC_Err:
        Return RetResult
    End Function

End Class
