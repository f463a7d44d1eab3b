''' <summary>
''' The screen's jobs and the rules they rest on, through the served site as a browser uses it.
''' </summary>
Public Class OpeningStockTests
    Implements IClassFixture(Of SiteHost)

    ''' <summary>
    ''' Through IClassFixture, every test in the class shares one SiteHost, and with it one served
    ''' site and one database. Rows saved by one test stay for the others, so each saving test works
    ''' on an item of its own.
    ''' </summary>
    Private ReadOnly _host As SiteHost

    Public Sub New(ByVal host As SiteHost)
        _host = host
    End Sub

    ''' <summary>
    ''' Each call makes a new Browser with its own cookies, so every page is a separate session
    ''' signed in to the given store, which is T1 unless named.
    ''' </summary>
    Private Function OpenItem(ByVal itemId As String, Optional ByVal store As String = "T1") As Browser
        Dim browser As New Browser(_host)
        browser.Open(store, itemId)
        Return browser
    End Function

    ' ---- The jobs ----

    <Fact>
    Public Sub OpenShowsTheItemAndItsSavedRows()
        Dim page = OpenItem("A001")
        Assert.Equal({"Amoxicillin 250mg Capsule"}, page.Texts("lblItem"))
        Assert.Equal({"3", "4", "2.000", "No", "Antibiotics", "Capsules"}, {"lblPack", "lblstrip", "lblPurRate", "lblPurType", "lblCategory", "lblGroup"}.Select(Function(id) page.Texts(id).Single()))
        Assert.Equal("01/04/2026", page.Value("txtOpeningDate"))
        ' Item A001 in T1 opens with saved batches A1 and A2, a stock of 150 and a value of
        ' 250.00.
        Assert.Equal({"A1", "A2"}, page.Texts("lblBatchNo"))
        Assert.Equal({"150"}, page.Texts("lblStock"))
        Assert.Equal({"250.00"}, page.Texts("lblValue"))
        Assert.Empty(page.Messages())
    End Sub

    <Fact>
    Public Sub SupplierLookUpListsAndMarksEveryMatch()
        Dim html = OpenItem("A001").LoadAjax("Supplier", "ab")
        ' Matching ignores case: "ab" is found inside "Abbott" and "Cable", each match is wrapped
        ' in red, and a supplier without it is left out.
        Assert.Contains("SelectSupplier('Abbott Healthcare','SU01')", html)
        Assert.Contains("<span style='color:red'>ab</span>bott Healthcare", html)
        Assert.Contains("C<span style='color:red'>ab</span>le Pharma Distributors", html)
        Assert.DoesNotContain("Medline", html)
    End Sub

    <Fact>
    Public Sub TaxLookUpListsTaxesAndCutsLongDescriptions()
        Dim html = OpenItem("A001").LoadAjax("Tax", "ex")
        ' The InsertTaxes call carries the full description. The shown text keeps only its first
        ' twelve characters, "Exempted Med", followed by "...".
        Assert.Contains("InsertTaxes('Exempted Medicines Tax Free','TX02','rptSupplier_ctl01_txtTax','0','0','0','EX','N')", html)
        Assert.Contains("><span style='color:red'>ex</span>empted Med...</a>", html)
        Assert.DoesNotContain("Gst", html)
    End Sub

    <Fact>
    Public Sub AddRowAppendsTheEntryNumberedAndRecountsTheTotals()
        Dim page = OpenItem("A001")
        page.TypeEntry("A3", "10")
        page.Click("imgAdd")
        Assert.Empty(page.Messages())
        Assert.Equal({"1", "2", "3"}, page.Texts("lblSlNo"))
        Assert.Equal({"A1", "A2", "A3"}, page.Texts("lblBatchNo"))
        Assert.Equal({"Abbott Healthcare", "Cable Pharma Distributors", "Medline Traders"}, page.Texts("lblSupplier"))
        ' The new row adds its 10 units to the stock, 150 + 10 = 160, and 10 × rate 2 to the
        ' value, 250.00 + 20 = 270.00. The entry row is emptied afterwards.
        Assert.Equal({"160"}, page.Texts("lblStock"))
        Assert.Equal({"270.00"}, page.Texts("lblValue"))
        Assert.Equal("", page.Value("txtSupplier"))
    End Sub

    <Fact>
    Public Sub EditMovesTheRowIntoTheEntryRowAndTheNextAddReplacesIt()
        Dim page = OpenItem("A001")
        page.Click("imgEdit", 1)
        ' Editing the second row loads its values and sets hdnSlno to its serial number 2. The
        ' next add then replaces that row instead of appending, so quantity 70 gives a stock of
        ' 100 + 70 = 170.
        Assert.Equal({"Cable Pharma Distributors", "SU02", "A2", "50", "2", "TX01"}, {"txtSupplier", "hdnSuppCode", "txtBatchNo", "txtQty", "hdnSlno", "hidFtaxTypeCode"}.Select(Function(id) page.Value(id)))
        page.Type("txtQty=70")
        page.Click("imgAdd")
        Assert.Equal({"A1", "A2"}, page.Texts("lblBatchNo"))
        Assert.Equal({"100", "70"}, page.Texts("lblQty"))
        Assert.Equal({"170"}, page.Texts("lblStock"))
        ' A removed row of the same supplier does not stop the edit.
        page.TypeEntry("A3", "10")
        page.Type("txtSupplier=Cable Pharma Distributors", "hdnSuppCode=SU02")
        page.Click("imgAdd")
        ' Row index 2 is the just-added A3 of supplier SU02. Once deleted, it no longer blocks a
        ' later edit of A2, which has the same supplier.
        page.Click("imgDelete", 2)
        page.Click("imgEdit", 1)
        page.Type("txtQty=60")
        page.Click("imgAdd")
        Assert.Equal({"100", "60"}, page.Texts("lblQty"))
    End Sub

    <Fact>
    Public Sub DeleteHidesAnUnsavedRowAndRecountsTheTotals()
        Dim page = OpenItem("A001")
        page.TypeEntry("A3", "10")
        page.Click("imgAdd")
        page.Click("imgDelete", 2)
        ' Deleting the unsaved row hides it and returns the totals to the opened 150 and 250.00.
        Assert.Equal({"A1", "A2"}, page.Texts("lblBatchNo"))
        Assert.Equal({"150"}, page.Texts("lblStock"))
        Assert.Equal({"250.00"}, page.Texts("lblValue"))
    End Sub

    <Fact>
    Public Sub ClearBlanksSupplierBatchQuantityAndTax()
        Dim page = OpenItem("A001")
        page.Click("imgEdit", 1)
        page.Click("imgclear")
        Assert.Equal({"", "", "", "", "", "", ""}, {"hdnSlno", "txtSupplier", "hdnSuppCode", "txtBatchNo", "txtQty", "txtTax", "hidFtaxTypeCode"}.Select(Function(id) page.Value(id)))
        ' Clear keeps the expiry date loaded from the edited row A2.
        Assert.Equal("30/06/2028", page.Value("txtExpDate"))
    End Sub

    <Fact>
    Public Sub SaveStoresTheRows()
        Dim page = OpenItem("A005")
        page.TypeEntry("R1", "10")
        page.Click("imgAdd")
        page.Click("btSave")
        Assert.Equal({"Info: Data Saved Successfully"}, page.Messages())
        ' The typed expiry 31/12/2027 is stored as text beginning 2027-12-31. The same 10 units
        ' appear both in the opening row and in the batch's stock.
        Assert.Equal(10.0, _host.Scalar("SELECT QTY FROM OPENING_STOCK WHERE ITEM_CODE = 'A005' AND BATCH_NO = 'R1' AND SU_CODE = 'SU03' AND EXP_DATE LIKE '2027-12-31%'"))
        Assert.Equal(10.0, _host.Scalar("SELECT QTY FROM BATCH_STOCK WHERE STORE_CODE = 'T1' AND ITEM_CODE = 'A005' AND BATCH_NO = 'R1'"))
    End Sub

    ' ---- Open ----

    <Fact>
    Public Sub OpenInAStoreWhoseMonthlyProcessRanWarnsAndLocksEntry()
        Dim page = OpenItem("A001", "T2")
        ' Store T2 has a monthly process date, so only the warning shows and every entry control
        ' and button is disabled. The same item in T1 stays open.
        Assert.Equal({"Warning: Monthly stock processed, Cannot enter opening stock"}, page.Messages())
        ' A ")" directly followed by "Sys.Application" would mean one registered script ran into
        ' the next. The semicolon that RunScript appends keeps them apart.
        Assert.DoesNotMatch("\)Sys\.Application", page.Html)
        Assert.All({"txtOpeningDate", "txtSupplier", "txtBatchNo", "txtExpDate", "txtQty", "ddlRateUnit", "txtRate", "ddlMrpUnit", "txtOriginalMrp", "txtMrp", "txtTax", "imgAdd", "imgclear", "btSave"},
                   Sub(id) Assert.True(page.IsDisabled(id), id))
        Assert.False(OpenItem("A001").IsDisabled("txtSupplier"))
    End Sub

    <Fact>
    Public Sub WithoutSessionTheScreenSendsToSignInAndTheLookUpAnswersSessionExpired()
        Using client As New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False})
            Dim response = client.GetAsync(_host.BaseUrl & "/PharmacyStore/StoreOpeningStockEntry.aspx?ItemId=A001").Result
            Assert.Equal(HttpStatusCode.Found, response.StatusCode)
            ' With no session, the screen answers 302 to the configured sign-in address. Its
            ' ReturnUrl is encoded by HttpUtility.UrlEncode with lower-case hex, such as %2f.
            Assert.Equal("/SignIn.ashx?ReturnUrl=%2fPharmacyStore%2fStoreOpeningStockEntry.aspx%3fItemId%3dA001", response.Headers.Location.OriginalString)
        End Using
        Dim page As New Browser(_host)
        ' A Browser that never opened the screen has no session, so the look-up reports Session
        ' Expired. A signed-in look-up with no match reports No Data Found.
        Assert.Contains("Session Expired", page.LoadAjax("Supplier", "ab"))
        Assert.Contains("No Data Found", OpenItem("A001").LoadAjax("Tax", "zz"))
    End Sub

    ' ---- Add ----

    <Theory>
    <InlineData("hdnSuppCode=", "Supplier name Cannot be Blank")>
    <InlineData("txtBatchNo=", "Batch Cannot be Empty")>
    <InlineData("txtExpDate=", "Expiry Date Cannot be Empty")>
    <InlineData("txtQty=", "Item Qty Cannot be Blank")>
    <InlineData("txtQty=0", "Item Qty or Loose Qty Cannot be Zero")>
    <InlineData("txtRate=0", "Item Purchase Rate should be greater than Zero ")>
    <InlineData("txtOriginalMrp=1", "MRP  should be greater than Purchase Rate ")>
    <InlineData("txtMrp=1", "Selling price should be greater than purchase rate")>
    <InlineData("hidFtaxTypeCode=", "Tax Cannot be Blank")>
    <InlineData("txtExpDate=31/02/2027", "Invalid Date ")>
    <InlineData("hdnSuppCode=SU02;txtBatchNo=A2", "Batch Already Exist")>
    Public Sub AddRejectsAnInvalidEntryWithItsMessage(ByVal change As String, ByVal message As String)
        Dim page = OpenItem("A001")
        page.TypeEntry("A3", "10")
        ' Each case starts from the valid entry and overrides one or two fields, separated by ";".
        ' The add must fail with exactly that one warning, trailing spaces included, and leave the
        ' grid as loaded. For example, SU02 with batch A2 repeats the saved second row and gives
        ' Batch Already Exist, while 31/02/2027 is no real date.
        page.Type(change.Split(";"c))
        page.Click("imgAdd")
        Assert.Equal({"Warning: " & message}, page.Messages())
        Assert.Equal({"A1", "A2"}, page.Texts("lblBatchNo"))
    End Sub

    ' ---- Edit ----

    <Fact>
    Public Sub EditLocksTheQuantityOnlyWhenTheBatchStockIsNeitherZeroNorTheRowQuantity()
        Dim page = OpenItem("A001")
        ' As the test name states, the saved row A1 locks its quantity, the saved row A2 does not,
        ' and a new unsaved row does not.
        page.Click("imgEdit", 0)
        Assert.True(page.IsDisabled("txtQty"))
        page.Click("imgEdit", 1)
        Assert.False(page.IsDisabled("txtQty"))
        page.Click("imgclear")
        page.TypeEntry("A3", "10")
        page.Click("imgAdd")
        page.Click("imgEdit", 2)
        Assert.False(page.IsDisabled("txtQty"))
    End Sub

    ' ---- Save ----

    <Fact>
    Public Sub SaveConvertsPackAndBoxEntriesToSingleUnitsWithTheInventoryDecimals()
        Dim page = OpenItem("A002")
        page.TypeEntry("P1", "2")
        ' The stored values trace the conversion. Two packs at 10 store 6 units at 3.333, so a
        ' pack holds 3 units. Box prices 20 and 15 become 1.667 and 1.25, so a box holds 12. One
        ' box at 24 becomes 12 units at 2. Every stored unit type is N.
        page.Type("ddlRateUnit=P", "txtRate=10", "ddlMrpUnit=B", "txtOriginalMrp=20", "txtMrp=15")
        page.Click("imgAdd")
        page.TypeEntry("B1", "1")
        page.Type("ddlRateUnit=B", "txtRate=24", "ddlMrpUnit=N", "txtOriginalMrp=30", "txtMrp=25")
        page.Click("imgAdd")
        page.Click("btSave")
        Assert.Equal({"Info: Data Saved Successfully"}, page.Messages())
        Assert.Equal("6.0|N|3.333|N|1.667|1.25", _host.Scalar("SELECT QTY || '|' || PUR_TYPE || '|' || PUR_RATE || '|' || MRP_TYPE || '|' || ORIGINAL_MRP || '|' || MRP FROM OPENING_STOCK WHERE ITEM_CODE = 'A002' AND BATCH_NO = 'P1'"))
        Assert.Equal("12|N|2|N|30|25", _host.Scalar("SELECT CAST(QTY AS INTEGER) || '|' || PUR_TYPE || '|' || CAST(PUR_RATE AS INTEGER) || '|' || MRP_TYPE || '|' || CAST(ORIGINAL_MRP AS INTEGER) || '|' || CAST(MRP AS INTEGER) FROM OPENING_STOCK WHERE ITEM_CODE = 'A002' AND BATCH_NO = 'B1'"))
    End Sub

    <Fact>
    Public Sub SaveGivesAnItemWithoutBatchesAnExpiryTenYearsOn()
        Dim page = OpenItem("A003")
        ' The empty batch is accepted for A003, and the saved expiry is today plus ten years
        ' rather than the typed 31/12/2027.
        page.TypeEntry("", "5")
        page.Click("imgAdd")
        page.Click("btSave")
        Assert.Equal({"Info: Data Saved Successfully"}, page.Messages())
        Assert.Equal(DateTime.Today.AddYears(10), CDate(_host.Scalar("SELECT EXP_DATE FROM OPENING_STOCK WHERE ITEM_CODE = 'A003'")))
    End Sub

    <Fact>
    Public Sub SaveUpdatesSavedRowsDeletesRemovedOnesAndMovesTheBatchStock()
        Dim page = OpenItem("A004")
        ' Row 0 of A004 is edited to 80 and row 1 is deleted before a single save. Row OS3 keeps
        ' 80 and batch X1 ends at 80. The deleted row's batch X2 stays with 0, and reopening lists
        ' only X1.
        page.Click("imgEdit", 0)
        page.Type("txtQty=80")
        page.Click("imgAdd")
        page.Click("imgDelete", 1)
        page.Click("btSave")
        Assert.Equal({"Info: Data Saved Successfully"}, page.Messages())
        Assert.Equal("OS3 80", _host.Scalar("SELECT GROUP_CONCAT(ITC_DOCNO || ' ' || CAST(QTY AS INTEGER)) FROM OPENING_STOCK WHERE ITEM_CODE = 'A004'"))
        Assert.Equal("X1 80,X2 0", _host.Scalar("SELECT GROUP_CONCAT(BATCH_NO || ' ' || CAST(QTY AS INTEGER)) FROM (SELECT * FROM BATCH_STOCK WHERE ITEM_CODE = 'A004' ORDER BY BATCH_NO)"))
        Assert.Equal({"X1"}, OpenItem("A004").Texts("lblBatchNo"))
    End Sub

    <Fact>
    Public Sub SaveWithNoRowsOrAnInvalidOpeningDateStoresNothing()
        Dim page = OpenItem("A006")
        ' Saving with no rows warns "No Data to Save.". Month 13 in the opening date is refused
        ' before anything is stored, so A006 has no opening rows.
        page.Click("btSave")
        Assert.Equal({"Warning: No Data to Save."}, page.Messages())
        page.TypeEntry("Z1", "5")
        page.Click("imgAdd")
        page.Type("txtOpeningDate=31/13/2026")
        page.Click("btSave")
        Assert.Equal({"Warning: Invalid Opening Date "}, page.Messages())
        Assert.Equal(0L, _host.Scalar("SELECT COUNT(*) FROM OPENING_STOCK WHERE ITEM_CODE = 'A006'"))
    End Sub
End Class
