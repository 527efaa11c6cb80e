' Appends error text to a log file beside the executable, and rebuilds GST summary rows for a
' job-work issue voucher from its tran2 rows. The tax goes wholly to IGST when the party's state
' differs from the company's, and is split into CGST and SGST when the states match.
Imports System.IO

Partial Public Class InventryVchRegenrate

    Public Function genratetxtfile(ByRef sss As String)
        ' Any failure, such as a locked file, jumps to the end label, so nothing is written and no
        ' error reaches the caller.
        On Error GoTo err_Renamed
        Dim st As Long
        Dim fname As String
        fname = My.Application.Info.DirectoryPath & "\RegenrateError.txt"
        Dim logWriter As StreamWriter
        ' True opens the file in append mode, so each call adds one line instead of overwriting
        ' the log.
        logWriter = New StreamWriter(fname, True)
        logWriter.WriteLine(sss)
        logWriter.Close()
        Threading.Thread.Sleep(1)
        Application.DoEvents()
err_Renamed:
    End Function

#Region "GST"

    Public Sub RegenrateGSTSummary_IssueForJobWork(ByRef Vchcode As Long, ByRef PartyState As Long, Optional ByVal FormID As String = "", Optional ByVal CompStateName As String = "")



        ' Both branches run the same update: "Acc_Model" uses the comma-joined UPDATE syntax, and
        ' other models use UPDATE … FROM … INNER JOIN.
        If KP_Model = "Acc_Model" Then
            ' A party state whose Locality code differs from the company's state code is treated
            ' as interstate.
            If PartyState <> C_MS.MasterName2Code(CompStateName, GlobalConstant.Masters.Locality, 0) Then

                ' Only tran2 rows with trantype 1 and a matching srno update the summary. For
                ' example, TaxAmt 1000 at v129 = 18 gives IGSTAmt 180, with CGST and SGST zeroed.
                C_EQ.RunSqlQueryExecute("UPDATE GSTSummaryOtherVch g,  tran2 t SET g.LocalInterstate = 1 , g.ZeroTaxType = 4 , g.PartyState = " & PartyState & " , g.taxrate = t.v129, g.IGSTPer = t.v129, g.IGSTAmt = (g.TaxAmt * t.v129)/100 ,g.CGSTAmt =0,g.SGSTAmt=0 , g.TaxationType = 2   WHERE  g.srno = t.srno and g.vchcode = t.vchcode and t.trantype = 1 and t.vchcode = " & Vchcode & " ", 1, 0, "")

            Else
                ' For example, TaxAmt 1000 with v130 = 9 and v131 = 9 gives CGSTAmt 90 and SGSTAmt
                ' 90, with IGSTAmt 0.
                C_EQ.RunSqlQueryExecute("UPDATE GSTSummaryOtherVch g,  tran2 t SET g.LocalInterstate = 0 , g.ZeroTaxType = 4 , g.PartyState = " & PartyState & " , g.taxrate = t.v129, g.CGSTPer = t.v130, g.SGSTPer = t.v131,g.IGSTAmt = 0, g.CGSTAmt = (g.TaxAmt * t.v130)/100, g.SGSTAmt = (g.TaxAmt * t.v131)/100 , g.TaxationType = 2   WHERE  g.srno = t.srno and g.vchcode = t.vchcode and t.trantype = 1 and t.vchcode = " & Vchcode & " ", 1, 0, "")

            End If
        Else
            If PartyState <> C_MS.MasterName2Code(CompStateName, GlobalConstant.Masters.Locality, 0) Then

                C_EQ.RunSqlQueryExecute("UPDATE g SET LocalInterstate = 1 ,ZeroTaxType = 4 , PartyState = " & PartyState & " , taxrate = t.v129, IGSTPer = t.v129, IGSTAmt = (TaxAmt * t.v129)/100 ,CGSTAmt =0,SGSTAmt=0, TaxationType = 2  FROM GSTSummaryOtherVch g INNER JOIN tran2 t ON g.srno = t.srno and g.vchcode = t.vchcode where t.trantype = 1 and t.vchcode = " & Vchcode & " ", 1, 0, "")

            Else
                C_EQ.RunSqlQueryExecute("UPDATE g SET LocalInterstate = 0 , ZeroTaxType = 4 , PartyState = " & PartyState & " , taxrate = t.v129, CGSTPer = t.v130, SGSTPer = t.v131, IGSTAmt = 0, CGSTAmt = (TaxAmt * t.v130)/100, SGSTAmt = (TaxAmt * t.v131)/100 , TaxationType = 2  FROM GSTSummaryOtherVch g INNER JOIN tran2 t ON g.srno = t.srno and g.vchcode = t.vchcode where t.trantype = 1 and t.vchcode = " & Vchcode & " ", 1, 0, "")
            End If
        End If

    End Sub

#End Region


End Class
