' Reads one inventory voucher from the source database through ADODB and saves it through
' InventryVoucherUDT.SaveInvVoucher. Its header, item lines, bill sundries, settlement and party
' bill references are first mapped onto one TranSaleVchHeaderDetails structure. The caller passes
' the header row in RS, and every child table is queried over BusyConn by that row's VchCode.
' Masters are resolved by name through C_MS and, in several places, created on demand with
' CreateMasterAuto; some of those creations happen only for data imports. Success, validation
' failures and exceptions are each written to the same three logs. Every recordset opened along
' the way is kept in one list so the Finally block can close it.
Imports ADODB
Imports System.Math
Imports BusyToDollar.TranModule
Imports BusyToDollar.MasterCreateModule
Imports BusyToDollar.Publicvariables
Imports GALRAZO.AccountPostingRules
Imports GALRAZO.StructureDefination
Imports GALRAZO.VoucherPost
Imports GALRAZO.InventryVoucherUDT
Imports GALRAZO.PublicVariables.WriteTextFileCls
Imports DenErrorLog
Imports System.Data.SqlClient

Namespace BusyToDollar
    Partial Public Class FrmImportVouchers
        Inherits System.Windows.Forms.Form

#Region "SaleVoucher Process Of SaleVoucher Saving"
        ''' <summary>
        ''' Builds and saves the voucher for the header row RS; P_VchName is used only as the
        ''' voucher label passed to SaveLog. Validation failures set errorStr and jump to err_Path2
        ''' before anything is saved. Exceptions go to the Catch, and the voucher is saved only if
        ''' the exception came after SaveInvVoucher. The routine returns nothing, so callers learn
        ''' the outcome only from the logs it writes.
        ''' </summary>
        Private Sub SaveInventoryVoucher(RS As ADODB.Recordset, P_VchName As String)
            ' Zero-based index into whichever grid is being filled; it counts item rows first,
            ' then is reset to 0 and reused for the bill sundry rows.
            Dim VchGrid As Integer
            Dim VchTranInv As GALRAZO.InventryVoucherUDT
            Dim TrnVchHead As GALRAZO.InventryVoucherUDT.TranSaleVchHeaderDetails
            TrnVchHead = New GALRAZO.InventryVoucherUDT.TranSaleVchHeaderDetails
            Dim errorStr As String = ""
            VchTranInv = New GALRAZO.InventryVoucherUDT()

            Dim VchType As Integer
            Dim SeriesName As String
            ' Settings of the current bill sundry master, reloaded for each sundry row; they
            ' decide the posting heads.
            Dim MstAddonInfo As GALRAZO.ExternalVoucherUDT.udtMasterBillSundry
            Dim SrNo As Integer
            Dim NewVchCode As Long
            ' Record type and adjustment record type returned by GetVchRectypeID for this voucher
            ' type and mode pair.
            Dim UdtRefRect As udtRecTypeID
            ' Each recordset created below is added here right after New, so the Finally block can
            ' close whichever ones are still open, however the routine exits.
            Dim OpenRSList As New System.Collections.Generic.List(Of ADODB.Recordset)
            Try
                ' The source VchType text is trimmed and converted to Integer; every type branch
                ' below tests this local value, not the header field.
                VchType = RS.Fields("VchType").Value.ToString().Trim()

                ' The voucher number is right-aligned in a 20-character field, so "57" becomes 18
                ' spaces followed by "57"; places that need the bare number call Trim on it again.
                TrnVchHead.Vchno = RS.Fields("VchNo").Value.ToString().Trim.PadLeft(20)
                TrnVchHead.AutoVchNo = 0
                TrnVchHead.VchType = RS.Fields("VchType").Value.ToString().Trim()
                TrnVchHead.VchDate = CDate(RS.Fields("Date").Value.ToString())
                ' The dual date mirrors the voucher date, and each item row later copies both from
                ' the header.
                TrnVchHead.VchDualDate = TrnVchHead.VchDate

                ' A code of 0 is passed to SaveInvVoucher below; the saved voucher's real code
                ' comes back as that call's return value.
                TrnVchHead.VchCode = 0

                ' Master type used to look up and auto-create the sale/purchase type from Cm1: 14
                ' by default, 13 when VchType is 9, 11 or 3. The same three types also choose the
                ' fixed fallback code further down.
                Dim SalePurMasterType As Integer = 14
                If VchType = 9 Or VchType = 11 Or VchType = 3 Then
                    SalePurMasterType = 13
                End If


                ''''''''''''''''''''''''''''
                SeriesName = BusyMasterCode2Name(RS.Fields("VchSeriesCode").Value.ToString())
                ' Drops the first two characters of the series name before the lookup, so a
                ' six-character name keeps its last four; a name shorter than two characters makes
                ' Strings.Right throw, and the Catch logs it.
                SeriesName = Strings.Right(SeriesName, (SeriesName.Length - 2))
                ' The base-currency amount is read as text and converted implicitly to the
                ' header's net amount.
                TrnVchHead.VchNetAmt = RS.Fields("VchAmtBaseCur").Value.ToString()
                ' The series is looked up by the shortened name together with VchType; a zero
                ' result stops the import at the series check below.
                TrnVchHead.SeriesCode = C_MS.MasterSeriesName2Code(SeriesName, VchType)
                TrnVchHead.VchType = RS.Fields("VchType").Value.ToString().Trim()

                ' Names are kept as well as codes because the validation messages below quote
                ' them.
                TrnVchHead.MatCentName = BusyMasterCode2Name(RS.Fields("MasterCode2").Value.ToString())
                TrnVchHead.PartyName = BusyMasterCode2Name(RS.Fields("MasterCode1").Value.ToString())


                ' Each lookup returns 0 when no master matches; the zero is tested only later, so
                ' that auto-creation for data imports gets its chance first.
                TrnVchHead.Party = C_MS.MasterName2Code(TrnVchHead.PartyName, 2, 0)

                TrnVchHead.MatCent = C_MS.MasterName2Code(TrnVchHead.MatCentName, 11, 0)
                TrnVchHead.SalePurType = C_MS.MasterName2Code(BusyMasterCode2Name(RS.Fields("Cm1").Value.ToString()), SalePurMasterType, 0)

                ' RSTran2 is used twice: first for the item rows, then reopened for the bill
                ' sundry rows.
                Dim RSTran2 As ADODB.Recordset
                RSTran2 = New ADODB.Recordset
                OpenRSList.Add(RSTran2)
                RSTran2.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' Item rows are Tran2 records of RecType 2 or 7, in SrNo order. Later child-table
                ' lookups use each row's position plus one, so this ordering decides which GST,
                ' description, parameter, batch and serial rows attach to which item.
                RSTran2.Open("Select * From Tran2  Where RecType In (2,7) and VchCode=" & CLng(RS.Fields("VchCode").Value) & " Order by Srno", BusyConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockBatchOptimistic, -1)

                ' With item-level material centers switched on, the header material center is
                ' replaced by the one on the first item row, since the recordset is still on its
                ' first record; with no item rows, reading the field raises an error that the
                ' Catch logs.
                If UdtInvConfig.udtInvMultiGodownDet.EnableItemLevelMC = True Then
                    TrnVchHead.MatCentName = BusyMasterCode2Name(RSTran2.Fields("MasterCode2").Value.ToString())
                    TrnVchHead.MatCent = CreateMasterAuto(CLng(RSTran2.Fields("MasterCode2").Value.ToString()), 11)
                End If

                ' The test P_ImportType = enum_ImportType.Data = True compares the first
                ' comparison with True, so these three blocks auto-create the material center,
                ' party and sale/purchase type only when P_ImportType equals enum_ImportType.Data.
                If TrnVchHead.MatCent = 0 And P_ImportType = enum_ImportType.Data = True Then
                    TrnVchHead.MatCent = CreateMasterAuto(CLng(RS.Fields("MasterCode2").Value.ToString()), 11)
                End If
                If TrnVchHead.Party = 0 And P_ImportType = enum_ImportType.Data = True Then
                    TrnVchHead.Party = CreateMasterAuto(CLng(RS.Fields("MasterCode1").Value.ToString()), 2)
                End If

                If TrnVchHead.SalePurType = 0 And P_ImportType = enum_ImportType.Data = True Then
                    TrnVchHead.SalePurType = CreateMasterAuto(CLng(RS.Fields("Cm1").Value.ToString()), SalePurMasterType)
                End If


                ' Records whether a voucher of type 11 or 4 still has no sale/purchase type,
                ' before the fixed fallback codes below are applied; such vouchers are then exempt
                ' from the "Sale/Purc Type Not Found" check.
                Dim IsMatMst As Boolean = False

                If (VchType = 11 Or VchType = 4) And TrnVchHead.SalePurType = 0 Then
                    IsMatMst = True
                End If


                ' The required masters are checked in the order series, material center, party;
                ' the first missing one sets errorStr and jumps to err_Path2. Leaving the Try this
                ' way still runs Finally, so the recordsets are closed before the failure is
                ' logged.
                If TrnVchHead.SeriesCode = 0 Then
                    errorStr = "Voucher Series Not Found" & "  (Name : " & SeriesName & ")"
                    GoTo err_Path2
                End If
                If TrnVchHead.MatCent = 0 Then
                    errorStr = "Material Center Not Found" & "  (Name : " & TrnVchHead.MatCentName & ")"
                    GoTo err_Path2
                End If
                If TrnVchHead.Party = 0 Then


                    errorStr = "Party Master Not Found" & "  (Name : " & TrnVchHead.PartyName & ")"
                    GoTo err_Path2
                End If
                ''''''''Static Purchase Sale all types
                If TrnVchHead.SalePurType = 0 And UdtGStConfig.EnableGST = False Then
                    ' With GST disabled, a sale/purchase type still 0 gets a fixed code: 1183 for
                    ' types 9, 11 and 3, and 1204 for all others. With GST enabled the value stays
                    ' 0 and the check below decides.
                    If VchType = 9 Or VchType = 11 Or VchType = 3 Then
                        TrnVchHead.SalePurType = 1183
                    Else : TrnVchHead.SalePurType = 1204
                    End If
                End If

                ' A zero type can only remain here when GST is enabled; it stops the import unless
                ' IsMatMst exempted the voucher.
                If TrnVchHead.SalePurType = 0 And IsMatMst = False Then
                    errorStr = "Sale/Purc Type Not Found" & "  (Name : " & BusyMasterCode2Name(RS.Fields("Cm1").Value.ToString()) & ")"
                    GoTo err_Path2
                End If

                TrnVchHead.Currency = 0
                ' Creation, printing and preparation stamps all take the moment of import, not the
                ' source voucher's times; the importing user's name fills the user, approval and
                ' audit fields.
                TrnVchHead.CreationTime = Now
                TrnVchHead.CreationDate = Now
                TrnVchHead.UserName = DollarUserName
                TrnVchHead.PrintingTime = Now
                TrnVchHead.PrintingDate = Now
                TrnVchHead.ApprovedBy = DollarUserName
                TrnVchHead.AuditBy = DollarUserName
                TrnVchHead.CurrencyFact = 0
                TrnVchHead.CurrencySymbol = 1
                TrnVchHead.VchWiseMC = True
                TrnVchHead.JobCardProcess = 1443
                TrnVchHead.PreparationDate = Now
                TrnVchHead.PreparationTime = Now

                ' Only vouchers of type 2 get the ITC eligibility text.
                If VchType = 2 Then
                    TrnVchHead.ITCEligility = "Input Goods/Services"
                End If
                '''''''''

                TrnVchHead.udtSalesman.SalesmanName1 = CreateMasterAuto(CLng(RS.Fields("CM4").Value), 19)
                ' The salesman from CM4 is created through CreateMasterAuto whatever the import
                ' type; the brokerage mode, rate and amount are copied only when that call gave a
                ' positive code.
                If TrnVchHead.udtSalesman.SalesmanName1 > 0 Then
                    TrnVchHead.udtSalesman.SpecifySalesman1 = True
                    TrnVchHead.udtSalesman.Mode1 = CLng(RS.Fields("BrokerageMode").Value)
                    TrnVchHead.udtSalesman.Commission1 = CDbl(RS.Fields("Brokerage").Value)
                    TrnVchHead.udtSalesman.CommissionAmt1 = CDbl(RS.Fields("BrokerageAmt").Value)
                End If
                ' The Nepali date follows the source voucher date. The fiscal-year label is built
                ' from the company's financial-year start instead: a start year Y gives the text
                ' "Y-(Y+1)".
                TrnVchHead.NepaliDate = SetRomanDate_2_NepaliDate(RS.Fields("Date").Value)
                TrnVchHead.NepaliFY = Year(CompInfo.FYBegin) & "-" & (Year(CompInfo.FYBegin) + 1)

                Dim TmpPrimary As String
                Dim TmpSecondary As String
                ' Types 4 and 11 use the non-returnable goods mode and every other type uses fixed
                ' mode; the secondary mode is always "Direct". This pair selects the record type
                ' and adjustment record type from GetVchRectypeID.
                If VchType = 4 Then
                    TmpPrimary = "NRGP - Non Returnable Goods"
                    TmpSecondary = "Direct"
                ElseIf VchType = 11 Then
                    TmpPrimary = "NRGP - Non Returnable Goods"
                    TmpSecondary = "Direct"
                Else
                    TmpPrimary = "Fixed Mode"
                    TmpSecondary = "Direct"
                End If
                UdtRefRect = GetVchRectypeID(VchType, TmpPrimary, TmpSecondary)
                TrnVchHead.Rectype = UdtRefRect.newRectypeID
                TrnVchHead.RectypeAdjustID = UdtRefRect.AdjRectypeID


                ' Translates the primary mode name into MatIssRecType. With the two names chosen
                ' above, types 4 and 11 get 5 and all other types get 0.
                If TmpPrimary = "Fixed Mode" Then TrnVchHead.MatIssRecType = 0
                If TmpPrimary = "Challan Reversal" Then TrnVchHead.MatIssRecType = 1
                If TmpPrimary = "Issued after Job Work" Then TrnVchHead.MatIssRecType = 2
                If TmpPrimary = "Issued for Job Work" Then TrnVchHead.MatIssRecType = 3
                If TmpPrimary = "Job Order" Then TrnVchHead.MatIssRecType = 4
                If TmpPrimary = "NRGP - Non Returnable Goods" Then TrnVchHead.MatIssRecType = 5
                If TmpPrimary = "Open Mode" Then TrnVchHead.MatIssRecType = 6
                If TmpPrimary = "Open Order" Then TrnVchHead.MatIssRecType = 7
                If TmpPrimary = "Purchase Challan" Then TrnVchHead.MatIssRecType = 8
                If TmpPrimary = "Purchase Return Challan" Then TrnVchHead.MatIssRecType = 9
                If TmpPrimary = "Received after Job Work" Then TrnVchHead.MatIssRecType = 10
                If TmpPrimary = "Received for Job Work" Then TrnVchHead.MatIssRecType = 11
                If TmpPrimary = "RGP - Returnable Goods" Then TrnVchHead.MatIssRecType = 12
                If TmpPrimary = "Sales Challan" Then TrnVchHead.MatIssRecType = 13
                If TmpPrimary = "Sales Return Challan" Then TrnVchHead.MatIssRecType = 14
                If TmpPrimary = "In-House Requisitions" Then TrnVchHead.MatIssRecType = 15
                If TmpPrimary = "Production Order" Then TrnVchHead.MatIssRecType = 16
                If TmpPrimary = "Purchase Requisitions" Then TrnVchHead.MatIssRecType = 17
                If TmpPrimary = "Job Issue" Then TrnVchHead.MatIssRecType = 18
                If TmpPrimary = "Consumption" Then TrnVchHead.MatIssRecType = 19
                ' Currency code 1391 at rate 1 applies unless CM5 holds a positive number; Val
                ' returns 0 for blank or non-numeric text, so those keep this default.
                TrnVchHead.CurrencyCode = 1391
                TrnVchHead.CurrencyRate = 1

                If Val(RS.Fields("CM5").Value.ToString()) > 0 Then
                    ' A foreign currency must resolve by name as master type 7, with no
                    ' auto-creation, and a miss is a validation error. The CurConRate value is
                    ' stored before that check.
                    TrnVchHead.CurrencyCode = C_MS.MasterName2Code(BusyMasterCode2Name(RS.Fields("CM5").Value.ToString()), 7, 0)
                    TrnVchHead.CurrencyRate = RS.Fields("CurConRate").Value.ToString()
                    If TrnVchHead.CurrencyCode = 0 Then
                        errorStr = "Currency Master Not Found" & "  (Name : " & BusyMasterCode2Name(RS.Fields("CM5").Value.ToString()) & ")"
                        GoTo err_Path2
                    End If
                End If

                '''''''''''''''''''''''''''
                Dim OFLDARR(20) As String
                ' OFLDARR has indices 0 to 20; the loop below fills 0 to 19 from OF1 to OF20, and
                ' index 20 stays Nothing.
                OFLDARR = New String(20) {}
                ' Each grid is cleared and then sized to indices 0 to 999, which gives room for
                ' 1000 rows. An item or bill sundry index above 999 throws, and the Catch logs the
                ' voucher as failed. GridAccInfo stays Nothing here and is rebuilt near the end.
                TrnVchHead.GridAccInfo = Nothing
                TrnVchHead.GridInfoConsumed = Nothing
                ReDim Preserve TrnVchHead.GridInfoConsumed(999)
                TrnVchHead.GridInfo = Nothing
                ReDim Preserve TrnVchHead.GridInfo(999)
                TrnVchHead.GridBSInfo = Nothing
                ReDim Preserve TrnVchHead.GridBSInfo(999)
                TrnVchHead.GridInfoWorkOrder = Nothing
                ReDim Preserve TrnVchHead.GridInfoWorkOrder(999)
                TrnVchHead.GridBSInfo = Nothing
                ReDim Preserve TrnVchHead.GridBSInfo(999)

                ' Voucher-level extra fields, purchase bill, transport and narrations come from
                ' this table.
                Dim RSVchOtherInfo As ADODB.Recordset
                RSVchOtherInfo = New ADODB.Recordset
                OpenRSList.Add(RSVchOtherInfo)
                Dim OFIndex As Integer = 0
                '''''''''''''''''''''''''''
                RSVchOtherInfo.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' Only the first VchOtherInfo row of the voucher is read; without one, the
                ' optional fields, transport, purchase bill and narrations keep their defaults.
                RSVchOtherInfo.Open("Select * From VchOtherInfo  Where VchCode=" & CLng(RS.Fields("VchCode").Value), BusyConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockBatchOptimistic, -1)
                If RSVchOtherInfo.RecordCount > 0 Then
                    OFIndex = 0
                    Do While OFIndex <= 19
                        ' In VB + binds tighter than &, so the field name is "OF" followed by
                        ' OFIndex + 1: index 0 reads OF1 and index 19 reads OF20.
                        OFLDARR(OFIndex) = RSVchOtherInfo.Fields("OF" & OFIndex + 1).Value
                        OFIndex = OFIndex + 1
                    Loop
                    TrnVchHead.OFld = OFLDARR
                    ' The purchase bill number and the dates that are stored as text go through
                    ' ConvertStrToDate, which parses the purchase bill and e-way bill dates.
                    TrnVchHead.udtVchPurchaseGst.PurchaseBillNo = RSVchOtherInfo.Fields("PurchaseBillNo").Value.ToString()
                    TrnVchHead.udtVchPurchaseGst.Dated = ConvertStrToDate(RSVchOtherInfo.Fields("PurchaseBillDate").Value.ToString())
                    ' Transport is switched on whenever an other-info row exists, even when its
                    ' transport name is empty.
                    TrnVchHead.udtTranport.EnableTransport = True
                    TrnVchHead.udtTranport.TransportName = RSVchOtherInfo.Fields("Transport").Value.ToString()
                    TrnVchHead.udtTranport.Vechile = RSVchOtherInfo.Fields("VehicleNo").Value.ToString()
                    TrnVchHead.udtTranport.GrNo = RSVchOtherInfo.Fields("GrNO").Value.ToString()
                    TrnVchHead.udtTranport.PinNo = RSVchOtherInfo.Fields("PinCode").Value.ToString()
                    TrnVchHead.udtTranport.EWayBillDate = ConvertStrToDate(RSVchOtherInfo.Fields("EWayBillDate").Value.ToString())

                    ' Each narration keeps at most its first 80 characters.
                    TrnVchHead.Narr1 = Strings.Left(RSVchOtherInfo.Fields("Narration1").Value.ToString(), 80)
                    TrnVchHead.Narr2 = Strings.Left(RSVchOtherInfo.Fields("Narration2").Value.ToString(), 80)

                    ' Makes sure a general master of type 70 exists for the transport name; the
                    ' returned value is not used.
                    CreateMasterGeneralAuto(RSVchOtherInfo.Fields("Transport").Value, 70)
                End If

                ' Billing address and tax identifiers come from the voucher's BillingDet row.
                Dim RSBillingDet As ADODB.Recordset
                RSBillingDet = New ADODB.Recordset
                OpenRSList.Add(RSBillingDet)
                RSBillingDet.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                RSBillingDet.Open("Select * From BillingDet Where  VchCode=" & CLng(RS.Fields("VchCode").Value), BusyConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockBatchOptimistic, -1)
                ' Billing details are switched on only when a BillingDet row exists, and only its
                ' first row is read.
                If RSBillingDet.RecordCount > 0 Then
                    TrnVchHead.EnableBillingDetail = True
                    TrnVchHead.udtBillingDetail.TypeDealer = RSBillingDet.Fields("TypeOfDealer").Value.ToString()
                    ' The dealer type is capped at 3: a source value of 5 is stored as 3, and
                    ' values up to 3 pass through unchanged.
                    If TrnVchHead.udtBillingDetail.TypeDealer > 3 Then TrnVchHead.udtBillingDetail.TypeDealer = 3
                    TrnVchHead.udtBillingDetail.PartyName = RSBillingDet.Fields("PartyName").Value.ToString()
                    TrnVchHead.udtBillingDetail.Add1 = RSBillingDet.Fields("Address1").Value.ToString()
                    TrnVchHead.udtBillingDetail.Add2 = RSBillingDet.Fields("Address2").Value.ToString()
                    TrnVchHead.udtBillingDetail.Add3 = RSBillingDet.Fields("Address3").Value.ToString()
                    TrnVchHead.udtBillingDetail.Add4 = RSBillingDet.Fields("Address4").Value.ToString()
                    ' The state is looked up by name as master type 56 with no auto-creation.
                    TrnVchHead.udtBillingDetail.StateName = C_MS.MasterName2Code(BusyMasterCode2Name(RSBillingDet.Fields("StateCode").Value), 56, 0)
                    ' An unmatched state falls back to the state master named "Delhi"; if that
                    ' lookup also fails, StateName stays 0.
                    If TrnVchHead.udtBillingDetail.StateName = 0 Then
                        TrnVchHead.udtBillingDetail.StateName = C_MS.MasterName2Code("Delhi", 56, 0)
                    End If
                    ' The contact, PAN, GST and Aadhaar fields are copied as text, so null source
                    ' values become empty strings.
                    TrnVchHead.udtBillingDetail.MobileNo = RSBillingDet.Fields("MobileNo").Value.ToString()
                    TrnVchHead.udtBillingDetail.EmailName = RSBillingDet.Fields("Email").Value.ToString()
                    TrnVchHead.udtBillingDetail.ITPan = RSBillingDet.Fields("ITPan").Value.ToString()
                    TrnVchHead.udtBillingDetail.GSTTin = RSBillingDet.Fields("GSTNo").Value.ToString()
                    TrnVchHead.udtBillingDetail.AadharNo = RSBillingDet.Fields("AdharNo").Value.ToString()

                End If

                ' The GST report basis is inverted: a source value of 0 becomes 1 and any other
                ' value becomes 0. This runs whether or not a BillingDet row was found.
                If RS.Fields("GSTRepBasis").Value.ToString() = 0 Then
                    TrnVchHead.udtBillingDetail.GSTReportBasis = 1
                Else
                    TrnVchHead.udtBillingDetail.GSTReportBasis = 0
                End If


                VchGrid = 0
                ' Each pass fills GridInfo(VchGrid) for one item row, loads that row's GST,
                ' description, parameter, batch and serial details, and then moves on; when the
                ' loop ends, VchGrid equals the number of item rows.
                While Not RSTran2.EOF

                    ' When the user has asked to quit and QuitProcess confirms, the routine
                    ' returns at once: nothing is saved or logged, and Finally closes the
                    ' recordsets.
                    If M_Quit = True Then
                        If QuitProcess() = True Then
                            Exit Sub
                        End If
                    End If


                    ' SrNo is 1-based and serves as the key in the ItemSrNo and VchItemSn filters
                    ' below.
                    TrnVchHead.GridInfo(VchGrid).SrNo = VchGrid + 1
                    TrnVchHead.GridInfo(VchGrid).ItemCode = C_MS.MasterName2Code(BusyMasterCode2Name(RSTran2.Fields("MasterCode1").Value.ToString()), 6, 0)
                    ' Shows the label's Tag text followed by the position, e.g. "( 3/10)" on the
                    ' third of ten rows; DoEvents lets the label repaint and lets the quit flag
                    ' change during a long import.
                    lblVchDetails.Text = lblVchDetails.Tag & "( " & VchGrid + 1 & "/" & RSTran2.RecordCount & ")"
                    Application.DoEvents()
                    ' An unknown item is auto-created only for data imports; otherwise, or if
                    ' creation gives 0, the import stops with the row's position and item name.
                    If TrnVchHead.GridInfo(VchGrid).ItemCode = 0 And P_ImportType = enum_ImportType.Data = True Then
                        TrnVchHead.GridInfo(VchGrid).ItemCode = CreateMasterAuto(CLng(RSTran2.Fields("MasterCode1").Value.ToString()), 6)
                    End If
                    If TrnVchHead.GridInfo(VchGrid).ItemCode = 0 Then
                        errorStr = "Item Master Not Found At SrNo " & (VchGrid + 1) & " (Name : " & BusyMasterCode2Name(RSTran2.Fields("MasterCode1").Value.ToString()) & ")"
                        GoTo err_Path2
                    End If
                    ' Each row repeats the header's type, dates, number, material center and
                    ' party.
                    TrnVchHead.GridInfo(VchGrid).VchType = TrnVchHead.VchType
                    TrnVchHead.GridInfo(VchGrid).VchDate = TrnVchHead.VchDate
                    TrnVchHead.GridInfo(VchGrid).VchDualDate = TrnVchHead.VchDate
                    TrnVchHead.GridInfo(VchGrid).Vchno = TrnVchHead.Vchno
                    TrnVchHead.GridInfo(VchGrid).MatCentCode = TrnVchHead.MatCent
                    ' With item-level material centers, each row takes its own MasterCode2 through
                    ' CreateMasterAuto regardless of import type; otherwise it keeps the header
                    ' material center.
                    If UdtInvConfig.udtInvMultiGodownDet.EnableItemLevelMC = True Then
                        TrnVchHead.GridInfo(VchGrid).MatCentCode = CreateMasterAuto(CLng(RSTran2.Fields("MasterCode2").Value.ToString()), 11)
                    End If
                    TrnVchHead.GridInfo(VchGrid).PartyCode = TrnVchHead.Party

                    ' Unit names and conversion factors come from the item master loaded by
                    ' LoadItemInfo_Vch2, not from the source row.
                    Dim udtNewGO As GALRAZO.NewMasterService.udtMasterItem = C_NMS.LoadItemInfo_Vch2(TrnVchHead.GridInfo(VchGrid).ItemCode, "", False, 0, 9, Date.MinValue, 0, False, 0, False, False, 201, "", "", "")

                    TrnVchHead.GridInfo(VchGrid).MainUnit = udtNewGO.MainUnit
                    TrnVchHead.GridInfo(VchGrid).AltUnit = udtNewGO.AltUnit
                    TrnVchHead.GridInfo(VchGrid).SubUnit = udtNewGO.SubUnit
                    TrnVchHead.GridInfo(VchGrid).ConFAU = udtNewGO.AltConFact
                    TrnVchHead.GridInfo(VchGrid).ItemName = udtNewGO.Name


                    TrnVchHead.GridInfo(VchGrid).MatCentName = TrnVchHead.MatCentName
                    TrnVchHead.GridInfo(VchGrid).PerUnitSelectionName = udtNewGO.MainUnit
                    ' The selected unit comes from the source CM3 code, created as master type 8
                    ' if needed, while PerUnitSelectionName holds the item master's main unit
                    ' name.
                    TrnVchHead.GridInfo(VchGrid).GrdTag_UnitName = CreateMasterAuto(CLng(RSTran2.Fields("CM3").Value.ToString()), 8)
                    TrnVchHead.GridInfo(VchGrid).PerUnitSelection = TrnVchHead.GridInfo(VchGrid).GrdTag_UnitName
                    TrnVchHead.GridInfo(VchGrid).ConFTypeAU = udtNewGO.AltConType
                    TrnVchHead.GridInfo(VchGrid).ConFSU = udtNewGO.SubConFact
                    TrnVchHead.GridInfo(VchGrid).ConFTypeSU = udtNewGO.subConType


                    ' For types 9, 10 and 11 the source quantities are negated, so a Value1 of -5
                    ' gives MainQty 5; all other types take them as stored.
                    If VchType = 9 Or VchType = 10 Or VchType = 11 Then
                        TrnVchHead.GridInfo(VchGrid).MainQty = RSTran2.Fields("Value1").Value.ToString() * -1
                        TrnVchHead.GridInfo(VchGrid).AltQty = RSTran2.Fields("Value2").Value.ToString() * -1
                    Else
                        TrnVchHead.GridInfo(VchGrid).MainQty = RSTran2.Fields("Value1").Value.ToString()
                        TrnVchHead.GridInfo(VchGrid).AltQty = RSTran2.Fields("Value2").Value.ToString()
                    End If


                    ' SubQty copies AltQty. The free-quantity totals and billed quantities copy
                    ' the main, alternate and sub quantities, so no free quantity is ever added.
                    TrnVchHead.GridInfo(VchGrid).SubQty = TrnVchHead.GridInfo(VchGrid).AltQty
                    TrnVchHead.GridInfo(VchGrid).MainQtyPlusFreeQty = TrnVchHead.GridInfo(VchGrid).MainQty
                    TrnVchHead.GridInfo(VchGrid).AltQtyPlusFreeQty = TrnVchHead.GridInfo(VchGrid).AltQty
                    TrnVchHead.GridInfo(VchGrid).SubQtyPlusFreeQty = TrnVchHead.GridInfo(VchGrid).SubQty

                    TrnVchHead.GridInfo(VchGrid).BillMainQty = TrnVchHead.GridInfo(VchGrid).MainQty
                    TrnVchHead.GridInfo(VchGrid).BillAltQty = TrnVchHead.GridInfo(VchGrid).AltQty
                    TrnVchHead.GridInfo(VchGrid).BillSubQty = TrnVchHead.GridInfo(VchGrid).SubQty

                    'Per Unit Price
                    TrnVchHead.GridInfo(VchGrid).ListPrice = RSTran2.Fields("D4").Value.ToString()
                    TrnVchHead.GridInfo(VchGrid).ListPriceMU = TrnVchHead.GridInfo(VchGrid).ListPrice
                    TrnVchHead.GridInfo(VchGrid).ListPriceAU = RSTran2.Fields("D3").Value.ToString()
                    TrnVchHead.GridInfo(VchGrid).ListPriceSU = RSTran2.Fields("D3").Value.ToString()
                    TrnVchHead.GridInfo(VchGrid).RatePerUnit = RSTran2.Fields("D4").Value.ToString()
                    TrnVchHead.GridInfo(VchGrid).ListPriceAllUnit = TrnVchHead.GridInfo(VchGrid).RatePerUnit

                    'NetAmount
                    TrnVchHead.GridInfo(VchGrid).Price = RSTran2.Fields("D2").Value.ToString()
                    TrnVchHead.GridInfo(VchGrid).NetPriceMU = TrnVchHead.GridInfo(VchGrid).Price
                    TrnVchHead.GridInfo(VchGrid).NetPriceAU = RSTran2.Fields("D3").Value.ToString()
                    TrnVchHead.GridInfo(VchGrid).NetPriceSU = RSTran2.Fields("D3").Value.ToString()
                    TrnVchHead.GridInfo(VchGrid).NetPriceAllUnit = TrnVchHead.GridInfo(VchGrid).Price
                    '-------------------------------------------------------------------------
                    TrnVchHead.GridInfo(VchGrid).Amount = RSTran2.Fields("D5").Value.ToString()
                    '------------------------------------------------------------------------
                    TrnVchHead.GridInfo(VchGrid).AmtBeforeTax = RSTran2.Fields("D5").Value.ToString()
                    ' The cost-price adjustment base is copied before the GST block can replace
                    ' AmtBeforeTax with Value3, so it always keeps D5.
                    TrnVchHead.GridInfo(VchGrid).ItemCostPriceBSundryAdjustment = TrnVchHead.GridInfo(VchGrid).AmtBeforeTax
                    TrnVchHead.GridInfo(VchGrid).NetAmt = RSTran2.Fields("D5").Value.ToString()
                    TrnVchHead.GridInfo(VchGrid).NetAmt_MultiCurr = TrnVchHead.GridInfo(VchGrid).NetAmt

                    'GST VALUES CODE
                    Dim RSItemGST As ADODB.Recordset
                    ' One recordset is created per item row for each child table; all are closed
                    ' at the end of the pass.
                    RSItemGST = New ADODB.Recordset
                    OpenRSList.Add(RSItemGST)
                    If RSItemGST.State = 1 Then RSItemGST.Close()
                    RSItemGST.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' GST figures come from the VchGStSumItemWise row whose ItemSrNo equals this
                    ' row's position plus one; without such a row, the tax fields keep their
                    ' defaults and only the copies further down run.
                    RSItemGST.Open("Select   * From VchGStSumItemWise Where VchCode=" & CLng(RS.Fields("VchCode").Value) & " and ItemSrNo=" & VchGrid + 1, BusyConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockBatchOptimistic, -1)
                    If RSItemGST.RecordCount > 0 Then
                        ' When GST data exists, the amount before tax becomes the row's Value3 in
                        ' place of D5.
                        TrnVchHead.GridInfo(VchGrid).AmtBeforeTax = RSTran2.Fields("Value3").Value.ToString()
                        TrnVchHead.GridInfo(VchGrid).AmtBeforTax_MultiCurr = TrnVchHead.GridInfo(VchGrid).AmtBeforeTax

                        ' LocType "1" puts TaxRate and the D14 amount on IGST; any other value
                        ' splits the tax, with TaxRate and D14 going to CGST and TaxRate1 and D34
                        ' going to SGST.
                        If RSItemGST.Fields("LocType").Value.ToString() = "1" Then
                            TrnVchHead.GridInfo(VchGrid).IGSTPer = RSItemGST.Fields("TaxRate").Value.ToString()
                            TrnVchHead.GridInfo(VchGrid).GSTIGST_AMT = RSTran2.Fields("D14").Value.ToString()

                        Else
                            TrnVchHead.GridInfo(VchGrid).CGSTPer = RSItemGST.Fields("TaxRate").Value.ToString()
                            TrnVchHead.GridInfo(VchGrid).SGSTPer = RSItemGST.Fields("TaxRate1").Value.ToString()

                            TrnVchHead.GridInfo(VchGrid).GSTCGST_AMT = RSTran2.Fields("D14").Value.ToString()
                            TrnVchHead.GridInfo(VchGrid).GSTSGST_AMT = RSTran2.Fields("D34").Value.ToString()
                        End If

                        ' All three multi-currency tax amounts are copied, so the tax pair not
                        ' filled above carries its default value.
                        TrnVchHead.GridInfo(VchGrid).IGSTAmt_MultiCurr = TrnVchHead.GridInfo(VchGrid).GSTIGST_AMT
                        TrnVchHead.GridInfo(VchGrid).CGSTAmt_MultiCurr = TrnVchHead.GridInfo(VchGrid).GSTCGST_AMT
                        TrnVchHead.GridInfo(VchGrid).SGSTAmt_MultiCurr = TrnVchHead.GridInfo(VchGrid).GSTSGST_AMT

                        ' The generic tax amount is zeroed whenever GST data exists, since tax is
                        ' carried in the IGST, CGST and SGST fields.
                        TrnVchHead.GridInfo(VchGrid).TaxAmt = 0
                    End If

                    'Setting GSTValue
                    TrnVchHead.GridInfo(VchGrid).GSTCGST = TrnVchHead.GridInfo(VchGrid).CGSTPer
                    TrnVchHead.GridInfo(VchGrid).GSTSGST = TrnVchHead.GridInfo(VchGrid).SGSTPer
                    TrnVchHead.GridInfo(VchGrid).GSTIGST = TrnVchHead.GridInfo(VchGrid).IGSTPer
                    TrnVchHead.GridInfo(VchGrid).CGSTAmt = TrnVchHead.GridInfo(VchGrid).GSTCGST_AMT
                    TrnVchHead.GridInfo(VchGrid).SGSTAmt = TrnVchHead.GridInfo(VchGrid).GSTSGST_AMT
                    TrnVchHead.GridInfo(VchGrid).IGSTAmt = TrnVchHead.GridInfo(VchGrid).GSTIGST_AMT

                    ' Each item row carries the header currency and rate.
                    TrnVchHead.GridInfo(VchGrid).CurrencyCode = TrnVchHead.CurrencyCode
                    TrnVchHead.GridInfo(VchGrid).CurrencyRate = TrnVchHead.CurrencyRate

                    Dim RSItemDesc As ADODB.Recordset
                    RSItemDesc = New ADODB.Recordset
                    OpenRSList.Add(RSItemDesc)
                    If RSItemDesc.State = 1 Then RSItemDesc.Close()
                    RSItemDesc.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Up to ten description lines come from the ItemDesc row whose SrNo equals
                    ' this row's position plus one; only the first matching row is used.
                    RSItemDesc.Open("Select * From ItemDesc  Where VchCode=" & CLng(RS.Fields("VchCode").Value) & " and SrNo=" & VchGrid + 1, BusyConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockBatchOptimistic, -1)

                    If RSItemDesc.RecordCount > 0 Then
                        TrnVchHead.GridInfo(VchGrid).Desc1 = RSItemDesc.Fields("Desc1").Value
                        TrnVchHead.GridInfo(VchGrid).Desc2 = RSItemDesc.Fields("Desc2").Value
                        TrnVchHead.GridInfo(VchGrid).Desc3 = RSItemDesc.Fields("Desc3").Value
                        TrnVchHead.GridInfo(VchGrid).Desc4 = RSItemDesc.Fields("Desc4").Value
                        TrnVchHead.GridInfo(VchGrid).Desc5 = RSItemDesc.Fields("Desc5").Value
                        TrnVchHead.GridInfo(VchGrid).Desc6 = RSItemDesc.Fields("Desc6").Value
                        TrnVchHead.GridInfo(VchGrid).Desc7 = RSItemDesc.Fields("Desc7").Value
                        TrnVchHead.GridInfo(VchGrid).Desc8 = RSItemDesc.Fields("Desc8").Value
                        TrnVchHead.GridInfo(VchGrid).Desc9 = RSItemDesc.Fields("Desc9").Value
                        TrnVchHead.GridInfo(VchGrid).Desc10 = RSItemDesc.Fields("Desc10").Value
                    End If

                    ' MCCount stays 0, so each item gets exactly one material-center/bin entry;
                    ' MCEx limits the retry at label A to a single pass.
                    Dim MCCount As Integer = 0
                    Dim MCEx As Boolean = False

                    TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef = Nothing
                    ' Resets the entry list to a single element at index 0 before filling it.
                    ReDim Preserve TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(0)
A:
                    TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).SrNo = 1
                    TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).GridSrNo = VchGrid + 1
                    TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).MCCode = TrnVchHead.GridInfo(VchGrid).MatCentCode
                    ' The target bin is the material center's default bin, taken from
                    ' MasterMC2BinDefCode.
                    TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).TargetBin = C_MS.MasterMC2BinDefCode(TrnVchHead.GridInfo(VchGrid).MatCentCode)

                    ' If the material center has no default bin, it is created again from the
                    ' row's MasterCode2, even without item-level material centers. The thread then
                    ' waits three seconds, pumps the UI once and rebuilds the entry from label A.
                    ' After that single retry, a zero bin is accepted.
                    If TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).TargetBin = 0 And MCEx = False Then
                        MCEx = True
                        TrnVchHead.GridInfo(VchGrid).MatCentCode = CreateMasterAuto(CLng(RSTran2.Fields("MasterCode2").Value.ToString()), 11)
                        Threading.Thread.Sleep(3000)
                        My.Application.DoEvents()
                        GoTo A
                    End If
                    ' Source and target bins are the same default bin.
                    TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).Bin = TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).TargetBin

                    ' The bin entry negates again for types 9, 10 and 11, so it carries the source
                    ' sign: a Value1 of -5 gives MainQty 5 on the row and -5 here. Amount,
                    ' discount and net amount follow the same rule.
                    If VchType = 9 Or VchType = 10 Or VchType = 11 Then
                        TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).MainQty = TrnVchHead.GridInfo(VchGrid).MainQtyPlusFreeQty * -1
                        TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).AltQty = TrnVchHead.GridInfo(VchGrid).AltQtyPlusFreeQty * -1
                        TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).SubQty = TrnVchHead.GridInfo(VchGrid).SubQtyPlusFreeQty * -1

                        TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).Amount = TrnVchHead.GridInfo(VchGrid).Amount * -1
                        TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).Discount = TrnVchHead.GridInfo(VchGrid).TotalDiscount * -1
                        TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).NetAmt = TrnVchHead.GridInfo(VchGrid).NetAmt * -1

                    Else
                        TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).MainQty = TrnVchHead.GridInfo(VchGrid).MainQtyPlusFreeQty
                        TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).AltQty = TrnVchHead.GridInfo(VchGrid).AltQtyPlusFreeQty
                        TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).SubQty = TrnVchHead.GridInfo(VchGrid).SubQtyPlusFreeQty

                        TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).Amount = TrnVchHead.GridInfo(VchGrid).Amount
                        TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).Discount = TrnVchHead.GridInfo(VchGrid).TotalDiscount
                        TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).NetAmt = TrnVchHead.GridInfo(VchGrid).NetAmt
                    End If
                    ' Parameter references are reset to one empty entry, then enlarged when
                    ' ItemParamDet has rows for this item.
                    TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).udtItmParameterRef = Nothing
                    ReDim Preserve TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).udtItmParameterRef(0)

                    Dim RSItemParam As ADODB.Recordset
                    RSItemParam = New ADODB.Recordset
                    OpenRSList.Add(RSItemParam)
                    If RSItemParam.State = 1 Then RSItemParam.Close()
                    RSItemParam.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    RSItemParam.Open("Select   * From  ItemParamDet Where VchCode=" & CLng(RS.Fields("VchCode").Value) & " and VchItemSn=" & TrnVchHead.GridInfo(VchGrid).SrNo & " Order By SrNo", BusyConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockBatchOptimistic, -1)
                    If RSItemParam.RecordCount > 0 Then
                        ' ReDim with upper bound RecordCount gives RecordCount + 1 slots; the loop
                        ' fills indices 0 to RecordCount - 1.
                        ReDim Preserve TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).udtItmParameterRef(RSItemParam.RecordCount)
                        Dim ParamCount As Integer = 0
                        Do Until RSItemParam.EOF
                            With TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).udtItmParameterRef(ParamCount)
                                .ItemSrno = VchGrid + 1
                                .Srno = ParamCount + 1
                                .MainQty = RSItemParam.Fields("Value1").Value
                                .AltQty = RSItemParam.Fields("Value2").Value
                                ' Parameter quantities are stored as magnitudes, so -3 and 3 both
                                ' become 3; SubQty then copies the alternate quantity.
                                If .MainQty < 0 Then .MainQty = .MainQty * -1
                                If .AltQty < 0 Then .AltQty = .AltQty * -1
                                .SubQty = .AltQty
                                .ItemCode = TrnVchHead.GridInfo(VchGrid).ItemCode
                                ' MasterCode1 and the target fields take the entry's material
                                ' center and bin, while MasterCode2 and SupplierName take the
                                ' party.
                                .MasterCode1 = TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).MCCode
                                .MasterCode2 = TrnVchHead.Party
                                .SupplierName = TrnVchHead.Party

                                .TargetMcCode = TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).MCCode
                                .BinCode = TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).Bin
                                .TargetBinCode = TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).TargetBin

                                .Para1 = RSItemParam.Fields("C1").Value
                                .Para2 = RSItemParam.Fields("C2").Value
                                .Para3 = RSItemParam.Fields("C3").Value

                                .BCN = RSItemParam.Fields("BCN").Value
                                ' The lot number is the trimmed source voucher number, and both
                                ' tracking fields repeat the BCN.
                                .LotNo = RS.Fields("VchNo").Value.ToString().Trim
                                .TrackingID = .BCN
                                .TrackingNo = .BCN
                                'Accounting
                                .MainPrice = RSItemParam.Fields("D1").Value
                                .AltPrice = RSItemParam.Fields("D2").Value
                                .SubPrice = .AltPrice
                                .ListPrice = .MainPrice
                                ' Amount starts as main quantity times main price but is
                                ' overwritten by D5 a few lines down, so D5 is what gets saved.
                                ' V1, V3 and V5 keep the computed products; for example, 2 at 10.5
                                ' gives V1 21.
                                .Amount = .MainQty * .MainPrice
                                .V1 = .MainQty * .MainPrice
                                .V3 = .AltQty * .AltPrice
                                .V4 = .MainPrice
                                .V5 = .SubQty * .SubPrice
                                ' D3 supplies the MRP and D4 the sale price of the parameter
                                ' entry.
                                .MRP = RSItemParam.Fields("D3").Value
                                .SalePrice1 = RSItemParam.Fields("D4").Value
                                .Amount = RSItemParam.Fields("D5").Value
                                .VchNo = TrnVchHead.Vchno.Trim()

                            End With

                            ParamCount = ParamCount + 1
                            RSItemParam.MoveNext()
                        Loop
                    End If

                    TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).udtItemBatchRef = Nothing
                    ReDim Preserve TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).udtItemBatchRef(0)
                    Dim RSItemBatch As ADODB.Recordset
                    RSItemBatch = New ADODB.Recordset
                    OpenRSList.Add(RSItemBatch)
                    If RSItemBatch.State = 1 Then RSItemBatch.Close()
                    RSItemBatch.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' Batch rows are Tran3 records of RecType 2 for this item position, in SrNo
                    ' order; the array is sized with the same RecordCount upper bound as the
                    ' parameters.
                    RSItemBatch.Open("Select   * From  Tran3  Where RecType=2 and  VchCode=" & CLng(RS.Fields("VchCode").Value) & " and ItemSrNo=" & TrnVchHead.GridInfo(VchGrid).SrNo & " Order By SrNo", BusyConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockBatchOptimistic, -1)
                    If RSItemBatch.RecordCount > 0 Then
                        ReDim Preserve TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).udtItemBatchRef(RSItemBatch.RecordCount)
                        Dim ParamCount As Integer = 0
                        Do Until RSItemBatch.EOF
                            With TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).udtItemBatchRef(ParamCount)
                                .ItemSrno = VchGrid + 1
                                .Srno = ParamCount + 1
                                ' The batch carries the voucher type and the padded voucher
                                ' number; the trimmed number replaces the latter at the end of the
                                ' block.
                                .Vchtype = VchType

                                .VchNo = TrnVchHead.Vchno
                                ' Balance2 supplies every batch price as well as the sale price,
                                ' and Balance3 supplies the MRP.
                                .AltPrice = RSItemBatch.Fields("Balance2").Value
                                .AltQty = RSItemBatch.Fields("Value2").Value
                                .SubPrice = RSItemBatch.Fields("Balance2").Value
                                .SubQty = RSItemBatch.Fields("Value2").Value

                                ' Auto number, discount, drug licences, manufacturer, markup and
                                ' supplier are fixed at zero or empty.
                                .AutoNumber = 0
                                .BatchNo = RSItemBatch.Fields("No").Value.ToString().Trim()
                                .BinCode = TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).Bin
                                .Dated = RSItemBatch.Fields("date").Value
                                .Discount = 0
                                .DrugLic1 = ""
                                .DrugLic2 = ""
                                .ExpDated = RSItemBatch.Fields("Duedate").Value
                                ' Batch quantities keep the source sign, unlike the parameter
                                ' quantities above.
                                .MainQty = RSItemBatch.Fields("Value1").Value
                                .MainPrice = RSItemBatch.Fields("Balance2").Value
                                .ListPrice = RSItemBatch.Fields("Balance2").Value
                                ' GrdAmount is main quantity times price, formatted to three
                                ' decimals; for example, 4 at 2.5 gives "10.000". V1 and V3 to V5
                                ' repeat it.
                                .GrdAmount = FormatNumber((.MainQty * .MainPrice), 3)
                                .GrdPrice = .MainPrice
                                .ManufactureName = 0
                                .Markup = 0
                                .MasterCode2 = TrnVchHead.GridInfo(VchGrid).ItemCode
                                .MasterCode1 = TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).MCCode
                                ' Status 1, 2 and 3 map to new, adjusted and appended batch; any
                                ' other status leaves Method unset.
                                If RSItemBatch.Fields("Status").Value = 1 Then
                                    .Method = "New Batch"
                                ElseIf RSItemBatch.Fields("Status").Value = 2 Then
                                    .Method = "Adj. Batch"
                                ElseIf RSItemBatch.Fields("Status").Value = 3 Then
                                    .Method = "Append Batch"
                                End If

                                ' Manufacturing and expiry dates come straight from the source
                                ' row.
                                .MfgDated = RSItemBatch.Fields("Mfgdate").Value
                                .MRP = RSItemBatch.Fields("Balance3").Value
                                .SalePrice1 = RSItemBatch.Fields("Balance2").Value
                                .Narration = RSItemBatch.Fields("Narration").Value
                                ' Replaces the 1-based position set at the top of the block with
                                ' the source row's own SrNo.
                                .Srno = RSItemBatch.Fields("SrNo").Value
                                .SupplierName = 0
                                .V1 = .GrdAmount
                                .V2 = .SalePrice1
                                .V3 = .GrdAmount
                                .V4 = .GrdAmount
                                .V5 = .GrdAmount
                                .VchNo = TrnVchHead.Vchno.Trim()
                            End With
                            ParamCount = ParamCount + 1
                            RSItemBatch.MoveNext()
                        Loop

                    End If

                    TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).udtItemSRNoRef = Nothing

                    Dim RSItemSerial As ADODB.Recordset
                    RSItemSerial = New ADODB.Recordset
                    OpenRSList.Add(RSItemSerial)
                    If RSItemSerial.State = 1 Then RSItemSerial.Close()
                    RSItemSerial.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    RSItemSerial.Open("Select   * From  ItemSerialNo Where VchCode=" & CLng(RS.Fields("VchCode").Value) & " and VchItemSN=" & TrnVchHead.GridInfo(VchGrid).SrNo & " Order By GridSN", BusyConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockBatchOptimistic, -1)
                    ' Serial entries are sized with ReDim, without Preserve, to upper bound
                    ' RecordCount, so an item with no serial rows still has one default entry at
                    ' index 0.
                    ReDim TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).udtItemSRNoRef(RSItemSerial.RecordCount)
                    ' SrNo is the routine-level counter, reset for each item.
                    SrNo = 0
                    Do Until RSItemSerial.EOF

                        ' Voucher code and type stay 0, and the number starts empty until the
                        ' trimmed voucher number is set at the end of the block.
                        TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).udtItemSRNoRef(SrNo).VchCode = 0
                        TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).udtItemSRNoRef(SrNo).VchType = 0
                        TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).udtItemSRNoRef(SrNo).VchNo = ""

                        ' Each serial entry uses the serial row's own date, with the item,
                        ' material center and bin from the current entry.
                        TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).udtItemSRNoRef(SrNo).Dated = RSItemSerial.Fields("date").Value

                        TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).udtItemSRNoRef(SrNo).ItemCode = TrnVchHead.GridInfo(VchGrid).ItemCode
                        TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).udtItemSRNoRef(SrNo).MCCode = TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).MCCode
                        TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).udtItemSRNoRef(SrNo).BINCode = TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).Bin
                        TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).udtItemSRNoRef(SrNo).VchItemSN = RSItemSerial.Fields("VchItemSN").Value
                        TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).udtItemSRNoRef(SrNo).GridSN = RSItemSerial.Fields("GridSN").Value
                        TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).udtItemSRNoRef(SrNo).MRP = RSItemSerial.Fields("D3").Value
                        TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).udtItemSRNoRef(SrNo).MainAfterDiscount = 0
                        TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).udtItemSRNoRef(SrNo).MainAmount = RSItemSerial.Fields("D1").Value
                        TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).udtItemSRNoRef(SrNo).SerialNum = RSItemSerial.Fields("SerialNo").Value.ToString().Trim

                        ' The unit fields receive the serial row's Value1 and Value2 quantities,
                        ' and the sub field mirrors the alternate one.
                        TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).udtItemSRNoRef(SrNo).MainUnit = RSItemSerial.Fields("Value1").Value
                        TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).udtItemSRNoRef(SrNo).AltUnit = RSItemSerial.Fields("Value2").Value
                        TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).udtItemSRNoRef(SrNo).SubUnit = RSItemSerial.Fields("Value2").Value

                        'Accounting
                        TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).udtItemSRNoRef(SrNo).MainPrice = RSItemSerial.Fields("D1").Value
                        ' D1 is the main price and main amount and also fills v1 and v5; D2
                        ' supplies the alternate and sub prices.
                        TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).udtItemSRNoRef(SrNo).AltPrice = RSItemSerial.Fields("D2").Value
                        TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).udtItemSRNoRef(SrNo).SubPrice = RSItemSerial.Fields("D2").Value
                        TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).udtItemSRNoRef(SrNo).v1 = RSItemSerial.Fields("D1").Value
                        TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).udtItemSRNoRef(SrNo).v5 = RSItemSerial.Fields("D1").Value

                        TrnVchHead.GridInfo(VchGrid).udtVchItemMCBinRef(MCCount).udtItemSRNoRef(SrNo).VchNo = TrnVchHead.Vchno.Trim()

                        SrNo = SrNo + 1
                        RSItemSerial.MoveNext()
                    Loop
                    ' The five per-item recordsets are closed on each pass. They stay in
                    ' OpenRSList, but Finally closes only those whose State is still 1, so none is
                    ' closed twice.
                    RSItemGST.Close() : RSItemDesc.Close() : RSItemParam.Close() : RSItemBatch.Close() : RSItemSerial.Close()
                    VchGrid = VchGrid + 1
                    RSTran2.MoveNext()
                End While

                ' With no item rows, GridBSLast becomes True and the regeneration after saving is
                ' skipped.
                Dim GridBSLast As Boolean = False
                If VchGrid = 0 Then GridBSLast = True

                ' RSTran2 is reopened for RecType 3 rows, the bill sundries, in SrNo order, and
                ' VchGrid restarts at 0 for GridBSInfo.
                If RSTran2.State = 1 Then RSTran2.Close()
                RSTran2.Open("Select * From Tran2  Where RecType In (3) and VchCode=" & CLng(RS.Fields("VchCode").Value) & " Order by Srno", BusyConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockBatchOptimistic, -1)
                VchGrid = 0
                While Not RSTran2.EOF
                    ' The sundry name is kept for the error message; unlike items, a missing bill
                    ' sundry master is never auto-created.
                    TrnVchHead.GridBSInfo(VchGrid).SrNo = VchGrid + 1
                    TrnVchHead.GridBSInfo(VchGrid).BSundryName = BusyMasterCode2Name(RSTran2.Fields("MasterCode1").Value.ToString())
                    TrnVchHead.GridBSInfo(VchGrid).BSCode = C_MS.MasterName2Code(TrnVchHead.GridBSInfo(VchGrid).BSundryName, 9, 0)
                    ' Value3 is the sundry amount, V1 repeats it, V2 is 0, and currency code and
                    ' rate follow the header.
                    TrnVchHead.GridBSInfo(VchGrid).Amount = RSTran2.Fields("Value3").Value.ToString()
                    TrnVchHead.GridBSInfo(VchGrid).V1 = TrnVchHead.GridBSInfo(VchGrid).Amount
                    TrnVchHead.GridBSInfo(VchGrid).V2 = 0
                    TrnVchHead.GridBSInfo(VchGrid).BS_MultiCurrency = TrnVchHead.GridBSInfo(VchGrid).Amount
                    TrnVchHead.GridBSInfo(VchGrid).BS_CurrCode = TrnVchHead.CurrencyCode
                    TrnVchHead.GridBSInfo(VchGrid).BS_CurrRate = TrnVchHead.CurrencyRate

                    If TrnVchHead.GridBSInfo(VchGrid).BSCode = 0 Then
                        errorStr = "Bill Sundry Master Not Found At SrNo " & (VchGrid + 1) & " (Name : " & BusyMasterCode2Name(RSTran2.Fields("MasterCode1").Value.ToString()) & ")"
                        GoTo err_Path2
                    End If
                    ' The bill sundry master's settings decide which ledger heads the amount side
                    ' and the party side post to.
                    MstAddonInfo = C_Addon.LoadBSundryMaster(TrnVchHead.GridBSInfo(VchGrid).BSCode)

                    ' For sale-side types 9, 11, 12 and 3, a specific sale head is used only when
                    ' the sundry is not adjusted into the amount and has a specific head set;
                    ' adjusted sundries post to 0. Purchase-side types 2, 8 and 6 apply the same
                    ' test to the purchase settings, and other types leave 0.
                    Dim SaleAdjustInAmt As Long = 0
                    Dim SalePartyAdjustInAmt As Long = 0

                    If VchType = 9 Or VchType = 11 Or VchType = 12 Or VchType = 3 Then
                        If MstAddonInfo.SaleAdjustInAmt = False And MstAddonInfo.SaleSpcAccHere = True Then
                            SaleAdjustInAmt = MstAddonInfo.SaleAccHeadPost
                        ElseIf MstAddonInfo.SaleAdjustInAmt = True Then
                            SaleAdjustInAmt = 0
                        End If
                    ElseIf VchType = 2 Or VchType = 8 Or VchType = 6 Then
                        If MstAddonInfo.PurSpcAccHere = True Then
                            If MstAddonInfo.PurAdjustInAmt = False Then
                                SaleAdjustInAmt = MstAddonInfo.PurAccHeadPost
                            ElseIf MstAddonInfo.PurAdjustInAmt = True Then
                                SaleAdjustInAmt = 0
                            End If
                        End If
                    End If

                    ' The party head follows the same pattern, but its purchase-side list is 2,
                    ' 27, 8 and 10 rather than the account head's list.
                    If VchType = 9 Or VchType = 11 Or VchType = 12 Or VchType = 3 Then
                        If MstAddonInfo.SaleAdjustPartyAmt = False And MstAddonInfo.SaleSpcPartyHere = True Then
                            SalePartyAdjustInAmt = MstAddonInfo.SalePartyHeadPost
                        ElseIf MstAddonInfo.SaleAdjustPartyAmt = True Then
                            SalePartyAdjustInAmt = 0
                        End If
                    ElseIf VchType = 2 Or VchType = 27 Or VchType = 8 Or VchType = 10 Then
                        If MstAddonInfo.PurAdjustPartyAmt = False And MstAddonInfo.PurSpcPartyHere = True Then
                            SalePartyAdjustInAmt = MstAddonInfo.PurPartyHeadPost
                        ElseIf MstAddonInfo.PurAdjustPartyAmt = True Then
                            SalePartyAdjustInAmt = 0
                        End If
                    End If

                    ' Value2 is the calculation mode and Value1 the percentage; type and fed-as
                    ' come from the master, and each sundry is marked as effective.
                    TrnVchHead.GridBSInfo(VchGrid).Calculate = RSTran2.Fields("Value2").Value.ToString()
                    TrnVchHead.GridBSInfo(VchGrid).Percentage = RSTran2.Fields("Value1").Value.ToString()
                    TrnVchHead.GridBSInfo(VchGrid).BSType = MstAddonInfo.Type

                    TrnVchHead.GridBSInfo(VchGrid).BSPerRs = MstAddonInfo.BSFedAs
                    TrnVchHead.GridBSInfo(VchGrid).AccountPost = SaleAdjustInAmt
                    TrnVchHead.GridBSInfo(VchGrid).AccountPartyPost = SalePartyAdjustInAmt
                    TrnVchHead.GridBSInfo(VchGrid).BS_NonAffectiveNature = 1 '1 For Effective

                    VchGrid = VchGrid + 1
                    RSTran2.MoveNext()
                End While


                ' Payment settlement comes from the voucher's PosDet row.
                Dim RSPosDet As ADODB.Recordset
                RSPosDet = New ADODB.Recordset
                OpenRSList.Add(RSPosDet)
                RSPosDet.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' Settlement uses the first PosDet row, if any. Each account is looked up by name
                ' as master type 2 with no auto-creation, so an unmatched account stays 0 without
                ' stopping the import.
                RSPosDet.Open("Select   * From PosDet Where VchCode=" & CLng(RS.Fields("VchCode").Value) & "   ", BusyConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockBatchOptimistic, -1)
                If RSPosDet.RecordCount > 0 Then
                    TrnVchHead.EnableSettlement = True
                    TrnVchHead.udtVchSettlementDet.AccountCash = C_MS.MasterName2Code(BusyMasterCode2Name(RSPosDet.Fields("CashAccCode").Value), 2, 0)
                    TrnVchHead.udtVchSettlementDet.AccountCard1 = C_MS.MasterName2Code(BusyMasterCode2Name(RSPosDet.Fields("CCAccCode1").Value), 2, 0)
                    TrnVchHead.udtVchSettlementDet.AccountCard2 = C_MS.MasterName2Code(BusyMasterCode2Name(RSPosDet.Fields("CCAccCode2").Value), 2, 0)
                    TrnVchHead.udtVchSettlementDet.AccountCard3 = C_MS.MasterName2Code(BusyMasterCode2Name(RSPosDet.Fields("CCAccCode3").Value), 2, 0)
                    TrnVchHead.udtVchSettlementDet.AccountCheque = C_MS.MasterName2Code(BusyMasterCode2Name(RSPosDet.Fields("ChequeAccCode").Value), 2, 0)
                    ' The party side of the settlement is always the voucher party.
                    TrnVchHead.udtVchSettlementDet.AccountParty = TrnVchHead.Party

                    TrnVchHead.udtVchSettlementDet.AmtCash = CDbl(RSPosDet.Fields("CashAmt").Value)
                    TrnVchHead.udtVchSettlementDet.AmtCard1 = CDbl(RSPosDet.Fields("CCAmt1").Value)
                    TrnVchHead.udtVchSettlementDet.AmtCard2 = CDbl(RSPosDet.Fields("CCAmt2").Value)
                    TrnVchHead.udtVchSettlementDet.AmtCard3 = CDbl(RSPosDet.Fields("CCAmt3").Value)
                    TrnVchHead.udtVchSettlementDet.AmtCheque = CDbl(RSPosDet.Fields("ChequeAmt").Value)
                    ' PosDet keeps no party part, as it keeps no party narration below.
                    TrnVchHead.udtVchSettlementDet.AmtParty = 0

                    ' Narrations are converted with CStr, and the party narration stays empty.
                    TrnVchHead.udtVchSettlementDet.NarrCash = CStr(RSPosDet.Fields("Cashnarr").Value)
                    TrnVchHead.udtVchSettlementDet.NarrCard1 = CStr(RSPosDet.Fields("CCnarr1").Value)
                    TrnVchHead.udtVchSettlementDet.NarrCard2 = CStr(RSPosDet.Fields("CCnarr2").Value)
                    TrnVchHead.udtVchSettlementDet.NarrCard3 = CStr(RSPosDet.Fields("CCnarr3").Value)
                    TrnVchHead.udtVchSettlementDet.NarrCheque = CStr(RSPosDet.Fields("Chequenarr").Value)
                    TrnVchHead.udtVchSettlementDet.NarrParty = ""
                Else
                    ' With no PosDet row, settlement is switched off.
                    TrnVchHead.EnableSettlement = False
                End If

                Dim RSPartyRefTotals As ADODB.Recordset
                RSPartyRefTotals = New ADODB.Recordset
                OpenRSList.Add(RSPartyRefTotals)
                Dim RSPartyRefs As ADODB.Recordset
                RSPartyRefs = New ADODB.Recordset
                OpenRSList.Add(RSPartyRefs)
                Dim VchAcc As Integer = 0
                Dim VchBillByAcc As Integer = 0
                RSPartyRefTotals.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' Gives one row per party with the sum of its Tran3 RecType 1 amounts; each party
                ' that passes the checks below gets one GridAccInfo entry listing its individual
                ' references.
                RSPartyRefTotals.Open("Select MasterCode1,Sum(Value1) as Amt From Tran3 Where RecType=1  and   VchCode=" & CLng(RS.Fields("VchCode").Value) & "  Group BY MasterCode1   ", BusyConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockBatchOptimistic, -1)
                ' ReDim with upper bound -1 leaves GridAccInfo as an empty array, so a voucher
                ' with no qualifying party saves no account rows.
                ReDim Preserve TrnVchHead.GridAccInfo(-1)
                Do Until RSPartyRefTotals.EOF

                    ' The party is created if missing, whatever the import type, and a zero result
                    ' skips it.
                    Dim PartyM = CreateMasterAuto(CLng(RSPartyRefTotals.Fields("MasterCode1").Value.ToString()), 2)
                    If PartyM > 0 Then
                        ' Only parties with bill-by-bill enabled whose parent group passes
                        ' IsDebtorCredtor are kept; the rest jump to NXTCode without taking a
                        ' slot, so GridAccInfo stays dense.
                        If IsBillByBillEnable(PartyM) = True Then

                            'Skipping Non-sundry Party While BillByBill Posting'
                            If IsDebtorCredtor(C_MS.MasterCode2ParGrpCode(PartyM)) = False Then GoTo NXTCode

                            ' Grows the array by one slot for each kept party, preserving the
                            ' earlier entries.
                            ReDim Preserve TrnVchHead.GridAccInfo(VchAcc)
                            TrnVchHead.GridAccInfo(VchAcc).SrNo = VchAcc + 1
                            TrnVchHead.GridAccInfo(VchAcc).SeriesCode = TrnVchHead.SeriesCode
                            TrnVchHead.GridAccInfo(VchAcc).VchType = TrnVchHead.VchType
                            TrnVchHead.GridAccInfo(VchAcc).VchDate = TrnVchHead.VchDate
                            TrnVchHead.GridAccInfo(VchAcc).VchCode = TrnVchHead.VchCode
                            TrnVchHead.GridAccInfo(VchAcc).Vchno = TrnVchHead.Vchno
                            TrnVchHead.GridAccInfo(VchAcc).Mastercode1 = PartyM

                            ' Splits the signed total into columns. A total of -1500 gives V1
                            ' 1500, V2 0, V3 -1500, V6 1500, V7 0 and V8 -1500; a total of 800
                            ' gives V1 0, V2 800, V3 800, V6 0, V7 800 and V8 800. V5 is 1 either
                            ' way.
                            If RSPartyRefTotals.Fields("amt").Value < 0 Then
                                TrnVchHead.GridAccInfo(VchAcc).V1 = RSPartyRefTotals.Fields("amt").Value * -1
                                TrnVchHead.GridAccInfo(VchAcc).V2 = 0
                                TrnVchHead.GridAccInfo(VchAcc).V3 = RSPartyRefTotals.Fields("amt").Value
                                TrnVchHead.GridAccInfo(VchAcc).V5 = 1
                                TrnVchHead.GridAccInfo(VchAcc).V6 = RSPartyRefTotals.Fields("amt").Value * -1
                                TrnVchHead.GridAccInfo(VchAcc).V7 = 0
                                TrnVchHead.GridAccInfo(VchAcc).V8 = RSPartyRefTotals.Fields("amt").Value

                            Else
                                TrnVchHead.GridAccInfo(VchAcc).V1 = 0
                                TrnVchHead.GridAccInfo(VchAcc).V2 = RSPartyRefTotals.Fields("amt").Value
                                TrnVchHead.GridAccInfo(VchAcc).V3 = RSPartyRefTotals.Fields("amt").Value
                                TrnVchHead.GridAccInfo(VchAcc).V5 = 1
                                TrnVchHead.GridAccInfo(VchAcc).V6 = 0
                                TrnVchHead.GridAccInfo(VchAcc).V7 = RSPartyRefTotals.Fields("amt").Value
                                TrnVchHead.GridAccInfo(VchAcc).V8 = RSPartyRefTotals.Fields("amt").Value
                            End If
                            '*****************************************'
                            'Referencing Using Tran3 By Modulation'
                            '*****************************************'
                            ReDim TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(-1)

                            ' One recordset is reused for each party, so it is closed before
                            ' reopening.
                            If RSPartyRefs.State = 1 Then RSPartyRefs.Close()
                            RSPartyRefs.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                            ' Reads this party's references in ItemSrNo, then SrNo order; the
                            ' reference array is then sized exactly to the row count.
                            RSPartyRefs.Open("Select *,(Select Top 1 Master1.CM3 From Master1 Where Master1.Code=Tran3.MasterCode1) as BrkCode From Tran3 Where RecType=1  and   VchCode=" & CLng(RS.Fields("VchCode").Value) & "  and   MasterCode1=" & CLng(RSPartyRefTotals.Fields("MasterCode1").Value) & "  Order BY ItemSrNo,SrNo   ", BusyConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockBatchOptimistic, -1)
                            If RSPartyRefs.RecordCount > 0 Then
                                ReDim TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(RSPartyRefs.RecordCount - 1)
                                VchBillByAcc = 0
                                Do Until RSPartyRefs.EOF
                                    TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).SrNo = VchBillByAcc + 1
                                    TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).MasterCode = PartyM

                                    TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).RefNo = RSPartyRefs.Fields("No").Value.ToString().Trim

                                    ' Method 1 means a new reference and 2 an adjustment; anything
                                    ' else, including a blank that Val turns into 0, becomes an
                                    ' append. RefCode is 0 in every case.
                                    If Val(RSPartyRefs.Fields("Method").Value.ToString()) = 1 Then
                                        TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).Method = "New Ref."
                                        TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).RefCode = 0
                                    ElseIf Val(RSPartyRefs.Fields("Method").Value.ToString()) = 2 Then
                                        TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).Method = "Adj. Ref."
                                        TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).RefCode = 0
                                    Else
                                        TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).Method = "Append Ref."
                                        TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).RefCode = 0
                                    End If

                                    TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).Dated = RSPartyRefs.Fields("Date").Value
                                    ' The amount is the negated Value1. A Value1 of -200 gives
                                    ' 200, debit nature 1 and DebitAmt 200; a Value1 of 300 gives
                                    ' -300, credit nature 2 and CreditAmt 300. Zero falls into the
                                    ' credit branch with CreditAmt 0.
                                    TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).Amount = RSPartyRefs.Fields("Value1").Value * -1
                                    If TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).Amount > 0 Then
                                        TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).DC_Nature = 1
                                        TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).DebitAmt = TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).Amount
                                    Else

                                        TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).DC_Nature = 2
                                        TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).CreditAmt = TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).Amount * -1
                                    End If
                                    ' The original bill amount is NewrefAmount made positive; when
                                    ' that is 0, it falls back to whichever of the debit or credit
                                    ' amount was just set.
                                    TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).OrgnalBillAmt = RSPartyRefs.Fields("NewrefAmount").Value
                                    If TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).OrgnalBillAmt < 0 Then
                                        TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).OrgnalBillAmt = TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).OrgnalBillAmt * -1
                                    End If

                                    If TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).OrgnalBillAmt = 0 And TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).DebitAmt > 0 Then
                                        TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).OrgnalBillAmt = TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).DebitAmt
                                    End If
                                    If TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).OrgnalBillAmt = 0 And TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).CreditAmt > 0 Then
                                        TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).OrgnalBillAmt = TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).CreditAmt
                                    End If
                                    ' Each reference keeps its source due date; multi-currency
                                    ' fields are zeroed.
                                    TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).DueDate = RSPartyRefs.Fields("DueDate").Value
                                    TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).MultiCur = 0
                                    TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).MiltiCurrAmt = 0
                                    ' Each reference is placed in the reference group master named
                                    ' "Default", master type 115.
                                    TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).RefGrp = C_MS.MasterName2Code("Default", 115, 0)
                                    TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).Narration = RSPartyRefs.Fields("Narration").Value.ToString()
                                    TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).AccountRow = 0
                                    TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).MultiCurrSrno = 0
                                    ' DefaultAmtRS and DefCurrencyAmt keep the raw signed Value1,
                                    ' unlike Amount.
                                    TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).DefaultAmtRS = RSPartyRefs.Fields("Value1").Value
                                    TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).CurrencyCode = TrnVchHead.CurrencyCode
                                    TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).CurrencyRate = TrnVchHead.CurrencyRate
                                    TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).DefCurrencyAmt = CDbl(RSPartyRefs.Fields("Value1").Value)
                                    ' Only the header's first salesman is carried over, and it is
                                    ' enabled when its code is positive.
                                    TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).SaleMan1 = TrnVchHead.udtSalesman.SalesmanName1
                                    TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).SaleMan2 = 0
                                    TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).SaleMan3 = 0
                                    TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).SaleManEnable1 = False
                                    TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).SaleManEnable2 = False
                                    TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).SaleManEnable3 = False
                                    If TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).SaleMan1 > 0 Then
                                        TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).SaleManEnable1 = True
                                    End If

                                    ' The reference's Nepali date follows its own Tran3 date,
                                    ' while the fiscal-year label matches the header's.
                                    TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).NepaliDate = ""
                                    TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).NepaliFY = ""
                                    TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).NepaliDate = SetRomanDate_2_NepaliDate(RSPartyRefs.Fields("Date").Value)
                                    TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).NepaliFY = Year(CompInfo.FYBegin) & "-" & (Year(CompInfo.FYBegin) + 1)
                                    TrnVchHead.GridAccInfo(VchAcc).udtAccountRef_New(VchBillByAcc).RomanDated = RSPartyRefs.Fields("Date").Value

                                    VchBillByAcc = VchBillByAcc + 1
                                    RSPartyRefs.MoveNext()
                                Loop
                            End If
                            '*****************************************'
                            VchAcc = VchAcc + 1
                        End If
                        '*****************************************'
                    End If
NXTCode:
                    RSPartyRefTotals.MoveNext()
                Loop
                ' The books-from date of the company is passed to SaveInvVoucher.
                Dim tmpbookdate As Date

                ' Progress(Of Integer) forwards each reported value to UpdateProgress.
                Dim processor = New Progress(Of Integer)(AddressOf UpdateProgress)


                tmpbookdate = CompInfo.BooksFrom


                lblVchDetails.Text = lblVchDetails.Tag & " Saving Voucher"
                Application.DoEvents()


                ' SaveInvVoucher stores the finished header and grids and returns the new voucher
                ' code, which the regeneration step below uses.
                NewVchCode = VchTranInv.SaveInvVoucher(TrnVchHead, VchType, processor, TrnVchHead.VchCode, "", tmpbookdate, False, False, Date.MinValue)

                ' Regeneration through AfterSaveRegenerate runs only when the voucher had item
                ' rows.
                If Not GridBSLast Then
                    lblVchDetails.Text = lblVchDetails.Tag & " Regenerate Voucher"
                    Application.DoEvents()
                    C_Addon.AfterSaveRegenerate(NewVchCode, VchType, TrnVchHead)
                End If
                ' Copies Stamp into D1 on the source Tran1 row; because this runs after
                ' SaveInvVoucher, an exception during the save leaves the source row unchanged.
                BusyConn.Execute("Update Tran1  Set D1=Stamp Where VchCode=" & CLng(RS.Fields("VchCode").Value))

                ' Success goes to the same three logs used for failures; Exit Sub then skips
                ' err_Path2, and Finally still closes the recordsets.
                SaveLog(P_VchName, TrnVchHead.VchDate, TrnVchHead.Vchno, "Voucher Save Successfully !")
                SaveErrorToErrorLogFile(CurrentRunningPosition, Trim(RS.Fields("VchNo").Value), Trim(RS.Fields("Date").Value), "Voucher Save Successfully !", "")
                SaveTextFile("Error", "Saved Successfully")

                Exit Sub
            Catch ex As Exception
                ' Exceptions are logged with GetErrorDetails and with the full exception text; the
                ' file log takes the number and date from the source row, while SaveLog uses the
                ' padded header number.
                SaveErrorToErrorLogFile(CurrentRunningPosition, Trim(RS.Fields("VchNo").Value), Trim(RS.Fields("Date").Value), GetErrorDetails(ex), "")
                SaveTextFile("Error", "Saving Error1 " & ex.ToString)
                SaveLog(P_VchName, TrnVchHead.VchDate, TrnVchHead.Vchno, GetErrorDetails(ex))
            Finally
                ' Runs on every exit from the Try, including Exit Sub, the quit path and jumps to
                ' err_Path2; only recordsets still open, with State 1, are closed.
                For Each OpenedRS As ADODB.Recordset In OpenRSList
                    If OpenedRS.State = 1 Then OpenedRS.Close()
                Next
            End Try
            ' Reached after the Catch; leaving here keeps a handled exception from also being
            ' logged as a validation failure.
            Exit Sub


' Validation failures arrive here after Finally has closed the recordsets; errorStr names the
' missing master, and the three logs record it with the source voucher number and date.
err_Path2:
            SaveErrorToErrorLogFile(CurrentRunningPosition, Trim(RS.Fields("VchNo").Value), Trim(RS.Fields("Date").Value), errorStr, "")
            SaveTextFile("Error", "Saving Error2 " & errorStr)
            SaveLog(P_VchName, TrnVchHead.VchDate, TrnVchHead.Vchno, errorStr)


        End Sub
#End Region

    End Class
End Namespace
