' Copies master records from the database reached through BusyConn into the target database,
' saving each one through the MasterConfig instance and creating first any parent or linked master
' it refers to. CreateMasterAuto (by source code) and CreateMasterGeneralAuto (by bare name) are
' the entry points: each looks the name up in the target and, only when it is absent, goes through
' InitMasterUdt or InitMasterGeneralUdt to the Add routine for that master type. Each Add routine
' fills one MasterConfig record and resolves every code the record refers to by calling
' CreateMasterAuto again, so one call can build a whole chain of masters from the bottom up. It
' then saves the record and reports the result through SaveLog. The module fields
' Last_Master_Created, LastMasterStatus, ModifyExistingMaster, UDT_LogArray and UDT_Row are shared
' by these nested calls and carry state between them.
Imports GALRAZO

Namespace BusyToDollar
Module MasterCreateModule
    ''' <summary>
    ''' Saves every master through its Set... methods and supplies AfterSaveMasterCode, which
    ''' InitMasterUdt and InitMasterGeneralUdt read after the Add routine has logged "Saved".
    ''' Because it is a module field, the same instance serves every nested creation.
    ''' </summary>
    Dim C_MC As New MasterConfig
    Dim InValMSG As String
    Public C_EQ As New ExecuteQuery
    ''' <summary>
    ''' Looks masters up in the target by name and type (MasterName2Code) and gives a material
    ''' centre's default bin (MasterMC2BinDefCode). A result of 0 is treated everywhere in this
    ''' module as "not found".
    ''' </summary>
    Dim C_MS As New MasterService
    Public C_NMS As New NewMasterService
    Public C_Addon As New ExternalVoucherUDT
    ''' <summary>
    ''' Holds the value returned by CreateMasterAuto and CreateMasterGeneralAuto: either the code
    ''' found by the name lookup, or the code InitMasterUdt/InitMasterGeneralUdt set once the Add
    ''' routine has finished. A value of 0 means nothing was found or saved.
    ''' </summary>
    Public Last_Master_Created As Long
    ''' <summary>
    ''' When True, Add routines first store in ObjMaster.MasterCode the target code found by name,
    ''' and that code then goes to the Set method with the record. Most routines still skip the
    ''' build when the code is from 1 to 4999. AddBillSundry instead reloads the stored record, and
    ''' AddAccountMastrer always builds and saves.
    ''' </summary>
    Public ModifyExistingMaster As Boolean
    ''' <summary>
    ''' Holds one fixed-width text line per SaveLog call, written at index UDT_Row. SaveStrInArray
    ''' only writes into slots that already exist and never resizes the array.
    ''' </summary>
    Public UDT_LogArray As String()
    ''' <summary>
    ''' Next free index in UDT_LogArray; it goes up by one for each logged master.
    ''' </summary>
    Public UDT_Row As Long

    ''' <summary>
    ''' Only its bill-by-bill setting is read here, in IsDebtorCredtor:
    ''' MaintainNonPartyAccBillByBill = True lets every account receive opening bill references,
    ''' whatever its group.
    ''' </summary>
    Public UdtActConfig As New ConfigurationInfo.udtAccountConfiguration
    Public UdtGStConfig As New ConfigurationInfo.udtGSTInfoConfiguration
    Public UdtInvConfig As New ConfigurationInfo.udtInventoryConfiguration

    ''' <summary>
    ''' Holds the status of the most recent SaveLog call; an empty status is stored as "Blank".
    ''' InitMasterUdt and InitMasterGeneralUdt clear it to "" before their Add routine.
    ''' </summary>
    Public LastMasterStatus As String
    Public CurrentRunningPosition As Long

    ''' <summary>
    ''' Returns the target code for a source master code, creating the master if needed. A source
    ''' code of 0 returns 0 at once, so an empty reference field (for example an item whose CM9
    ''' vendor is 0) never creates anything. The target is searched by name first, and the Master1
    ''' row is read and passed to InitMasterUdt only when that search finds nothing. Add routines
    ''' call back into this function for groups, units, accounts and similar links, so item → item
    ''' group → parent group is built in a single call.
    ''' </summary>
    Public Function CreateMasterAuto(ByVal P_MastCode As Long, ByVal P_MasterType As Integer) As Long

        ' Errors anywhere below resume at the next statement of this function, including errors
        ' raised inside InitMasterUdt and the Add routines it reaches, so no exception reaches the
        ' caller.
        On Error Resume Next
        Dim MasterName As String
        Dim RS As ADODB.Recordset
        If P_MastCode = 0 Then
            CreateMasterAuto = P_MastCode
            Exit Function
        End If
        RS = New ADODB.Recordset
        ' Masters are matched across the two databases by name and type, not by code. The source
        ' code is turned into its source name, and that name is looked up among target masters of
        ' the same type.
        MasterName = BusyMasterCode2Name(P_MastCode)
        ' A positive code means the master already exists in the target, so nothing is read or
        ' created. For example, an item group that is already present returns its target code
        ' immediately.
        Last_Master_Created = C_MS.MasterName2Code(MasterName, P_MasterType)
        If Last_Master_Created > 0 Then
            CreateMasterAuto = Last_Master_Created
            Exit Function
        End If
        ' A client-side cursor makes RecordCount hold the real row count, and the zero test just
        ' below depends on that.
        RS.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        ' The filter uses both code and MasterType, so a code passed with the wrong type finds no
        ' row and the function returns 0.
        RS.Open("Select * From Master1  Where   Code=" & P_MastCode & " and MasterType=" & P_MasterType, BusyConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
        If RS.RecordCount = 0 Then
            CreateMasterAuto = 0
            RS.Close()
            Exit Function
        End If
        ' The row's own MasterType, equal to P_MasterType because of the filter, chooses the Add
        ' routine. InitMasterUdt leaves the final code in Last_Master_Created, which is returned
        ' below.
        InitMasterUdt(RS("MasterType").Value, RS)
        RS.Close()
        CreateMasterAuto = Last_Master_Created

    End Function

    ''' <summary>
    ''' Works like CreateMasterAuto for masters known only by name. An empty name returns 0. Only
    ''' types 108 and 70 are created; for any other missing type nothing is created and 0 is
    ''' returned.
    ''' </summary>
    Public Function CreateMasterGeneralAuto(ByVal P_MastName As String, ByVal P_MasterType As Integer) As Long

        ' Errors resume at the next statement, so this function hands back Last_Master_Created
        ' instead of raising an exception.
        On Error Resume Next
        Dim RS As ADODB.Recordset
        If P_MastName = "" Then
            CreateMasterGeneralAuto = 0
            Exit Function
        End If
        RS = New ADODB.Recordset
        ' The name is used exactly as given, so it must match the stored target name for this
        ' lookup to hit. AddAccountMastrer passes its Transport and C4 address fields here
        ' unchanged.
        Last_Master_Created = C_MS.MasterName2Code(P_MastName, P_MasterType)
        If Last_Master_Created > 0 Then
            CreateMasterGeneralAuto = Last_Master_Created
            Exit Function
        End If
        ' The type reaches InitMasterGeneralUdt as a String parameter; its Select Case compares it
        ' with 108 and 70, and any other type creates nothing and leaves the result 0.
        InitMasterGeneralUdt(P_MastName, P_MasterType)
        CreateMasterGeneralAuto = Last_Master_Created

    End Function

    ''' <summary>
    ''' Sends one source row to the Add routine for its master type. The result and the status are
    ''' reset first, so a routine that exits early, or a type with no Case here, leaves
    ''' LastMasterStatus empty and the result 0. Types 13 and 14 share AddSaleType, which then
    ''' chooses sale or purchase from the row's own MasterType.
    ''' </summary>
    Public Sub InitMasterUdt(ByVal P_MasterType As String, ByVal RS As ADODB.Recordset)
        Last_Master_Created = 0
        LastMasterStatus = ""
        Select Case P_MasterType
            Case 1
                AddAccountGroup(RS)
            Case 2
                AddAccountMastrer(RS)
            Case 5
                AddItemGroup(RS)
            Case 6
                AddItemMaster(RS)
            Case 8
                AddItemUnit(RS)
            Case 9
                AddBillSundry(RS)
            Case 10
                AddMaterialCenterGroup(RS)
            Case 11
                AddMaterialCenter(RS)
            Case 13, 14
                AddSaleType(RS)
            Case 15
                AddBomMaster(RS)
            Case 19
                AddSalesMan(RS)
            Case 25
                AddTaxCategory(RS)
        End Select
        ' Read the new code from C_MC after the Add routine returns, not from Last_Master_Created.
        ' The parents that routine creates through CreateMasterAuto overwrite that shared field on
        ' the way. The routine's own SaveLog comes last, so unless it logged "Saved" (a skipped
        ' master logs nothing, one without its group logs why) nothing was saved and the code is 0.
        Last_Master_Created = IIf(LastMasterStatus = "Saved", C_MC.AfterSaveMasterCode, 0)
    End Sub

    ''' <summary>
    ''' Follows the same reset, dispatch and read pattern as InitMasterUdt, for masters that exist
    ''' only as a name. Type 108 becomes a bank entry and type 70 a transport entry through
    ''' AddGeneralMaster; the third argument is only the label written to the log.
    ''' </summary>
    Public Sub InitMasterGeneralUdt(ByVal P_MastName As String, ByVal P_MasterType As String)
        Last_Master_Created = 0
        LastMasterStatus = ""
        Select Case P_MasterType
            Case 108
                AddGeneralMaster(P_MastName, P_MasterType, "Bank")
            Case 70
                AddGeneralMaster(P_MastName, P_MasterType, "Transport")
        End Select
        Last_Master_Created = IIf(LastMasterStatus = "Saved", C_MC.AfterSaveMasterCode, 0)
    End Sub

#Region "Various Masters Creation Routine"

    ''' <summary>
    ''' Creates one account group. Its ParentGrp is resolved first through CreateMasterAuto with
    ''' type 1, so the whole chain of parents up to a primary group exists in the target before this
    ''' group is saved.
    ''' </summary>
    Public Sub AddAccountGroup(ByVal P_RS As ADODB.Recordset)

        Dim Status As String
        Dim ObjMaster As New MasterConfig.udtMasterAccGrp
        If ModifyExistingMaster = True Then
            ObjMaster.MasterCode = DollarMasterName2Code(P_RS.Fields("Name").Value, P_RS.Fields("MasterType").Value)
        End If
        ' Both modes skip any master whose target code is from 1 to 4999: modify mode through this
        ' empty Then branch, create mode through the early Exit Sub below. A skip saves and logs
        ' nothing, so LastMasterStatus stays empty and InitMasterUdt returns 0.
        If ObjMaster.MasterCode > 0 And ObjMaster.MasterCode < 5000 Then
        Else
            If ModifyExistingMaster = False Then
                Dim MCode As Long
                MCode = DollarMasterName2Code(P_RS.Fields("Name").Value, P_RS.Fields("MasterType").Value)
                If MCode > 0 And MCode < 5000 Then
                    Exit Sub
                End If
            End If
            With P_RS
                ObjMaster.Name = .Fields("Name").Value
                ObjMaster.AliasName = .Fields("Alias").Value
                ' ParentGrp 0 marks a primary group. Any other value is a source code, so the
                ' parent is found or created first and its target code is stored in UnderGrp; a
                ' source parent with code 12 is stored under whatever code the target gives it.
                If .Fields("ParentGrp").Value = 0 Then
                    ObjMaster.PrimaryGrp = True
                    ObjMaster.UnderGrp = 0
                Else
                    ObjMaster.PrimaryGrp = False
                    ObjMaster.UnderGrp = CreateMasterAuto(.Fields("ParentGrp").Value, 1)
                End If
                ' The text returned by SetAccountGrpMaster is logged unchanged. Only the exact
                ' text "Saved" counts as success when InitMasterUdt reads AfterSaveMasterCode.
                Status = C_MC.SetAccountGrpMaster(ObjMaster, DollarUserName)
                SaveLog("Account Group", ObjMaster.Name, Status)
            End With
        End If
    End Sub

    ''' <summary>
    ''' Creates a name-only master of the given type. Print name is set to the name and the alias is
    ''' left empty, and MasterName serves only as the label in the log.
    ''' </summary>
    Public Sub AddGeneralMaster(ByVal GeneralName As String, ByVal GeneralMasterType As Integer, ByVal MasterName As String)

        Dim Status As String
        Dim ObjMaster As New MasterConfig.udtMasterGeneral
        If ModifyExistingMaster = True Then
            ObjMaster.MasterCode = DollarMasterName2Code(GeneralName, GeneralMasterType)
        End If
        ' Same 1 to 4999 skip as in AddAccountGroup, here keyed on GeneralName and
        ' GeneralMasterType.
        If ObjMaster.MasterCode > 0 And ObjMaster.MasterCode < 5000 Then
        Else
            If ModifyExistingMaster = False Then
                Dim MCode As Long
                MCode = DollarMasterName2Code(GeneralName, GeneralMasterType)
                If MCode > 0 And MCode < 5000 Then
                    Exit Sub
                End If
            End If
            ObjMaster.Name = GeneralName
            ObjMaster.PrintName = GeneralName
            ObjMaster.AliasName = ""
            ObjMaster.MasterType = GeneralMasterType
            Status = C_MC.SetGeneralMaster(ObjMaster, DollarUserName)
            SaveLog(MasterName, ObjMaster.Name, Status)
        End If
    End Sub

    ''' <summary>
    ''' Creates an item unit from its source row; the unit has no parent, so no other master is
    ''' resolved. The text fields C2, C3 and C4 go to GSTEReturn, EWayBill and EInvoice.
    ''' </summary>
    Public Sub AddItemUnit(ByVal P_RS As ADODB.Recordset)

        Dim Status As String
        Dim ObjMaster As New MasterConfig.udtMasterUnit
        If ModifyExistingMaster = True Then
            ObjMaster.MasterCode = DollarMasterName2Code(P_RS.Fields("Name").Value, P_RS.Fields("MasterType").Value)
        End If
        ' Same 1 to 4999 skip as in AddAccountGroup.
        If ObjMaster.MasterCode > 0 And ObjMaster.MasterCode < 5000 Then
        Else
            If ModifyExistingMaster = False Then
                Dim MCode As Long
                MCode = DollarMasterName2Code(P_RS.Fields("Name").Value, P_RS.Fields("MasterType").Value)
                If MCode > 0 And MCode < 5000 Then
                    Exit Sub
                End If
            End If
            ObjMaster.Name = P_RS.Fields("Name").Value
            ObjMaster.PrintName = P_RS.Fields("PrintName").Value
            ObjMaster.AliasName = P_RS.Fields("Alias").Value
            ObjMaster.GSTEReturn = P_RS.Fields("C2").Value
            ObjMaster.EWayBill = P_RS.Fields("C3").Value
            ObjMaster.EInvoice = P_RS.Fields("C4").Value
            Status = C_MC.SetUnitMaster(ObjMaster, DollarUserName)
            SaveLog("Item Unit", ObjMaster.Name, Status)
        End If
    End Sub

    ''' <summary>
    ''' Builds a bill of material. The produced item, its unit, and the generating and consuming
    ''' material centres are resolved first. Raw materials (MasterSupport rows with I1 = 2) and
    ''' by-products (I1 = 3), each ordered by I2, then become detail rows whose items and units are
    ''' also resolved through CreateMasterAuto. No bill sundries are read from the source.
    ''' </summary>
    Public Sub AddBomMaster(ByVal P_RS As ADODB.Recordset)
        Dim Status As String
        Dim RS As ADODB.Recordset
        Dim i As Integer
        Dim ObjMaster As New MasterConfig.udtMasterBOM
        If ModifyExistingMaster = True Then
            ObjMaster.MasterCode = DollarMasterName2Code(P_RS.Fields("Name").Value, P_RS.Fields("MasterType").Value)
        End If
        ' Same 1 to 4999 skip as in AddAccountGroup.
        If ObjMaster.MasterCode > 0 And ObjMaster.MasterCode < 5000 Then
        Else
            If ModifyExistingMaster = False Then
                Dim MCode As Long
                MCode = DollarMasterName2Code(P_RS.Fields("Name").Value, P_RS.Fields("MasterType").Value)
                If MCode > 0 And MCode < 5000 Then
                    Exit Sub
                End If
            End If
            ObjMaster.Name = P_RS.Fields("Name").Value
            ObjMaster.AliasName = P_RS.Fields("Alias").Value
            ObjMaster.BOMParam1 = ""
            ObjMaster.BOMParam2 = ""
            ObjMaster.BOMParam3 = ""
            ObjMaster.BOMParam4 = ""
            ObjMaster.BOMParam5 = ""
            ObjMaster.ItemProduce = CreateMasterAuto(P_RS.Fields("CM1").Value, 6)
            ObjMaster.Unit = CreateMasterAuto(P_RS.Fields("CM2").Value, 8)
            ' A generating material centre that resolves to 0, because the source CM3 is 0 or
            ' cannot be created, falls back to target code 201. The consuming centre below uses
            ' the same fallback.
            ObjMaster.DefaultMCGenerate = CreateMasterAuto(P_RS.Fields("CM3").Value, 11)
            If ObjMaster.DefaultMCGenerate = 0 Then
                ObjMaster.DefaultMCGenerate = 201
            End If

            ObjMaster.DefaultMCConsume = CreateMasterAuto(P_RS.Fields("CM4").Value, 11)
            If ObjMaster.DefaultMCConsume = 0 Then
                ObjMaster.DefaultMCConsume = 201
            End If

            ObjMaster.Qty = P_RS.Fields("D1").Value
            ' The markup structure (530), the compound markup text and the process master (1443)
            ' are fixed values and are not read from the source row.
            ObjMaster.MarkupStructure = 530
            ObjMaster.CompoundMarkup = "0+0+0+0+0"
            ObjMaster.EnableParameter = False
            ObjMaster.EnableMCGenerate = True
            ObjMaster.EnableMCConsume = True
            ObjMaster.ProcessMaster = 1443

            RS = New ADODB.Recordset
            RS.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            ' The query is keyed on the BOM's source code, not on its target code, because the
            ' detail rows live in the source MasterSupport table.
            RS.Open("Select   * From  MasterSupport  Where MasterCode=" & P_RS.Fields("Code").Value & " and I1=2  Order By I2", BusyConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
            ' With no raw-material rows the loop is jumped over. RS stays open, and the label
            ' below closes it before the next query.
            If RS.RecordCount = 0 Then
                GoTo MoveNextMaterialConsumed
            End If
            Do While RS.EOF = False

                ' ReDim Preserve keeps the detail rows already filled while the array grows on
                ' each pass. Index i is filled with SrNo i + 1, so the first raw material has SrNo
                ' 1.
                ReDim Preserve ObjMaster.udtMasterBOMRawConsumedDetails(i + 1)
                With ObjMaster.udtMasterBOMRawConsumedDetails(i)
                    .SrNo = i + 1
                    ' Type 1 marks a raw-material line; the by-product loop below writes Type 2
                    ' into a separate array.
                    .Type = 1
                    .MasterCode = CreateMasterAuto(RS("CM1").Value, 6)
                    .Qty = RS("D1").Value
                    .Unit = CreateMasterAuto(RS("CM2").Value, 8)
                    .YesNo = False
                    .SubBom = 0
                    .ParamYesNo = False
                    .Param1 = ""
                    .Param2 = ""
                    .Param3 = ""
                    .Param4 = ""
                    .Param5 = ""
                    .BomType = 0
                    .Param1 = ""
                    .Param2 = ""
                    .Param3 = ""
                    .Param4 = ""
                    .Param5 = ""
                    .WastageQty = 0
                    .WastageUnit = 0
                End With
                i = i + 1
                RS.MoveNext()
            Loop

MoveNextMaterialConsumed:
            ' The state test lets the label close RS whether it was reached after the loop or by
            ' the jump for an empty result, before RS is opened again for by-products.
            If RS.State = ADODB.ObjectStateEnum.adStateOpen Then RS.Close()
            RS.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            RS.Open("Select   * From  MasterSupport  Where MasterCode=" & P_RS.Fields("Code").Value & " and I1=3  Order By I2", BusyConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
            If RS.RecordCount = 0 Then
                GoTo MoveNextMaterialProduced
            End If
            ' i is reset so by-products are numbered from SrNo 1, independently of the raw
            ' materials.
            i = 0
            Do While RS.EOF = False
                ReDim Preserve ObjMaster.udtMasterBOMByProductDetails(i + 1)
                With ObjMaster.udtMasterBOMByProductDetails(i)
                    .SrNo = i + 1
                    .Type = 2
                    .MasterCode = CreateMasterAuto(RS("CM1").Value, 6)
                    .Qty = RS("D1").Value
                    .Unit = CreateMasterAuto(RS("CM2").Value, 8)
                    .YesNo = False
                    .SubBom = 0
                    .ParamYesNo = False
                    .Param1 = ""
                    .Param2 = ""
                    .Param3 = ""
                    .Param4 = ""
                    .Param5 = ""
                    .BomType = 0
                    .Param1 = ""
                    .Param2 = ""
                    .Param3 = ""
                    .Param4 = ""
                    .Param5 = ""
                    .WastageQty = 0
                    .WastageUnit = 0
                End With
                i = i + 1
                RS.MoveNext()
            Loop
MoveNextMaterialProduced:
            ' A single default bill-sundry row is supplied, since no sundries are taken from the
            ' source BOM.
            ReDim Preserve ObjMaster.udtMasterBOMBillSundryDetails(0)
            Status = C_MC.SetBomMaster(ObjMaster, DollarUserName)
            SaveLog("Bill of Material", ObjMaster.Name, Status)
        End If
    End Sub

    ''' <summary>
    ''' Builds one item with everything it carries. Description and optional fields come from
    ''' MasterAddressInfo. Group, units, tax category, vendor and accounts are resolved through
    ''' CreateMasterAuto, and prices and flags come from the row. Special discount and markup
    ''' structures are matched by name, critical stock levels are set per material centre, and
    ''' opening stock per centre carries batch, serial-number and parameter details. When the group
    ''' or main unit cannot be resolved, a reason is logged instead of saving.
    ''' </summary>
    Public Sub AddItemMaster(ByVal P_RS As ADODB.Recordset)

        Dim Status As String
        Dim RS As ADODB.Recordset
        Dim RS2 As ADODB.Recordset
        Dim RS4 As ADODB.Recordset
        Dim RS5 As ADODB.Recordset
        Dim ObjMaster As New MasterConfig.udtMasterItem
        Dim i As Integer
        Dim j As Integer
        Dim RS9 As ADODB.Recordset
        RS = New ADODB.Recordset
        RS2 = New ADODB.Recordset
        RS2.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        ' Folio1 holds the item's opening stock figures, read further down into MainOpnStkValue,
        ' MainOpnBal and AltOpnBal.
        RS2.Open("Select * From Folio1  Where MasterCode=" & P_RS.Fields("Code").Value, BusyConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)

        If ModifyExistingMaster = True Then
            ObjMaster.MasterCode = DollarMasterName2Code(P_RS.Fields("Name").Value, P_RS.Fields("MasterType").Value)
        End If
        ' Same 1 to 4999 skip as in AddAccountGroup.
        If ObjMaster.MasterCode > 0 And ObjMaster.MasterCode < 5000 Then
        Else
            If ModifyExistingMaster = False Then
                Dim MCode As Long
                MCode = DollarMasterName2Code(P_RS.Fields("Name").Value, P_RS.Fields("MasterType").Value)
                If MCode > 0 And MCode < 5000 Then
                    Exit Sub
                End If
            End If
            ObjMaster.Name = P_RS.Fields("Name").Value
            ObjMaster.PrintName = P_RS.Fields("PrintName").Value
            ObjMaster.AliasName = P_RS.Fields("Alias").Value
            With ObjMaster
                RS.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' The MasterAddressInfo row supplies four description lines and ten optional
                ' fields. With no row they keep their default values.
                RS.Open("Select * From MasterAddressInfo  Where MasterCode=" & P_RS.Fields("Code").Value, BusyConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
                If RS.RecordCount > 0 Then
                    .ItmDesc1 = RS("Address1").Value
                    .ItmDesc2 = RS("Address2").Value
                    .ItmDesc3 = RS("Address3").Value
                    .ItmDesc4 = RS("Address4").Value
#Region "Optional fields"
                    .OptFld1 = RS("OF1").Value
                    .OptFld2 = RS("OF2").Value
                    .OptFld3 = RS("OF3").Value
                    .OptFld4 = RS("OF4").Value
                    .OptFld5 = RS("OF5").Value
                    .OptFld6 = RS("OF6").Value
                    .OptFld7 = RS("OF7").Value
                    .OptFld8 = RS("OF8").Value
                    .OptFld9 = RS("OF9").Value
                    .OptFld10 = RS("OF10").Value
#End Region
                End If

                ' The group and main unit are resolved here but checked only after all detail is
                ' gathered. A 0 in either ends with a logged reason instead of a save.
                .UnderGrp = CreateMasterAuto(P_RS.Fields("ParentGrp").Value, 5)
                .MainUnit = CreateMasterAuto(P_RS.Fields("CM1").Value, 8)
                .AltUnit = CreateMasterAuto(P_RS.Fields("CM2").Value, 8)
                ' The sub unit copies the alternate unit. Later sub quantities and sub prices
                ' likewise copy their alternate values.
                .SubUnit = .AltUnit
                ' A tax category that resolves to 0 falls back to the fixed target code 401.
                .TaxCategory = CreateMasterAuto(P_RS.Fields("CM8").Value, 25)
                If .TaxCategory = 0 Then
                    .TaxCategory = 401
                End If
                .VenderName = CreateMasterAuto(P_RS.Fields("CM9").Value, 2)
                ' Val reads the resolved vendor code, and any positive code turns on the
                ' default-vendor flag.
                If Val(.VenderName) > 0 Then
                    .SpcDefVenderYesNo = True
                Else
                    .SpcDefVenderYesNo = False
                End If
                .SalesAccName = CreateMasterAuto(P_RS.Fields("CM3").Value, 2)
                ' B31 sets the special sales account flag, but a True in B36 forces it on. The
                ' purchase side follows the same rule with B35 and B37.
                .SpcSalesAccYesNo = P_RS.Fields("B31").Value
                .SpcSalesAcc = P_RS.Fields("B36").Value
                If .SpcSalesAcc = True Then
                    .SpcSalesAccYesNo = True
                End If
                .PurAccName = CreateMasterAuto(P_RS.Fields("CM4").Value, 2)
                .SpcPurcAccYesNo = P_RS.Fields("B35").Value
                .SpcPurcAcc = P_RS.Fields("B37").Value
                If .SpcPurcAcc = True Then
                    .SpcPurcAccYesNo = True
                End If
                ' Opening stock value and balances come only from the first Folio1 row; with no
                ' row they keep their defaults.
                If RS2.RecordCount > 0 Then
                    .MainOpnStkValue = RS2("D1").Value
                    .MainOpnBal = RS2("D3").Value
                    .AltOpnBal = RS2("D2").Value
                End If
                .AltConFact = P_RS.Fields("D1").Value
                .MainMRPPrice = P_RS.Fields("D2").Value
                .MainSalePrice = P_RS.Fields("D3").Value
                .MainPurPrice = P_RS.Fields("D4").Value
                .MainSelfPrice = P_RS.Fields("D9").Value
                .MainMinPrice = P_RS.Fields("D10").Value

                .SaleDisount = P_RS.Fields("D16").Value
                .PurDiscount = P_RS.Fields("D17").Value
                .HSNCodeGST = P_RS.Fields("HSNCode").Value
                .AltSalePrice = P_RS.Fields("D21").Value
                .AltPurPrice = P_RS.Fields("D22").Value
                .AltMinPrice = P_RS.Fields("D23").Value
                .AltMRPPrice = .MainMRPPrice
                .TaxInclusiveSale = P_RS.Fields("B5").Value
                .TaxInclusivePur = P_RS.Fields("B4").Value
                .SpcSalesMarkStru = P_RS.Fields("B14").Value
                .SpcPurMarkStru = P_RS.Fields("B15").Value
                .SpcSalesDisStru = P_RS.Fields("B16").Value
                .SpcPurDisStru = P_RS.Fields("B17").Value

                ' The target flag is the inverse of source B21: B21 = True gives MaintainStk =
                ' False.
                If P_RS.Fields("B21").Value = True Then '' Maintain Stock
                    .MaintainStk = False
                Else
                    .MaintainStk = True
                End If
                RS5 = New ADODB.Recordset
                RS5.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' MasterSupport rows with I1 = 501 and 601 give the sale and purchase special
                ' discount structures, and rows with 701 and 801 give the markup structures. Each
                ' CM1 is turned into its source name and matched against target types 30 and 31;
                ' no structure is created if it is absent.
                RS5.Open("Select  CM1   From MasterSupport Where  I1=501 and MasterCode=" & P_RS.Fields("Code").Value, BusyConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
                If RS5.RecordCount > 0 Then
                    .SaleSpcDiscount = C_MS.MasterName2Code(BusyMasterCode2Name(RS5("CM1").Value), 30)
                End If
                If RS5.State = ADODB.ObjectStateEnum.adStateOpen Then RS5.Close()

                RS5.Open("Select  CM1   From MasterSupport Where  I1=601 and MasterCode=" & P_RS.Fields("Code").Value, BusyConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
                If RS5.RecordCount > 0 Then
                    .PurSpcDiscount = C_MS.MasterName2Code(BusyMasterCode2Name(RS5("CM1").Value), 30)
                End If
                .BatchWise = CBool(P_RS.Fields("B2").Value)
                .ParameterDet = CBool(P_RS.Fields("B25").Value)
                .SerialNoWise = CBool(P_RS.Fields("B22").Value)

                .SaleCompDis = P_RS.Fields("C3").Value
                .PurCompDis = P_RS.Fields("C4").Value
                ' Compound discount text falls back to the plain percentage. An empty C3 takes
                ' D16, so a source D16 of 5 becomes the text "5"; the purchase side uses C4 and
                ' D17.
                If .SaleCompDis = "" Then
                    .SaleCompDis = P_RS.Fields("D16").Value
                End If
                If .PurCompDis = "" Then
                    .PurCompDis = P_RS.Fields("D17").Value
                End If

                .SaleCompMarkup = P_RS.Fields("C5").Value
                .PurCompMarkup = P_RS.Fields("C6").Value
                ' The sale compound markup falls back to D11 when C5 is empty.
                If .SaleCompMarkup = "" Then
                    .SaleCompMarkup = P_RS.Fields("D11").Value
                End If
                If .PurCompDis = "" Then
                    .PurCompDis = P_RS.Fields("D17").Value
                End If

                If RS5.State = ADODB.ObjectStateEnum.adStateOpen Then RS5.Close()
                RS5.Open("Select  CM1   From MasterSupport Where  I1=701 and MasterCode=" & P_RS.Fields("Code").Value, BusyConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
                If RS5.RecordCount > 0 Then
                    .SaleSpcMarkup = C_MS.MasterName2Code(BusyMasterCode2Name(RS5("CM1").Value), 31)
                End If
                If RS5.State = ADODB.ObjectStateEnum.adStateOpen Then RS5.Close()

                RS5.Open("Select  CM1   From MasterSupport Where  I1=801 and MasterCode=" & P_RS.Fields("Code").Value, BusyConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
                If RS5.RecordCount > 0 Then
                    .PurSpcMarkup = C_MS.MasterName2Code(BusyMasterCode2Name(RS5("CM1").Value), 31)
                End If
                If RS5.State = ADODB.ObjectStateEnum.adStateOpen Then RS5.Close()
                ' Source I7 values 0, 1 and 2 become target 0, 1 and 3, and any other value leaves
                ' the default. The purchase side maps I8 the same way.
                If P_RS.Fields("I7").Value = 0 Then
                    .SalePriceAppON = 0
                ElseIf P_RS.Fields("I7").Value = 1 Then
                    .SalePriceAppON = 1
                ElseIf P_RS.Fields("I7").Value = 2 Then
                    .SalePriceAppON = 3
                End If

                If P_RS.Fields("I8").Value = 0 Then
                    .PurPriceAppON = 0
                ElseIf P_RS.Fields("I8").Value = 1 Then
                    .PurPriceAppON = 1
                ElseIf P_RS.Fields("I8").Value = 2 Then
                    .PurPriceAppON = 3
                End If

                If RS.State = ADODB.ObjectStateEnum.adStateOpen Then RS.Close()
                RS = New ADODB.Recordset
                RS.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' MasterSupport rows with MasterType 6 and I1 above 900 hold minimum, maximum and
                ' reorder levels for each material centre. Finding any of them turns SetCritical
                ' on.
                RS.Open("Select Cm1,D1,D2,D3,I2,I3,I4,* From MasterSupport Where MasterType=6 and I1>900 and MasterCode=" & P_RS.Fields("Code").Value, BusyConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
                If RS.RecordCount > 0 Then
                    ReDim ObjMaster.udtMasterItemCriticalInfo(RS.RecordCount)
                    ObjMaster.SetCritical = True

                    ' i has not been used before this loop, so it starts at 0. It is reset before
                    ' the opening-stock loop below.
                    Do While RS.EOF = False

                        ObjMaster.udtMasterItemCriticalInfo(i).SrNo = i + 1
                        ' Each level row names its material centre in CM1, which is resolved as
                        ' type 11 and may be created here.
                        ObjMaster.udtMasterItemCriticalInfo(i).MCCode = CreateMasterAuto(RS("CM1").Value, 11)
                        ObjMaster.udtMasterItemCriticalInfo(i).MinQty = RS("D1").Value
                        ObjMaster.udtMasterItemCriticalInfo(i).MaxQty = RS("D2").Value
                        ObjMaster.udtMasterItemCriticalInfo(i).ReOrdQty = RS("D3").Value

                        ObjMaster.udtMasterItemCriticalInfo(i).MinDays = RS("I2").Value
                        ObjMaster.udtMasterItemCriticalInfo(i).MaxDays = RS("I3").Value
                        ObjMaster.udtMasterItemCriticalInfo(i).ReOrdDays = RS("I4").Value
                        RS.MoveNext()
                        i = i + 1
                    Loop
                End If

                RS4 = New ADODB.Recordset
                Dim RS8 As ADODB.Recordset
                RS8 = New ADODB.Recordset
                ReDim ObjMaster.OpnItm(RS.RecordCount)
                RS4.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                RS4.Open("Select * From Tran4 Where MasterCode1=" & P_RS.Fields("Code").Value & " Order By SrNo ", BusyConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
                ' OpnItm gets exactly one entry per Tran4 row for the item, and each row's
                ' MasterCode2 names its material centre. With no rows the upper bound is -1, which
                ' gives an empty array.
                ReDim ObjMaster.OpnItm((RS4.RecordCount) - 1)
                i = 0
                Do While RS4.EOF = False
                    Dim k As Integer
                    j = 0
                    k = 0
                    ObjMaster.OpnItm(i).SrNo = i + 1
                    ' The material centre is resolved to a target code. The entry's SrNo counts
                    ' from 1 in Tran4 SrNo order.
                    ObjMaster.OpnItm(i).MC = CreateMasterAuto(RS4("MasterCode2").Value, 11)
                    ObjMaster.OpnItm(i).MainQty = RS4("D1").Value
                    ObjMaster.OpnItm(i).AltQty = RS4("D2").Value
                    ObjMaster.OpnItm(i).SubQty = RS4("D2").Value

                    ObjMaster.OpnItm(i).Amt = RS4("D3").Value
                    ' Each entry gets a single bin reference at index 0. That reference holds the
                    ' entry's quantities and amount and uses the centre's default bin from
                    ' MasterMC2BinDefCode.
                    ReDim ObjMaster.OpnItm(i).udtItemBinRef(j)
                    ObjMaster.OpnItm(i).udtItemBinRef(j).SrNo = j
                    ObjMaster.OpnItm(i).udtItemBinRef(j).MCSrNo = j + 1
                    ObjMaster.OpnItm(i).udtItemBinRef(j).MCCode = ObjMaster.OpnItm(i).MC
                    ObjMaster.OpnItm(i).udtItemBinRef(j).Bin = C_MS.MasterMC2BinDefCode(ObjMaster.OpnItm(i).MC)
                    ObjMaster.OpnItm(i).udtItemBinRef(j).MainQty = ObjMaster.OpnItm(i).MainQty
                    ObjMaster.OpnItm(i).udtItemBinRef(j).AltQty = ObjMaster.OpnItm(i).AltQty
                    ObjMaster.OpnItm(i).udtItemBinRef(j).SubQty = ObjMaster.OpnItm(i).SubQty
                    ObjMaster.OpnItm(i).udtItemBinRef(j).Amount = ObjMaster.OpnItm(i).Amt
                    ObjMaster.OpnItm(i).udtItemBinRef(j).NetAmt = ObjMaster.OpnItm(i).Amt

                    If RS2.State = ADODB.ObjectStateEnum.adStateOpen Then RS2.Close()
                    RS2 = New ADODB.Recordset
                    RS2.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' Batch rows are Tran3 records with RecType 2 and VchType 1 for this item and
                    ' this centre. Each becomes a "New Batch" reference whose price fields all
                    ' take Balance2 and whose MRP is Balance3.
                    RS2.Open("Select  *  From Tran3 Where rectype=2 and VchType=1  and MasterCode1=" & P_RS.Fields("Code").Value & "   and MasterCode2=" & RS4("MasterCode2").Value & "     Order By SrNo", BusyConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)

                    ReDim ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemBatchRef(RS2.RecordCount - 1)
                    Do While RS2.EOF = False

                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemBatchRef(k).VchNo = 0
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemBatchRef(k).Vchcode = 0
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemBatchRef(k).Vchtype = 0

                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemBatchRef(k).AltPrice = RS2("Balance2").Value
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemBatchRef(k).AltQty = RS2("Value2").Value
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemBatchRef(k).SubPrice = RS2("Balance2").Value
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemBatchRef(k).SubQty = RS2("Value2").Value

                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemBatchRef(k).AutoNumber = 0
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemBatchRef(k).BatchNo = RS2("No").Value.ToString.Trim
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemBatchRef(k).BinCode = ObjMaster.OpnItm(i).udtItemBinRef(j).Bin
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemBatchRef(k).Dated = RS2("date").Value
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemBatchRef(k).Discount = 0
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemBatchRef(k).DrugLic1 = ""
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemBatchRef(k).DrugLic2 = ""
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemBatchRef(k).ExpDated = RS2("Duedate").Value
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemBatchRef(k).ItemSrno = 1
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemBatchRef(k).MainQty = RS2("Value1").Value
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemBatchRef(k).MainPrice = RS2("Balance2").Value
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemBatchRef(k).ListPrice = RS2("Balance2").Value
                        ' GrdAmount is MainQty × MainPrice formatted to three decimals; for
                        ' example, 4 × 12.5 gives "50.000". That amount is then copied into V1 and
                        ' V3.
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemBatchRef(k).GrdAmount = FormatNumber(ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemBatchRef(k).MainQty * ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemBatchRef(k).MainPrice, 3)
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemBatchRef(k).ManufactureName = 0
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemBatchRef(k).Markup = 0
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemBatchRef(k).MasterCode1 = 0
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemBatchRef(k).MasterCode2 = ObjMaster.OpnItm(i).udtItemBinRef(j).MCCode
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemBatchRef(k).Method = "New Batch"
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemBatchRef(k).MfgDated = RS2("Mfgdate").Value
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemBatchRef(k).MRP = RS2("Balance3").Value
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemBatchRef(k).SalePrice1 = RS2("Balance2").Value
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemBatchRef(k).Narration = RS2("Narration").Value
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemBatchRef(k).Srno = RS2("SrNo").Value
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemBatchRef(k).SupplierName = 0
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemBatchRef(k).V1 = ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemBatchRef(k).GrdAmount
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemBatchRef(k).V2 = ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemBatchRef(k).SalePrice1
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemBatchRef(k).V3 = ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemBatchRef(k).GrdAmount
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemBatchRef(k).V4 = 0
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemBatchRef(k).V5 = 0
                        k = k + 1
                        RS2.MoveNext()
                    Loop

                    ' RS9 is Nothing on the first pass, so the IsNot Nothing test keeps the State
                    ' check from touching it before its first Open.
                    If RS9 IsNot Nothing AndAlso RS9.State = ADODB.ObjectStateEnum.adStateOpen Then RS9.Close()
                    RS9 = New ADODB.Recordset
                    RS9.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' Serial numbers for the same item and centre come from ItemSerialNo with
                    ' VchType 1. Each keeps its trimmed serial text and uses D1 as both price and
                    ' amount.
                    RS9.Open("Select * From ItemSerialNo Where VchType=1 and ItemCode=" & P_RS.Fields("Code").Value & " and MCCode=" & RS4("MasterCode2").Value & "       ", BusyConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
                    ReDim ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemSRNoRef(RS9.RecordCount - 1)
                    k = 0
                    Do While RS9.EOF = False
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemSRNoRef(k).VchCode = 0
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemSRNoRef(k).VchType = 0
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemSRNoRef(k).VchNo = ""
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemSRNoRef(k).Dated = RS9("date").Value
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemSRNoRef(k).ItemCode = 0
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemSRNoRef(k).MCCode = ObjMaster.OpnItm(i).MC
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemSRNoRef(k).BINCode = ObjMaster.OpnItm(i).udtItemBinRef(j).Bin
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemSRNoRef(k).GridSN = RS9("GridSN").Value
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemSRNoRef(k).AutoSrNo = 0
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemSRNoRef(k).MainPrice = RS9("D1").Value
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemSRNoRef(k).AltPrice = RS9("D2").Value
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemSRNoRef(k).SubPrice = RS9("D2").Value
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemSRNoRef(k).MRP = RS9("D3").Value
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemSRNoRef(k).MainAfterDiscount = 0
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemSRNoRef(k).MainAmount = RS9("D1").Value
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemSRNoRef(k).SerialNum = RS9("SerialNo").Value.ToString.Trim
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemSRNoRef(k).MainUnit = RS9("Value1").Value
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemSRNoRef(k).AltUnit = RS9("Value2").Value
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemSRNoRef(k).SubUnit = RS9("Value2").Value
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemSRNoRef(k).v1 = RS9("D1").Value
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItemSRNoRef(k).v5 = RS9("D1").Value
                        k = k + 1
                        RS9.MoveNext()
                    Loop
                    If RS8.State = ADODB.ObjectStateEnum.adStateOpen Then RS8.Close()
                    RS8.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' Parameter details come from ItemParamDet in SrNo order. Each row is written
                    ' as an opening lot with the lot and tracking text "Opn." and fixed
                    ' manufacture and expiry dates.
                    RS8.Open("Select * From ItemParamDet Where VchType=1 and ItemCode=" & P_RS.Fields("Code").Value & " and MCCode=" & RS4("MasterCode2").Value & " Order by SrNo", BusyConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
                    Dim l As Integer
                    ReDim ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(RS8.RecordCount - 1)
                    l = 0
                    Do While RS8.EOF = False
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(l).Vchcode = 0
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(l).Vchtype = 0
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(l).Rectype = 0
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(l).VchNo = ""
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(l).Dated = RS8("date").Value
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(l).VchDate = RS8("date").Value
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(l).ManuFacDate = "01-Jan-2001"
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(l).ExpiryDate = "01-Jan-2001"
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(l).BatchNo = ""
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(l).ItemCode = 0
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(l).MasterCode1 = ObjMaster.OpnItm(i).MC
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(l).MasterCode2 = 0
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(l).BinCode = ObjMaster.OpnItm(i).udtItemBinRef(j).Bin
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(l).ItemSrno = 1
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(l).Srno = l + 1
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(l).MainQty = RS8("Value1").Value
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(l).MainPrice = RS8("D1").Value
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(l).AltQty = RS8("Value2").Value
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(l).AltPrice = RS8("D2").Value
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(l).SubQty = RS8("Value2").Value
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(l).SubPrice = RS8("D2").Value
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(l).MRP = RS8("D3").Value
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(l).SalePrice1 = 0
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(l).SalePrice2 = 0
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(l).SalePrice3 = 0
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(l).Narration = ""
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(l).Para1 = RS8("C1").Value
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(l).Para2 = RS8("C2").Value
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(l).Para3 = RS8("C3").Value
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(l).Para4 = ""
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(l).Para5 = ""
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(l).ListPrice = 0
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(l).Discount = 0
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(l).Markup = 0
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(l).Amount = RS8("D5").Value
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(l).BCN = RS8("BCN").Value.ToString.Trim
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(l).AutoBCN = 0
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(l).LotNo = "Opn."
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(l).SupplierName = 0
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(l).TargetMcCode = ObjMaster.OpnItm(i).MC
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(l).TargetBinCode = ObjMaster.OpnItm(i).udtItemBinRef(j).Bin
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(l).HSNCode = ""
                        ObjMaster.OpnItm(i).udtItemBinRef(j).udtItmParameterRef(l).TrackingID = "Opn."
                        l = l + 1
                        RS8.MoveNext()
                    Loop
                    ' i advances only after the batch, serial and parameter arrays for this entry
                    ' are filled, because all three are indexed through OpnItm(i).
                    i = i + 1
                    RS4.MoveNext()
                Loop
                If RS8.State = ADODB.ObjectStateEnum.adStateOpen Then RS8.Close()
            End With
            If RS.State = ADODB.ObjectStateEnum.adStateOpen Then RS.Close()
            If RS2.State = ADODB.ObjectStateEnum.adStateOpen Then RS2.Close()
            If RS4.State = ADODB.ObjectStateEnum.adStateOpen Then RS4.Close()
            If RS9 IsNot Nothing AndAlso RS9.State = ADODB.ObjectStateEnum.adStateOpen Then RS9.Close()

            ' Without a resolved group or main unit the item never reaches SetItemMaster. The
            ' reason text becomes the logged status, so InitMasterUdt sees something other than
            ' "Saved" and returns 0.
            If ObjMaster.UnderGrp = 0 Then
                Status = "Item Group Not Found"
                GoTo SaveLog
            End If
            If ObjMaster.MainUnit = 0 Then
                Status = "Item Main Unit Not Found"
                GoTo SaveLog
            End If
            Status = C_MC.SetItemMaster(ObjMaster, DollarUserName)
SaveLog:
            SaveLog("Item Master", ObjMaster.Name, Status)
        End If
    End Sub

    ''' <summary>
    ''' Creates or updates a bill sundry. In modify mode, an existing code from 1 to 4999 reloads
    ''' the stored record through LoadBSundryMaster and skips only the descriptive part. The
    ''' accounting flags and posting accounts after the If block are applied and saved on every path
    ''' that does not exit early.
    ''' </summary>
    Public Sub AddBillSundry(ByVal P_RS As ADODB.Recordset)

        Dim Status As String
        Dim ObjMaster As New MasterConfig.udtMasterBillSundry
        Dim MCode As Long
        If ModifyExistingMaster = True Then
            ObjMaster.MasterCode = DollarMasterName2Code(P_RS.Fields("Name").Value, P_RS.Fields("MasterType").Value)
        End If
        If ObjMaster.MasterCode > 0 And ObjMaster.MasterCode < 5000 Then
            ObjMaster = MasterConfig.LoadBSundryMaster(ObjMaster.MasterCode)
        Else
            If ModifyExistingMaster = False Then
                MCode = DollarMasterName2Code(P_RS.Fields("Name").Value, P_RS.Fields("MasterType").Value)
                If MCode > 0 And MCode < 5000 Then
                    Exit Sub
                End If
            End If
            ObjMaster.Name = P_RS.Fields("Name").Value
            ObjMaster.PrintName = P_RS.Fields("PrintName").Value
            ObjMaster.AliasName = P_RS.Fields("Alias").Value
            ' Source I1 = 0 becomes Type 1, and any other value becomes Type 0.
            If P_RS.Fields("I1").Value = 0 Then
                ObjMaster.Type = 1
            Else
                ObjMaster.Type = 0
            End If
            ObjMaster.BSPercentAppliedOn = 0  '' * Busy default value 0 * 0= Gross value 1= Net Value 2= Sub Total Value

            ObjMaster.DefaultValue = P_RS.Fields("D2").Value
            ObjMaster.SubTotalHeading = P_RS.Fields("C1").Value
            ObjMaster.ConsolidateBSAmt = P_RS.Fields("B6").Value
            ' The source I4 is stored one higher; for example, I4 = 2 gives PrvBSNo 3.
            ObjMaster.PrvBSNo = P_RS.Fields("I4").Value + 1
            ' The CM11 reference is resolved as another bill sundry (type 9), which may be created
            ' recursively before this one is saved.
            ObjMaster.BSCalAccount = CreateMasterAuto(P_RS.Fields("CM11").Value, 9)
            ' I6 = 0 means no rounding. Otherwise rounding is on and the limit is I6 − 1; for
            ' example, I6 = 3 gives RoundOffBSLimit 2.
            If P_RS.Fields("I6").Value = 0 Then
                ObjMaster.RoundOffBS = False
                ObjMaster.RoundOffBSLimit = P_RS.Fields("I6").Value
            Else
                ObjMaster.RoundOffBS = True
                ObjMaster.RoundOffBSLimit = (P_RS.Fields("I6").Value) - 1
            End If
            ObjMaster.RoundOffNearTo = P_RS.Fields("I7").Value
            ' Source nature codes are mapped to target codes. For example, 52 becomes 4, 56
            ' becomes 20, and 57 or any unlisted value becomes 0.
            Select Case P_RS.Fields("I5").Value

                Case 0
                    ObjMaster.Nature = 0
                Case 1
                    ObjMaster.Nature = 1
                Case 2
                    ObjMaster.Nature = 2
                Case 3
                    ObjMaster.Nature = 3
                Case 52
                    ObjMaster.Nature = 4
                Case 51
                    ObjMaster.Nature = 5
                Case 53
                    ObjMaster.Nature = 6
                Case 54
                    ObjMaster.Nature = 7
                Case 55
                    ObjMaster.Nature = 8
                Case 56
                    ObjMaster.Nature = 20
                Case 57
                    ObjMaster.Nature = 0
                Case 11
                    ObjMaster.Nature = 9
                Case 12
                    ObjMaster.Nature = 10
                Case 13
                    ObjMaster.Nature = 11
                Case 14
                    ObjMaster.Nature = 12
                Case 21
                    ObjMaster.Nature = 13
                Case 24
                    ObjMaster.Nature = 14
                Case 25
                    ObjMaster.Nature = 15
                Case 22
                    ObjMaster.Nature = 16
                Case 23
                    ObjMaster.Nature = 19
                Case 31
                    ObjMaster.Nature = 18
                Case Else
                    ObjMaster.Nature = 0
            End Select

            ' I2 chooses how the sundry is fed: 0 → 0, 2 → 1, 3 and 5 → 2, 1 → 3. Any other value
            ' leaves BSFedAs at its default.
            Select Case P_RS.Fields("I2").Value
                Case 0
                    ObjMaster.BSFedAs = 0
                Case 2
                    ObjMaster.BSFedAs = 1
                Case 3
                    ObjMaster.BSFedAs = 2
                Case 5
                    ObjMaster.BSFedAs = 2
                Case 1
                    ObjMaster.BSFedAs = 3
            End Select
            ' I3 replaces the 0 set earlier for BSPercentAppliedOn. Values 8 and 9 both map to 5
            ' and differ only in BSCalculatedOn (0 or 1); unlisted values keep 0.
            Select Case P_RS.Fields("I3").Value
                Case 2
                    ObjMaster.BSPercentAppliedOn = 0
                Case 0
                    ObjMaster.BSPercentAppliedOn = 1
                Case 1
                    ObjMaster.BSPercentAppliedOn = 2
                Case 6
                    ObjMaster.BSPercentAppliedOn = 3
                Case 4
                    ObjMaster.BSPercentAppliedOn = 4
                Case 8
                    ObjMaster.BSPercentAppliedOn = 5
                    ObjMaster.BSCalculatedOn = 0
                Case 9
                    ObjMaster.BSPercentAppliedOn = 5
                    ObjMaster.BSCalculatedOn = 1
                Case 10
                    ObjMaster.BSPercentAppliedOn = 6
            End Select
        End If
        ' From here the code runs for both new and reloaded sundries. The SaleAffectAccounting
        ' value taken from B1 is replaced below by the B9 test.
        ObjMaster.SaleAffectAccounting = CBool(P_RS.Fields("B1").Value)
        ' The four posting sides (sale account, sale party, purchase account, purchase party)
        ' share one rule. The "here" flag is the inverse of its B flag and is forced to False when
        ' its CM account is 0. The "adjust" flag is True only when the B flag is False and the CM
        ' account is 0. For example, B11 = False with CM1 = 0 gives SaleSpcAccHere False and
        ' SaleAdjustInAmt True.
        If P_RS.Fields("B11").Value = True Then                         'Require SpeacialAccount[Yes]
            ObjMaster.SaleSpcAccHere = False
        Else
            ObjMaster.SaleSpcAccHere = True
        End If
        If P_RS.Fields("CM1").Value = 0 Then                            ' Special Account Not Found
            ObjMaster.SaleSpcAccHere = False                            ' CHANGE 03.07.2007
        End If
        ' B9 = False turns SaleAffectAccounting on and True turns it off. Purchase uses B10 the
        ' same way further down.
        If P_RS.Fields("B9").Value = False Then                         ' Adjust with existing account[Yes]
            ObjMaster.SaleAffectAccounting = True
        Else
            ObjMaster.SaleAffectAccounting = False
        End If
        If P_RS.Fields("B11").Value = False And P_RS.Fields("CM1").Value = 0 Then   ''False=yes =0 or blank
            ObjMaster.SaleAdjustInAmt = True
        Else
            ObjMaster.SaleAdjustInAmt = False

        End If

        If P_RS.Fields("B12").Value = True Then '' Require Speacial Party Account [yes]
            ObjMaster.SaleSpcPartyHere = False
        Else
            ObjMaster.SaleSpcPartyHere = True
        End If
        If P_RS.Fields("CM3").Value = 0 Then                            ' Special Account Not Found
            ObjMaster.SaleSpcPartyHere = False                          ' CHANGE 03.07.2007
        End If
        If P_RS.Fields("B12").Value = False And P_RS.Fields("CM3").Value = 0 Then 'Don't adjust with Existing Party

            ObjMaster.SaleAdjustPartyAmt = True
        Else
            ObjMaster.SaleAdjustPartyAmt = False
        End If

        If P_RS.Fields("B10").Value = False Then               ''Adjust With Existing Account No
            ObjMaster.PurAffectAccounting = True
        Else
            ObjMaster.PurAffectAccounting = False
        End If
        If P_RS.Fields("B13").Value = True Then                 'Require Spcaial Account
            ObjMaster.PurSpcAccHere = False
        Else
            ObjMaster.PurSpcAccHere = True
        End If
        If P_RS.Fields("CM2").Value = 0 Then                            ' Special Account Not Found
            ObjMaster.PurSpcAccHere = False                             ' CHANGE 03.07.2007
        End If
        If P_RS.Fields("B13").Value = False And P_RS.Fields("CM2").Value = 0 Then 'Adjust with existing Acount Nonumber
            ObjMaster.PurAdjustInAmt = True
        Else
            ObjMaster.PurAdjustInAmt = False
        End If
        If P_RS.Fields("B14").Value = True Then                         '.PurSpcPartyHere
            ObjMaster.PurSpcPartyHere = False
        Else
            ObjMaster.PurSpcPartyHere = True
        End If
        If P_RS.Fields("CM4").Value = 0 Then                            ' Special Account Not Found
            ObjMaster.PurSpcPartyHere = False                            ' CHANGE 03.07.2007
        End If
        If P_RS.Fields("B14").Value = False And P_RS.Fields("CM4").Value = 0 Then
            ObjMaster.PurAdjustPartyAmt = True
        Else
            ObjMaster.PurAdjustPartyAmt = False
        End If

        ' The four posting accounts are resolved only after the flags, each through
        ' CreateMasterAuto as an account (type 2). A CM value of 0 gives 0.
        ObjMaster.SaleAccHeadPost = CreateMasterAuto(P_RS.Fields("CM1").Value, 2)
        ObjMaster.PurAccHeadPost = CreateMasterAuto(P_RS.Fields("CM2").Value, 2)
        ObjMaster.SalePartyHeadPost = CreateMasterAuto(P_RS.Fields("CM3").Value, 2)
        ObjMaster.PurPartyHeadPost = CreateMasterAuto(P_RS.Fields("CM4").Value, 2)
        ' The goods flags copy B1 to B5 directly, so B1 drives goods in sale as well as the first
        ' SaleAffectAccounting value.
        ObjMaster.AffectGoodsInSale = CBool(P_RS.Fields("B1").Value)
        ObjMaster.AffectGoodsInPurchase = CBool(P_RS.Fields("B2").Value)
        ObjMaster.AffectGoodsInMatIssue = CBool(P_RS.Fields("B3").Value)
        ObjMaster.AffectGoodsInMatReceipt = CBool(P_RS.Fields("B4").Value)
        ObjMaster.AffectGoodsInStkTransfer = CBool(P_RS.Fields("B5").Value)

        Status = C_MC.SetBillSundryMaster(ObjMaster, DollarUserName)
        SaveLog("Bill Sundry", ObjMaster.Name, Status)
    End Sub

    ''' <summary>
    ''' Builds a tax category from two sets of its MasterSupport rows split by the fixed date in
    ''' each query. The rows on the earlier side supply the base CGST, SGST and IGST rates and the
    ''' basis settings. The rows on the later side fill the dated rate grid Info.
    ''' </summary>
    Public Sub AddTaxCategory(ByVal P_RS As ADODB.Recordset)

        Dim i As Integer
        Dim Status As String
        Dim RS As ADODB.Recordset
        Dim ObjMaster As New MasterConfig.udtMasterTaxCategory
        Dim MCode As Long
        RS = New ADODB.Recordset
        RS.Open("Select * From MasterSupport Where   Date<=#01-01-2000#  and   MasterCode=" & P_RS.Fields("Code").Value, BusyConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)

        If ModifyExistingMaster = True Then
            ObjMaster.MasterCode = DollarMasterName2Code(P_RS.Fields("Name").Value, P_RS.Fields("MasterType").Value)
        End If
        ' Same 1 to 4999 skip as in AddAccountGroup; the recordset opened above is closed before
        ' the early exit and at the end of the routine.
        If ObjMaster.MasterCode > 0 And ObjMaster.MasterCode < 5000 Then
        Else
            If ModifyExistingMaster = False Then
                MCode = DollarMasterName2Code(P_RS.Fields("Name").Value, P_RS.Fields("MasterType").Value)
                If MCode > 0 And MCode < 5000 Then
                    If RS.State = ADODB.ObjectStateEnum.adStateOpen Then RS.Close()
                    Exit Sub
                End If
            End If
            ObjMaster.Name = P_RS.Fields("Name").Value
            '============== # ===============
            ObjMaster.TaxCGST = RS("D1").Value
            ObjMaster.TaxSGST = RS("D8").Value
            ObjMaster.TaxIGST = RS("D2").Value
            ObjMaster.Type = P_RS.Fields("I1").Value '' 1= Goods 2=Service
            ObjMaster.TaxMRPName = "Inclusive"
            ObjMaster.TaxOnMRP = RS("B1").Value
            ObjMaster.CalTaxOn = RS("D7").Value
            ObjMaster.TaxChange = RS("B3").Value
            ObjMaster.BasisAmt = RS("D13").Value
            ObjMaster.BasisIGST = RS("D11").Value
            ObjMaster.BasisCGST = RS("D9").Value
            ObjMaster.BasisSGST = RS("D10").Value
            ' I5 = 3 selects basis condition 19 and anything else 20. I4 = 0 selects applied-on 16
            ' and anything else 18.
            If RS("I5").Value = 3 Then
                ObjMaster.BasisCondition = 19
            Else
                ObjMaster.BasisCondition = 20
            End If
            If RS("I4").Value = 0 Then
                ObjMaster.BasisAppOn = 16
            Else
                ObjMaster.BasisAppOn = 18
            End If
            If RS.State = ADODB.ObjectStateEnum.adStateOpen Then RS.Close()
            RS.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            RS.Open("Select * From MasterSupport Where   Date>=#01-01-2000#  and   MasterCode=" & P_RS.Fields("Code").Value, BusyConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
            ' Info is sized from the dated row count, and the grid is enabled only when at least
            ' one dated row exists.
            ReDim ObjMaster.Info(RS.RecordCount)
            If RS.RecordCount > 0 Then
                ObjMaster.EnableGrid = True
            End If

            Do While RS.EOF = False
                ObjMaster.Info(i).SrNo = i + 1
                ' Each dated row becomes one grid line, with its date as the effective-from date
                ' and TaxType 10.
                ObjMaster.Info(i).WEF = RS("Date").Value
                ObjMaster.Info(i).IGSTPer = RS("D2").Value
                ObjMaster.Info(i).CGSTPer = RS("D1").Value
                ObjMaster.Info(i).SGSTPer = RS("D8").Value
                ObjMaster.Info(i).PriceBaseTaxBasis = 0
                ObjMaster.Info(i).TaxType = 10
                i = i + 1
                RS.MoveNext()
            Loop
            Status = C_MC.SetTaxCategoryMaster(ObjMaster, DollarUserName)
            SaveLog("Tax Category", ObjMaster.Name, Status)
        End If
        If RS.State = ADODB.ObjectStateEnum.adStateOpen Then RS.Close()
    End Sub

    ''' <summary>
    ''' Same shape as AddAccountGroup, for material-centre groups: ParentGrp 0 makes a primary
    ''' group, and otherwise the parent is found or created first as type 10.
    ''' </summary>
    Public Sub AddMaterialCenterGroup(ByVal P_RS As ADODB.Recordset)

        Dim Status As String
        Dim ObjMaster As New MasterConfig.udtMasterMCGrp
        If ModifyExistingMaster = True Then
            ObjMaster.MasterCode = DollarMasterName2Code(P_RS.Fields("Name").Value, P_RS.Fields("MasterType").Value)
        End If
        If ObjMaster.MasterCode > 0 And ObjMaster.MasterCode < 5000 Then
        Else
            If ModifyExistingMaster = False Then
                Dim MCode As Long
                MCode = DollarMasterName2Code(P_RS.Fields("Name").Value, P_RS.Fields("MasterType").Value)
                If MCode > 0 And MCode < 5000 Then
                    Exit Sub
                End If
            End If
            ObjMaster.Name = P_RS.Fields("Name").Value
            ObjMaster.AliasName = P_RS.Fields("Alias").Value
            If P_RS.Fields("ParentGrp").Value = 0 Then
                ObjMaster.PrimaryGrp = True
                ObjMaster.UnderGrp = 0
            Else
                ObjMaster.PrimaryGrp = False
                ObjMaster.UnderGrp = CreateMasterAuto(P_RS.Fields("ParentGrp").Value, 10)
            End If
            Status = C_MC.SetMCGrpMaster(ObjMaster, DollarUserName)
            SaveLog("MC Group", ObjMaster.Name, Status)
        End If
    End Sub

    ''' <summary>
    ''' Creates a material centre after resolving its stock account (type 2) and its group (type
    ''' 10). Address lines and pin code come from MasterAddressInfo, or are set to empty strings
    ''' when there is no row.
    ''' </summary>
    Public Sub AddMaterialCenter(ByVal P_RS As ADODB.Recordset)

        Dim Status As String
        Dim RS As ADODB.Recordset
        Dim ObjMaster As New MasterConfig.udtMasterMC
        RS = New ADODB.Recordset

        If ModifyExistingMaster = True Then
            ObjMaster.MasterCode = DollarMasterName2Code(P_RS.Fields("Name").Value, P_RS.Fields("MasterType").Value)
        End If
        ' Same 1 to 4999 skip as in AddAccountGroup.
        If ObjMaster.MasterCode > 0 And ObjMaster.MasterCode < 5000 Then
        Else
            If ModifyExistingMaster = False Then
                Dim MCode As Long
                MCode = DollarMasterName2Code(P_RS.Fields("Name").Value, P_RS.Fields("MasterType").Value)
                If MCode > 0 And MCode < 5000 Then
                    Exit Sub
                End If
            End If
            ObjMaster.Name = P_RS.Fields("Name").Value
            ObjMaster.AliasName = P_RS.Fields("Alias").Value
            ObjMaster.PrintName = P_RS.Fields("PrintName").Value
            ObjMaster.StockAccount = CreateMasterAuto(P_RS.Fields("CM2").Value, 2)
            ObjMaster.Group = CreateMasterAuto(P_RS.Fields("ParentGrp").Value, 10)
            ObjMaster.ReflectBSheet = P_RS.Fields("B1").Value
            RS.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            RS.Open("Select * From MasterAddressInfo  Where MasterCode=" & P_RS.Fields("Code").Value, BusyConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)

            If RS.RecordCount > 0 Then

                ObjMaster.Add1 = RS("Address1").Value
                ObjMaster.Add2 = RS("Address2").Value
                ObjMaster.Add3 = RS("Address3").Value
                ObjMaster.Add4 = RS("Address4").Value
                ObjMaster.Pincode = RS("PinCode").Value
            Else
                ObjMaster.Add1 = ""
                ObjMaster.Add2 = ""
                ObjMaster.Add3 = ""
                ObjMaster.Add4 = ""
                ObjMaster.Pincode = ""
            End If
            Status = C_MC.SetMCMaster(ObjMaster, DollarUserName)
            SaveLog("Material Centre", ObjMaster.Name, Status)
        End If
    End Sub

    ''' <summary>
    ''' Creates a salesman with three linked accounts resolved as type 2. The salesman type is
    ''' looked up by the fixed name "Salesman1" among type 117; that lookup never creates anything,
    ''' so the type is 0 when the target lacks it.
    ''' </summary>
    Public Sub AddSalesMan(ByVal P_RS As ADODB.Recordset)

        Dim Status As String
        Dim RS As ADODB.Recordset
        Dim ObjMaster As New MasterConfig.udtMasterSalesMan
        RS = New ADODB.Recordset
        If ModifyExistingMaster = True Then
            ObjMaster.MasterCode = DollarMasterName2Code(P_RS.Fields("Name").Value, P_RS.Fields("MasterType").Value)
        End If
        ' Same 1 to 4999 skip as in AddAccountGroup.
        If ObjMaster.MasterCode > 0 And ObjMaster.MasterCode < 5000 Then
        Else
            If ModifyExistingMaster = False Then
                Dim MCode As Long
                MCode = DollarMasterName2Code(P_RS.Fields("Name").Value, P_RS.Fields("MasterType").Value)
                If MCode > 0 And MCode < 5000 Then
                    Exit Sub
                End If
            End If
            ObjMaster.Name = P_RS.Fields("Name").Value
            ObjMaster.AliasName = P_RS.Fields("Alias").Value
            ObjMaster.PrintName = P_RS.Fields("PrintName").Value
            ObjMaster.SalesManCreditAcc = CreateMasterAuto(P_RS.Fields("CM1").Value, 2)
            ObjMaster.SalesManDebitSaleAmt = CreateMasterAuto(P_RS.Fields("CM2").Value, 2)
            ObjMaster.SalesManDebitPurAmt = CreateMasterAuto(P_RS.Fields("CM4").Value, 2)
            ObjMaster.SalesManType = C_MS.MasterName2Code("Salesman1", 117)
            ObjMaster.Commision = P_RS.Fields("D1").Value
            ' Commission mode mapping: I1 0 → 0, 1 and 4 → 1, 2 → 2, 3 → 3. Any other value leaves
            ' the default.
            If P_RS.Fields("I1").Value = 0 Then
                ObjMaster.CommMode = 0
            Else
                If P_RS.Fields("I1").Value = 4 Then
                    ObjMaster.CommMode = 1
                ElseIf P_RS.Fields("I1").Value = 1 Then
                    ObjMaster.CommMode = 1
                ElseIf P_RS.Fields("I1").Value = 2 Then
                    ObjMaster.CommMode = 2
                ElseIf P_RS.Fields("I1").Value = 3 Then
                    ObjMaster.CommMode = 3
                End If
            End If
            ObjMaster.SalesManAppliedOn = 0
            ObjMaster.CommDetails = CBool(P_RS.Fields("B1").Value)
            ObjMaster.CommFrz = CBool(P_RS.Fields("B2").Value)
            RS.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            RS.Open("Select * From MasterAddressInfo  Where MasterCode=" & P_RS.Fields("Code").Value, BusyConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
            ' Address, email, mobile and telephone are filled only when MasterAddressInfo has a
            ' row; otherwise they keep their defaults.
            If RS.RecordCount > 0 Then
                ObjMaster.Add1 = RS("Address1").Value
                ObjMaster.Add2 = RS("Address2").Value
                ObjMaster.Add3 = RS("Address3").Value
                ObjMaster.Add4 = RS("Address4").Value
                ObjMaster.Email = RS("Email").Value
                ObjMaster.MobNo = RS("Mobile").Value
                ObjMaster.Telno = RS("TelNo").Value
            End If
            Status = C_MC.SetSaleManMaster(ObjMaster, DollarUserName)

            SaveLog("Sales Man", ObjMaster.Name, Status)
        End If
    End Sub

    ''' <summary>
    ''' Creates an account. In modify mode it sets MasterCode and still builds and saves, without
    ''' the 1 to 4999 skip used elsewhere. Group, default sale and purchase types and the first
    ''' salesman are resolved recursively. Address, tax and contact data come from MasterAddressInfo
    ''' and the opening balance from Folio1; accounts under debtor or creditor groups also get
    ''' opening bill references from Tran3. The save is refused, with a logged reason, when the
    ''' group cannot be resolved.
    ''' </summary>
    Public Sub AddAccountMastrer(ByVal P_RS As ADODB.Recordset)

        Dim Status As String
        Dim RS As ADODB.Recordset
        Dim RS7 As ADODB.Recordset
        Dim RS8 As ADODB.Recordset
        Dim ObjMaster As New MasterConfig.udtMasterAcc
        Dim i As Integer
        RS = New ADODB.Recordset
        RS8 = New ADODB.Recordset
        RS8.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        ' Folio1 supplies the opening and previous balances read further down; only its first row
        ' is used.
        RS8.Open("Select * From Folio1  Where MasterCode=" & P_RS.Fields("Code").Value, BusyConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
        If ModifyExistingMaster = True Then
            ObjMaster.MasterCode = DollarMasterName2Code(P_RS.Fields("Name").Value, P_RS.Fields("MasterType").Value)
        End If
        ObjMaster.Name = P_RS.Fields("Name").Value
        ObjMaster.AliasName = P_RS.Fields("Alias").Value
        ObjMaster.PrintName = P_RS.Fields("PrintName").Value
        ' The group is needed twice: it is the save precondition checked at Lebel, and it is the
        ' starting point IsDebtorCredtor walks up from.
        ObjMaster.UnderGrp = CreateMasterAuto(P_RS.Fields("ParentGrp").Value, 1)
        ObjMaster.BillByBill = CBool(P_RS.Fields("B2").Value)
        ObjMaster.CreditDaySale = P_RS.Fields("I2").Value
        ObjMaster.CreditDayPur = P_RS.Fields("I1").Value
        ObjMaster.SpcDefSaleType = CBool(P_RS.Fields("B19").Value)
        ObjMaster.SpcDefPurType = CBool(P_RS.Fields("B20").Value)
        ObjMaster.FreezeSaleType = CBool(P_RS.Fields("B21").Value)
        ObjMaster.FreezePurType = CBool(P_RS.Fields("B22").Value)
        ' Types 13 and 14 both reach AddSaleType, which saves a sale or purchase type according to
        ' the row's own MasterType.
        ObjMaster.DefaultSaleType = CreateMasterAuto(P_RS.Fields("CM6").Value, 13)
        ObjMaster.DefaultPurcType = CreateMasterAuto(P_RS.Fields("CM7").Value, 14)
        ''''=============SalemanName----------------------------

        ObjMaster.udtSalemanDetails.SalesmanName1 = CreateMasterAuto(P_RS.Fields("CM3").Value, 19)
        ' The first salesman slot is always marked as specified, with mode, commission and
        ' applied-on all 0. SpcSalesman turns on only when a salesman code was resolved.
        ObjMaster.udtSalemanDetails.SpecifySalesman1 = True
        ObjMaster.udtSalemanDetails.Mode1 = 0
        ObjMaster.udtSalemanDetails.Commission1 = 0
        ObjMaster.udtSalemanDetails.SalesManAppliedOn1 = 0
        If ObjMaster.udtSalemanDetails.SalesmanName1 > 0 Then
            ObjMaster.SpcSalesman = True
        End If
        ' I14 values 0 to 3 map to TypeDealer 21 to 24; other values leave the default.
        If P_RS.Fields("I14").Value = 0 Then
            ObjMaster.TypeDealer = 21

        ElseIf P_RS.Fields("I14").Value = 1 Then
            ObjMaster.TypeDealer = 22

        ElseIf P_RS.Fields("I14").Value = 2 Then
            ObjMaster.TypeDealer = 23

        ElseIf P_RS.Fields("I14").Value = 3 Then
            ObjMaster.TypeDealer = 24

        End If

        ' Source I5 tax-type codes map to target TaxType codes. For example, 2 gives 15 and 72
        ' gives 1, while 0 and any unlisted code give 14.
        Select Case P_RS.Fields("I5").Value
            Case 2            '''RegisteredGSTDealer
                ObjMaster.TaxType = 15
            Case 11
                ObjMaster.TaxType = 18
            Case 73
                ObjMaster.TaxType = 0
            Case 72
                ObjMaster.TaxType = 1

            Case 71
                ObjMaster.TaxType = 2
            Case 74
                ObjMaster.TaxType = 6

            Case 75
                ObjMaster.TaxType = 7
            Case 83
                ObjMaster.TaxType = 3
            Case 82
                ObjMaster.TaxType = 5
            Case 81
                ObjMaster.TaxType = 4
            Case 84
                ObjMaster.TaxType = 8
            Case 1
                ObjMaster.TaxType = 19
            Case 42
                ObjMaster.TaxType = 10
            Case 43
                ObjMaster.TaxType = 11
            Case 5
                ObjMaster.TaxType = 20
            Case 31
                ObjMaster.TaxType = 21
            Case 32
                ObjMaster.TaxType = 22
            Case 6
                ObjMaster.TaxType = 13
            Case 0
                ObjMaster.TaxType = 14
            Case Else
                ObjMaster.TaxType = 14
        End Select

        ' Folio1 D1 is the opening balance and D4 the previous balance. A positive figure gets
        ' DRCR 2; zero or a negative figure gets 1 and is stored as its absolute value. For
        ' example, D1 = -2500 gives OpnBal 2500 with OpnBalDRCR 1.
        If RS8.RecordCount > 0 Then
            ObjMaster.OpnBal = RS8("D1").Value
            ObjMaster.PrvBal = RS8("D4").Value
            If ObjMaster.OpnBal > 0 Then
                ObjMaster.OpnBalDRCR = 2
            Else
                ObjMaster.OpnBalDRCR = 1
                ObjMaster.OpnBal = (ObjMaster.OpnBal * -1)
            End If
            If ObjMaster.PrvBal > 0 Then
                ObjMaster.PrvBalDRCR = 2
            Else
                ObjMaster.PrvBalDRCR = 1
                ObjMaster.PrvBal = (ObjMaster.PrvBal * -1)
            End If
        End If
        RS.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        RS.Open("Select * From MasterAddressInfo  Where MasterCode=" & P_RS.Fields("Code").Value, BusyConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)

        If RS.RecordCount > 0 Then
            ObjMaster.DrugLic1 = RS("DlNo").Value
            ObjMaster.DrugLic2 = RS("DlNo2").Value
            ObjMaster.Add1 = RS("Address1").Value
            ObjMaster.Add2 = RS("Address2").Value
            ObjMaster.Add3 = RS("Address3").Value
            ObjMaster.Add4 = RS("Address4").Value
            ObjMaster.TelNo = RS("TelNo").Value
            ObjMaster.EMAil = RS("Email").Value
            ObjMaster.MobileNo = RS("Mobile").Value
            ObjMaster.LSTNo = RS("LST").Value
            ObjMaster.CSTNo = RS("TinNo").Value
            ObjMaster.IECode = RS("ST37").Value  '' Fixed 18.11.2012
            ObjMaster.ITPan = RS("ITPan").Value '' Fixed 18.11.2012
            ObjMaster.Ward = RS("ITWARd").Value '' Fixed 18.11.2012
            ObjMaster.ContactPerson = RS("Contact").Value
            ''Optional fields

            ObjMaster.GSTIN = RS("GSTNo").Value

            ' Country, state and city are matched by source name among target types 55, 56 and 57
            ' and are never created. Unmatched values fall back to the fixed names "INDIA",
            ' "Delhi" and "Default City", the last one looked up under type 114.
            ObjMaster.CountryName = C_MS.MasterName2Code(BusyMasterCode2Name(RS("CountryCodeLong").Value), 55)
            If ObjMaster.CountryName = 0 Then
                ObjMaster.CountryName = C_MS.MasterName2Code("INDIA", 55)
            End If
            ObjMaster.StateName = C_MS.MasterName2Code(BusyMasterCode2Name(RS("StateCodeLong").Value), 56)
            If ObjMaster.StateName = 0 Then
                ObjMaster.StateName = C_MS.MasterName2Code("Delhi", 56)
            End If
            ObjMaster.City = C_MS.MasterName2Code(BusyMasterCode2Name(RS("CityCodeLong").Value), 57)
            If ObjMaster.City = 0 Then
                ObjMaster.City = C_MS.MasterName2Code("Default City", 114)
            End If
            ObjMaster.PinCode = RS("PinCode").Value
            ' Transport is stored as text. The CreateMasterGeneralAuto call only ensures a
            ' transport master of that name exists, and its result is discarded.
            ObjMaster.Transport = RS("Transport").Value
            CreateMasterGeneralAuto(RS("Transport").Value, 70)
            ObjMaster.Station = RS("Station").Value

            ObjMaster.BankAccNo = RS("Accno").Value
            ObjMaster.AadhaarNo = RS("C3").Value
            ' The bank named in C4 is created as a type 108 master if needed. An empty name
            ' returns 0, which falls back to the master named "None".
            ObjMaster.BankName = CreateMasterGeneralAuto(RS("C4").Value, 108)
            If ObjMaster.BankName = 0 Then
                ObjMaster.BankName = C_MS.MasterName2Code("None", 108)
            End If
            ObjMaster.IFSCCode = RS("C5").Value
            ObjMaster.Distance = RS("Distance").Value '' Busy Distance
            ObjMaster.Skype = RS("WhatsAppNo").Value '' Mobile Number in Busy
            ObjMaster.Fax = RS("WhatsAppNo").Value '' Mobile Number in Busy

            ' The alternate address and contact fields copy the primary ones, so the target gets
            ' two identical address blocks.
            ObjMaster.AddAlt1 = ObjMaster.Add1
            ObjMaster.AddAlt2 = ObjMaster.Add2
            ObjMaster.AddAlt3 = ObjMaster.Add3
            ObjMaster.AddAlt4 = ObjMaster.Add4
            ObjMaster.CountryNameAlt = ObjMaster.CountryName
            ObjMaster.StateNameAlt = ObjMaster.StateName
            ObjMaster.CityAlt = ObjMaster.City
            ObjMaster.TelNoAlt = ObjMaster.TelNo
            ObjMaster.MobileNoAlt = ObjMaster.MobileNo
            ObjMaster.EMAilAlt = ObjMaster.EMAil
            ObjMaster.ContactPersonAlt = ObjMaster.ContactPerson
            ObjMaster.SkypeAlt = ObjMaster.Skype
#Region "Optional fields"
            ObjMaster.OptFld1 = RS("OF1").Value
            ObjMaster.OptFld2 = RS("OF2").Value
            ObjMaster.OptFld3 = RS("OF3").Value
            ObjMaster.OptFld4 = RS("OF4").Value
            ObjMaster.OptFld5 = RS("OF5").Value
            ObjMaster.OptFld6 = RS("OF6").Value
            ObjMaster.OptFld7 = RS("OF7").Value
            ObjMaster.OptFld8 = RS("OF8").Value
            ObjMaster.OptFld9 = RS("OF9").Value
            ObjMaster.OptFld10 = RS("OF10").Value
#End Region
        End If
        ' Multi Ref
        On Error GoTo Label1
        ' A single multi-currency opening entry at index 0 carries the whole opening balance, with
        ' code 1391 as both MasterCode and Currency. Any error while building it jumps to Label1.
        i = 0
        ReDim Preserve ObjMaster.OpnInfoMultiCurr(i + 1)
        ObjMaster.OpnInfoMultiCurr(i).SrNo = i
        ObjMaster.OpnInfoMultiCurr(i).MasterCode = 1391
        ObjMaster.OpnInfoMultiCurr(i).Currency = 1391
        ObjMaster.OpnInfoMultiCurr(i).OpBalCurr = ObjMaster.OpnBal
        ObjMaster.OpnInfoMultiCurr(i).OpBalRs = ObjMaster.OpnBal
        ObjMaster.OpnInfoMultiCurr(i).DC = ObjMaster.OpnBalDRCR
Label1:
        ' From here any runtime error jumps to Lebel. A failure while reading references therefore
        ' still reaches the group check and the save, keeping the references filled so far.
        On Error GoTo Lebel
        RS7 = New ADODB.Recordset
        RS7.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        ' Opening bill references are Tran3 rows with RecType 1 and VchType 1 for this account, in
        ' SrNo order.
        RS7.Open("Select * From Tran3 Where RecType=1 and Vchtype=1 and MasterCode1=" & P_RS.Fields("Code").Value & " Order by SrNo ", BusyConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
        If RS7.RecordCount = 0 Then GoTo Lebel
        ' IsDebtorCredtor receives the target group code, so the decision follows the target's
        ' group tree. Without references, or outside debtor and creditor groups, only the single
        ' opening entry is kept.
        If IsDebtorCredtor(ObjMaster.UnderGrp) = False Then GoTo Lebel
        i = 0
        Do While RS7.EOF = False
            ' AccRef grows with Preserve inside entry 0, and SrNo numbers the references from 1.
            ReDim Preserve ObjMaster.OpnInfoMultiCurr(0).AccRef(i + 1)
            ObjMaster.OpnInfoMultiCurr(0).AccRef(i).SrNo = i + 1
            ObjMaster.OpnInfoMultiCurr(0).AccRef(i).Method = "New Ref."
            ObjMaster.OpnInfoMultiCurr(0).AccRef(i).MasterCode = 0
            ObjMaster.OpnInfoMultiCurr(0).AccRef(i).RefNo = RS7.Fields("No").Value.ToString.Trim
            ObjMaster.OpnInfoMultiCurr(0).AccRef(i).Dated = RS7.Fields("Date").Value
            ' Value1 is negated. A source Value1 of -1000 gives Amount 1000, DC_Nature 1 and
            ' DebitAmt 1000; a Value1 of 400 gives Amount -400, DC_Nature 2 and CreditAmt 400.
            ObjMaster.OpnInfoMultiCurr(0).AccRef(i).Amount = RS7.Fields("Value1").Value * (-1)
            If ObjMaster.OpnInfoMultiCurr(0).AccRef(i).Amount > 0 Then
                ObjMaster.OpnInfoMultiCurr(0).AccRef(i).DC_Nature = 1 '''Debit
                ObjMaster.OpnInfoMultiCurr(0).AccRef(i).DebitAmt = ObjMaster.OpnInfoMultiCurr(0).AccRef(i).Amount
            Else
                ObjMaster.OpnInfoMultiCurr(0).AccRef(i).DC_Nature = 2 '''Credit
                ObjMaster.OpnInfoMultiCurr(0).AccRef(i).CreditAmt = (ObjMaster.OpnInfoMultiCurr(0).AccRef(i).Amount * -1)
            End If
            ' The original bill amount is taken as an absolute value. When it is 0, it is replaced
            ' by whichever of DebitAmt or CreditAmt is positive.
            ObjMaster.OpnInfoMultiCurr(0).AccRef(i).OrgnalBillAmt = RS7("NewrefAmount").Value
            If ObjMaster.OpnInfoMultiCurr(0).AccRef(i).OrgnalBillAmt < 0 Then
                ObjMaster.OpnInfoMultiCurr(0).AccRef(i).OrgnalBillAmt = ObjMaster.OpnInfoMultiCurr(0).AccRef(i).OrgnalBillAmt * (-1)
            End If
            ' Due to reference amount
            If ObjMaster.OpnInfoMultiCurr(0).AccRef(i).OrgnalBillAmt = 0 And ObjMaster.OpnInfoMultiCurr(0).AccRef(i).DebitAmt > 0 Then
                ObjMaster.OpnInfoMultiCurr(0).AccRef(i).OrgnalBillAmt = ObjMaster.OpnInfoMultiCurr(0).AccRef(i).DebitAmt
            End If
            If ObjMaster.OpnInfoMultiCurr(0).AccRef(i).OrgnalBillAmt = 0 And ObjMaster.OpnInfoMultiCurr(0).AccRef(i).CreditAmt > 0 Then
                ObjMaster.OpnInfoMultiCurr(0).AccRef(i).OrgnalBillAmt = ObjMaster.OpnInfoMultiCurr(0).AccRef(i).CreditAmt
            End If

            ObjMaster.OpnInfoMultiCurr(0).AccRef(i).DueDate = RS7.Fields("DueDate").Value
            ObjMaster.OpnInfoMultiCurr(0).AccRef(i).MultiCur = 0
            ObjMaster.OpnInfoMultiCurr(0).AccRef(i).MiltiCurrAmt = 0

            ' Every reference is placed in the reference group named "Default" (type 115) with
            ' currency 1391 at rate 1. DefaultAmtRS and DefCurrencyAmt keep Value1 with its
            ' original sign.
            ObjMaster.OpnInfoMultiCurr(0).AccRef(i).RefGrp = C_MS.MasterName2Code("Default", 115)
            ObjMaster.OpnInfoMultiCurr(0).AccRef(i).Narration = RS7("Narration").Value
            ObjMaster.OpnInfoMultiCurr(0).AccRef(i).RefCode = 0
            ObjMaster.OpnInfoMultiCurr(0).AccRef(i).AccountRow = 0
            ObjMaster.OpnInfoMultiCurr(0).AccRef(i).MultiCurrSrno = 0
            ObjMaster.OpnInfoMultiCurr(0).AccRef(i).DefaultAmtRS = RS7("Value1").Value
            ObjMaster.OpnInfoMultiCurr(0).AccRef(i).CurrencyCode = 1391
            ObjMaster.OpnInfoMultiCurr(0).AccRef(i).CurrencyRate = 1
            ObjMaster.OpnInfoMultiCurr(0).AccRef(i).DefCurrencyAmt = RS7("Value1").Value ''CHANGE 18.07.2012
            ' BrokerCode is copied as it stands, without going through CreateMasterAuto. A
            ' positive value turns on the first salesman slot.
            ObjMaster.OpnInfoMultiCurr(0).AccRef(i).SaleMan1 = RS7("BrokerCode").Value
            ObjMaster.OpnInfoMultiCurr(0).AccRef(i).SaleMan2 = 0
            ObjMaster.OpnInfoMultiCurr(0).AccRef(i).SaleMan3 = 0
            ObjMaster.OpnInfoMultiCurr(0).AccRef(i).SaleManEnable1 = False
            ObjMaster.OpnInfoMultiCurr(0).AccRef(i).SaleManEnable2 = False
            ObjMaster.OpnInfoMultiCurr(0).AccRef(i).SaleManEnable3 = False
            If ObjMaster.OpnInfoMultiCurr(0).AccRef(i).SaleMan1 > 0 Then
                ObjMaster.OpnInfoMultiCurr(0).AccRef(i).SaleManEnable1 = True
            End If
            ObjMaster.OpnInfoMultiCurr(0).AccRef(i).NepaliDate = ""
            ObjMaster.OpnInfoMultiCurr(0).AccRef(i).NepaliFY = ""
            ObjMaster.OpnInfoMultiCurr(0).AccRef(i).RomanDated = RS7("Date").Value
            i = i + 1
            RS7.MoveNext()
        Loop
Lebel:
        ' A group that could not be resolved blocks the save. The reason text becomes the logged
        ' status, so InitMasterUdt returns 0.
        If ObjMaster.UnderGrp = 0 Then
            Status = "Account Group Not Found"
            GoTo SaveLog
        End If

        Status = C_MC.SetAccountMaster(ObjMaster, DollarUserName)
SaveLog:
        SaveLog("Account", ObjMaster.Name, Status)
    End Sub

    ''' <summary>
    ''' Decides whether an account under a target group receives opening bill references. It returns
    ''' True at once when the configuration keeps non-party accounts bill by bill. Otherwise it
    ''' climbs the group chain through DollarConn until it meets group code 116, 117 or 121 (True)
    ''' or a code with no Master1 row (False). For example, group 200 whose parent is 116 returns
    ''' True on the second pass. After 999 steps without a result the function returns its default
    ''' False.
    ''' </summary>
    Public Function IsDebtorCredtor(ByVal P_GrpCode As Long) As Boolean
        On Error Resume Next
        Dim i As Integer
        Dim RS4 As ADODB.Recordset
        RS4 = New ADODB.Recordset
        If UdtActConfig.udtAccountBillByBillConfigDet.MaintainNonPartyAccBillByBill = True Then
            IsDebtorCredtor = True
            Exit Function
        End If
        For i = 1 To 999
            If P_GrpCode = 116 Or P_GrpCode = 117 Or P_GrpCode = 121 Then ''Customer Sunfry Creditors = 116
                IsDebtorCredtor = True
                If RS4.State = ADODB.ObjectStateEnum.adStateOpen Then RS4.Close()
                Exit Function
            End If
            If RS4.State = ADODB.ObjectStateEnum.adStateOpen Then RS4.Close()
            RS4.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            RS4.Open("Select ParentGrp From Master1  Where Code=" & P_GrpCode, DollarConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockBatchOptimistic)
            If RS4.RecordCount = 0 Then
                IsDebtorCredtor = False
                RS4.Close()
                Exit Function
            Else
                ' The parent code replaces P_GrpCode, so the next pass tests that parent and then
                ' looks up its own parent.
                P_GrpCode = RS4("ParentGrp").Value.ToString
            End If
        Next
        If RS4.State = ADODB.ObjectStateEnum.adStateOpen Then RS4.Close()
    End Function

    ''' <summary>
    ''' Creates an item group: ParentGrp 0 marks it primary, and otherwise the parent is found or
    ''' created first as type 5. Any existing target code from 1 to 4999 ends the routine in either
    ''' mode before anything is built.
    ''' </summary>
    Public Sub AddItemGroup(ByVal P_RS As ADODB.Recordset)

        On Error Resume Next
        Dim Status As String
        Dim ObjMaster As New MasterConfig.udtMasterItemGrp
        If ModifyExistingMaster = True Then
            ObjMaster.MasterCode = DollarMasterName2Code(P_RS.Fields("Name").Value, P_RS.Fields("MasterType").Value)
        End If
        If ObjMaster.MasterCode > 0 And ObjMaster.MasterCode < 5000 Then
            Exit Sub
        End If
        If ModifyExistingMaster = False Then
            Dim MCode As Long
            MCode = DollarMasterName2Code(P_RS.Fields("Name").Value, P_RS.Fields("MasterType").Value)
            If MCode > 0 And MCode < 5000 Then
                Exit Sub
            End If
        End If
        ObjMaster.Name = P_RS.Fields("Name").Value
        ObjMaster.AliasName = P_RS.Fields("Alias").Value
        If P_RS.Fields("ParentGrp").Value = 0 Then
            ObjMaster.PrimaryGrp = True
            ObjMaster.UnderGrp = 0
        Else
            ObjMaster.PrimaryGrp = False
            ObjMaster.UnderGrp = CreateMasterAuto(P_RS.Fields("ParentGrp").Value, 5)
        End If
        Status = C_MC.SetItemGrpMaster(ObjMaster, DollarUserName)
        SaveLog("Item Group", ObjMaster.Name, Status)
    End Sub

    ''' <summary>
    ''' Creates a sale type (source MasterType 13) or a purchase type (14) from one row. The row's
    ''' MasterType chooses between SetSaleTypeMaster and SetPurchaseTypeMaster and sets the log
    ''' label.
    ''' </summary>
    Public Sub AddSaleType(ByVal P_RS As ADODB.Recordset)

        Dim Status As String
        Dim ObjMaster As New MasterConfig.udtMasterSalePurchaseType
        If ModifyExistingMaster = True Then
            ObjMaster.MasterCode = DollarMasterName2Code(P_RS.Fields("Name").Value, P_RS.Fields("MasterType").Value)
        End If
        ' Same 1 to 4999 skip as in AddAccountGroup.
        If ObjMaster.MasterCode > 0 And ObjMaster.MasterCode < 5000 Then
        Else
            If ModifyExistingMaster = False Then
                Dim MCode As Long
                MCode = DollarMasterName2Code(P_RS.Fields("Name").Value, P_RS.Fields("MasterType").Value)
                If MCode > 0 And MCode < 5000 Then
                    Exit Sub
                End If
            End If
            ObjMaster.Name = P_RS.Fields("Name").Value
            ''=============CGST
            ObjMaster.CGST = P_RS.Fields("D1").Value
            ObjMaster.SGST = P_RS.Fields("D4").Value
            ObjMaster.IGST = P_RS.Fields("D1").Value
            ObjMaster.Region = P_RS.Fields("I1").Value
            ' The goods account and the three tax accounts are source account codes resolved as
            ' type 2. A resolved goods account sets AccInfo to 1, and otherwise it is 2.
            ObjMaster.GoodsAcc = CreateMasterAuto(P_RS.Fields("CM1").Value, 2)

            ObjMaster.TaxAccCGST = CreateMasterAuto(P_RS.Fields("CM7").Value, 2)
            ObjMaster.TaxAccSGST = CreateMasterAuto(P_RS.Fields("CM8").Value, 2)
            ObjMaster.TaxAccIGST = CreateMasterAuto(P_RS.Fields("CM10").Value, 2)

            ' The C1 text is split by position: its last 30 characters become the heading and its
            ' first 50 the description. A 20-character C1 therefore fills both with the same text.
            ObjMaster.InvHeading = Right(P_RS.Fields("C1").Value, 30)
            ObjMaster.InvDescription = Left(P_RS.Fields("C1").Value, 50)
            ObjMaster.CalTaxOn = P_RS.Fields("D2").Value
            ObjMaster.TaxInclu = P_RS.Fields("B13").Value
            ObjMaster.CalMRP = P_RS.Fields("B16").Value  ' CHANGE 4.4.2018
            If ObjMaster.GoodsAcc > 0 Then
                ObjMaster.AccInfo = 1
            Else
                ObjMaster.AccInfo = 2
            End If

            ' Transaction type: B18 comes first (0), then B26 (3), otherwise 1. Tax type takes the
            ' first True among B3 (2), B2 (3), B6 (6) and b28 (7), otherwise 0.
            If P_RS.Fields("B18").Value = True Then
                ObjMaster.TypeTrans = 0
            ElseIf P_RS.Fields("B26").Value = True Then
                ObjMaster.TypeTrans = 3
            Else
                ObjMaster.TypeTrans = 1
            End If
            If P_RS.Fields("B3").Value = True Then
                ObjMaster.TaxType = 2
            ElseIf P_RS.Fields("B2").Value = True Then
                ObjMaster.TaxType = 3
            ElseIf P_RS.Fields("B6").Value = True Then
                ObjMaster.TaxType = 6
            ElseIf P_RS.Fields("b28").Value = True Then
                ObjMaster.TaxType = 7
            ElseIf P_RS.Fields("b28").Value = True Then
                ObjMaster.TaxType = 7
            Else
                ObjMaster.TaxType = 0
            End If
            If P_RS.Fields("MasterType").Value = 13 Then
                Status = C_MC.SetSaleTypeMaster(ObjMaster, DollarUserName)
                SaveLog("Sale Type", ObjMaster.Name, Status)
            Else
                Status = C_MC.SetPurchaseTypeMaster(ObjMaster, DollarUserName)
                SaveLog("Purc. Type", ObjMaster.Name, Status)
            End If
        End If
    End Sub

#End Region

#Region "Loging And Message Box"

    ''' <summary>
    ''' Records the outcome for one master in three places: LastMasterStatus (read by
    ''' InitMasterUdt), a row in DollarTBSummary tagged with FormID through MyAtConn, and a
    ''' fixed-width line in UDT_LogArray. An empty status is replaced by "Blank" first, so neither
    ''' the table nor the array holds an empty status. Errors are ignored, so logging does not stop
    ''' the caller.
    ''' </summary>
    Public Sub SaveLog(ByVal MasterType, ByVal MasterName, ByVal Status)

        On Error Resume Next
        If Status = "" Then
            Status = "Blank"
        End If
        LastMasterStatus = Status
        Dim P_MasterType As String
        Dim P_MasterName As String

        ' LSet pads or cuts the text to fixed widths, 20 for the type and 40 for the name, so the
        ' array lines align. A 50-character name keeps only its first 40 characters.
        P_MasterType = LSet(MasterType, 20)
        P_MasterName = LSet(MasterName, 40)

        ' Single quotes in the name and status are doubled so they stay inside the SQL literals.
        ' The table receives the unpadded values.
        MyAtConn.Execute("Insert Into DollarTBSummary  (FormID,RecType,C1,C2,CStatus) Values  ('" & FormID & "',1,'" & MasterType & "','" & MasterName.ToString.Replace("'", "''") & "','" & Status.ToString.Replace("'", "''") & "')")
        SaveStrInArray(P_MasterType & " ! " & P_MasterName & " ! " & Status)
    End Sub

    ''' <summary>
    ''' Stores the line at UDT_Row and then moves UDT_Row on. The array is not resized here, so its
    ''' existing size limits how many lines can be stored.
    ''' </summary>
    Public Sub SaveStrInArray(ByVal Str As String)
        UDT_LogArray(UDT_Row) = Str
        UDT_Row = UDT_Row + 1
    End Sub

    ''' <summary>
    ''' Compacts the target database file into a file beside the executable, using the MasterConfig
    ''' passed in; that parameter hides the module field of the same name. The file path is the
    ''' second semicolon-separated part of DollarConn_ConnectionString with "Data Source=" removed.
    ''' For example, "Provider=X;Data Source=C:\d\co.mdb" gives C:\d\co.mdb, so Data Source has to
    ''' be the second part.
    ''' </summary>
    Public Sub CompactDataBase(ByVal C_MC As MasterConfig)
        On Error Resume Next
        Dim FilePath As String
        Dim A_ConnectionString() As String
        A_ConnectionString = Split(DollarConn_ConnectionString, ";")
        FilePath = A_ConnectionString(1)
        FilePath = FilePath.Replace("Data Source=", "")
        Dim Path As String = System.IO.Path.GetDirectoryName(Application.ExecutablePath)
        C_MC.CompactDatabase(FilePath, Path & "\tempdb2023.dds", "YOUR_DATABASE_PASSWORD")
    End Sub


#End Region

End Module
End Namespace
