' Lets a user enter and save the opening stock of one item, named by the ItemId query value, for
' the store counter held in session. Each stock row records a supplier, batch, expiry, quantity,
' rate, MRP and tax. On first load the page reads the item details and decimal settings, binds any
' saved opening stock rows into rptSupplier, and enables or locks the form depending on whether
' the monthly process has already run. The repeater footer serves as the entry form. AddRow,
' EditItem and Delete each rebuild a DataTable from the posted repeater controls and rebind it,
' and rptSupplier_ItemDataBound recomputes the stock and value totals during every bind.
' btSave_Click converts each editable row's quantity and rates to single units and sends the whole
' list to SaveOpeningStock in one call, while the shared LoadAjax method returns HTML supplier and
' tax pick lists to the page's client script.
Imports System.Data
Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.WebService
Imports System.Web.Services.Protocols
Imports System.Web.Script.Services
Imports Cylaza.Mediware.CAS.Domain
Imports System.ComponentModel
Imports Cylaza.Mediware.CAS.Core
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Partial Class PharmacyStore_StoreOpeningStockEntry
    Inherits System.Web.UI.Page
    Dim decimalCount As Decimal
    ''' <summary>
    ''' Helper used for the session check, date parsing and formatting, client script registration
    ''' and log writing; LoadAjax creates its own because a Shared method cannot reach this instance
    ''' field.
    ''' </summary>
    Dim _genFun As New GenFunction
    ''' <summary>
    ''' Data access object used for hospital settings, item details, stock rows and saving; LoadAjax
    ''' also creates its own copy for the same reason as _genFun.
    ''' </summary>
    Dim _PharmacyStoreBLL As New PharmacyStoreBLL
    ''' <summary>
    ''' Running quantity total filled by rptSupplier_ItemDataBound. It is never reset between binds,
    ''' but on the paths shown a request binds saved rows at most once, and the empty bind in
    ''' FillSupplierRepeater adds nothing.
    ''' </summary>
    Dim OpStock As Double = 0.0
    ''' <summary>
    ''' Running total of quantity times rate, scaled by each row's rate unit, shown in lblValue with
    ''' ADecimal places.
    ''' </summary>
    Dim OpValue As Double = 0.0

    Dim totQty As Double = 0.0

    ''' <summary>
    ''' Decimal places for purchase rate and MRP, read from HON_INVENTORYDECIMAL; reloaded in
    ''' FillItemDetails, rptSupplier_ItemDataBound and QtyAndRateTypeConvertion.
    ''' </summary>
    Public InveDecimal As Integer
    ''' <summary>
    ''' Decimal places, from HON_DECIMAL, used when formatting the stock value shown in lblValue.
    ''' </summary>
    Public ADecimal As Integer
    ''' <summary>
    ''' Loaded from the same HON_DECIMAL setting as ADecimal.
    ''' </summary>
    Public QtyDecimal As Integer
    ''' <summary>
    ''' On the first request the order of calls matters. FillItemDetails binds an empty repeater so
    ''' the footer exists, BindRepeaters rebinds it with any saved rows, and only after that can
    ''' EnableControls or DisableControls find the footer controls. On postbacks the repeater is
    ''' rebuilt from view state instead.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            _genFun.CheckSession()

            If Not IsPostBack Then
                ' Strip and pack counts start at 0 and are overwritten by BindRepeaters only when
                ' saved rows exist; btSave_Click reads them with CInt.
                hdnStrip.Value = 0
                hdnPack.Value = 0
                hdnBatchReqd.Value = ""

                ' Today is the default; BindRepeaters replaces it with the saved document date
                ' when rows exist.
                txtOpeningDate.Text = _genFun.GetDateString(DateTime.Now, "dd/MM/yyyy")
                FillItemDetails(Request("ItemId"))
                BindRepeaters()

                ' The first cell of the first row decides editing: DBNull means entry stays open,
                ' and any value locks the form with a warning. A null result or an empty table
                ' enables the save button without calling EnableControls.
                Dim _dtResult = _PharmacyStoreBLL.CheckMonthlyProcessDate(Session("StoreCounter"))

                If Not IsNothing(_dtResult) Then
                    If _dtResult.Rows.Count > 0 Then
                        If IsDBNull(_dtResult.Rows(0).Item(0)) Then
                            EnableControls()
                        Else

                            _genFun.RunScript(Me, "ShowError('Warning','Monthly stock processed, Cannot enter opening stock')", False)

                            DisableControls()

                        End If
                    Else
                        btSave.Enabled = True
                    End If
                Else
                    btSave.Enabled = True
                End If

            Else
                _genFun.RunScript(Me, "DateFunction();", False)
            End If


        Catch ex As Exception
            ' Errors are only logged; the page still renders with whatever state was set before
            ' the failure.
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod.Name & " , Exception: " & _
                   ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Locks the header date, the save button and every input and button in the repeater footer.
    ''' The footer is the last control of rptSupplier after a bind, and FindControl on its first
    ''' child resolves within that footer item, so this must run after the repeater has been bound.
    ''' </summary>
    Private Sub DisableControls()

        btSave.Enabled = False

        txtOpeningDate.Enabled = False

        CType(rptSupplier.Controls(rptSupplier.Controls.Count - 1).Controls(0).FindControl("txtSupplier"), HtmlInputText).Disabled = True

        CType(rptSupplier.Controls(rptSupplier.Controls.Count - 1).Controls(0).FindControl("txtBatchNo"), HtmlInputText).Disabled = True

        CType(rptSupplier.Controls(rptSupplier.Controls.Count - 1).Controls(0).FindControl("txtExpDate"), HtmlInputText).Disabled = True

        CType(rptSupplier.Controls(rptSupplier.Controls.Count - 1).Controls(0).FindControl("txtQty"), HtmlInputText).Disabled = True

        CType(rptSupplier.Controls(rptSupplier.Controls.Count - 1).Controls(0).FindControl("ddlRateUnit"), DropDownList).Enabled = False
        CType(rptSupplier.Controls(rptSupplier.Controls.Count - 1).Controls(0).FindControl("txtRate"), HtmlInputText).Disabled = True


        CType(rptSupplier.Controls(rptSupplier.Controls.Count - 1).Controls(0).FindControl("ddlMrpUnit"), DropDownList).Enabled = False
        CType(rptSupplier.Controls(rptSupplier.Controls.Count - 1).Controls(0).FindControl("txtOriginalMrp"), HtmlInputText).Disabled = True
        CType(rptSupplier.Controls(rptSupplier.Controls.Count - 1).Controls(0).FindControl("txtMrp"), HtmlInputText).Disabled = True

        CType(rptSupplier.Controls(rptSupplier.Controls.Count - 1).Controls(0).FindControl("txtTax"), HtmlInputText).Disabled = True

        CType(rptSupplier.Controls(rptSupplier.Controls.Count - 1).Controls(0).FindControl("imgAdd"), ImageButton).Enabled = False
        CType(rptSupplier.Controls(rptSupplier.Controls.Count - 1).Controls(0).FindControl("imgclear"), ImageButton).Enabled = False


    End Sub

    ''' <summary>
    ''' Reverses DisableControls through the same footer lookup, with the same requirement that the
    ''' repeater is already bound.
    ''' </summary>
    Private Sub EnableControls()

        btSave.Enabled = True

        txtOpeningDate.Enabled = True

        CType(rptSupplier.Controls(rptSupplier.Controls.Count - 1).Controls(0).FindControl("txtSupplier"), HtmlInputText).Disabled = False

        CType(rptSupplier.Controls(rptSupplier.Controls.Count - 1).Controls(0).FindControl("txtBatchNo"), HtmlInputText).Disabled = False

        CType(rptSupplier.Controls(rptSupplier.Controls.Count - 1).Controls(0).FindControl("txtExpDate"), HtmlInputText).Disabled = False

        CType(rptSupplier.Controls(rptSupplier.Controls.Count - 1).Controls(0).FindControl("txtQty"), HtmlInputText).Disabled = False

        CType(rptSupplier.Controls(rptSupplier.Controls.Count - 1).Controls(0).FindControl("ddlRateUnit"), DropDownList).Enabled = True
        CType(rptSupplier.Controls(rptSupplier.Controls.Count - 1).Controls(0).FindControl("txtRate"), HtmlInputText).Disabled = False


        CType(rptSupplier.Controls(rptSupplier.Controls.Count - 1).Controls(0).FindControl("ddlMrpUnit"), DropDownList).Enabled = True
        CType(rptSupplier.Controls(rptSupplier.Controls.Count - 1).Controls(0).FindControl("txtOriginalMrp"), HtmlInputText).Disabled = False
        CType(rptSupplier.Controls(rptSupplier.Controls.Count - 1).Controls(0).FindControl("txtMrp"), HtmlInputText).Disabled = False

        CType(rptSupplier.Controls(rptSupplier.Controls.Count - 1).Controls(0).FindControl("txtTax"), HtmlInputText).Disabled = False

        CType(rptSupplier.Controls(rptSupplier.Controls.Count - 1).Controls(0).FindControl("imgAdd"), ImageButton).Enabled = True
        CType(rptSupplier.Controls(rptSupplier.Controls.Count - 1).Controls(0).FindControl("imgclear"), ImageButton).Enabled = True


    End Sub

    ''' <summary>
    ''' Loads the saved opening stock rows for this item and store. When rows exist it takes the
    ''' date and the strip and pack counts from the first row, adds a numbered SLNO column and binds
    ''' the rows; otherwise the empty bind from FillSupplierRepeater stays in place.
    ''' </summary>
    Private Sub BindRepeaters()
        'Opening Stock

        Try
            Dim _dtTobeServed As DataTable = _PharmacyStoreBLL.GetOpeningStock(Request("ItemId"), Session("StoreCounter"))
            If Not IsNothing(_dtTobeServed) Then
                If _dtTobeServed.Rows.Count > 0 Then

                    ' Only the first row supplies the date and the strip and pack values, even
                    ' when several rows come back.
                    txtOpeningDate.Text = _genFun.GetDateString(CDate(_dtTobeServed.Rows(0).Item("ITD_DOCDT")), "dd/MM/yyyy")

                    hdnStrip.Value = _dtTobeServed.Rows(0).Item("ITN_STRIP")
                    hdnPack.Value = _dtTobeServed.Rows(0).Item("ITN_PACK")

                    ' The new column is appended last, so Columns.Count - 1 in the loop below
                    ' addresses it.
                    Dim _SlColum As New DataColumn("SLNO", GetType(String))
                    _SlColum.DefaultValue = ""
                    _dtTobeServed.Columns.Add(_SlColum)

                    For intIndex As Integer = 0 To _dtTobeServed.Rows.Count - 1
                        ' Row i gets i + 1, so three rows are numbered 1, 2 and 3, stored as text
                        ' because the column is String.
                        _dtTobeServed.Rows(intIndex).Item(_dtTobeServed.Columns.Count - 1) = intIndex + 1
                    Next

                    rptSupplier.DataSource = _dtTobeServed
                    rptSupplier.DataBind()

                End If

                ' The flag is fetched whenever the query returned a table, even an empty one.
                ' AddRow and btSave_Click compare it with 'Y' to require a batch and an expiry,
                ' and the same value goes to the client BatchRequired function here and after
                ' every repeater command.
                hdnBatchReqd.Value = _PharmacyStoreBLL.GetBatchRequired(Request("ItemId"))

                _genFun.RunScript(Me, "BatchRequired('" & hdnBatchReqd.Value & "');", True)

            End If

        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod.Name & " , Exception: " & _
                   ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")

        End Try
    End Sub


    ''' <summary>
    ''' Builds one OpeningStockDTO per repeater row not marked hidEditable 'N' and sends the whole
    ''' list in one SaveOpeningStock call. Rows flagged as removed stay in the list with Removed
    ''' set, so the save receives deletions as well as additions. Any bad date stops the whole save
    ''' before anything is sent.
    ''' </summary>
    Protected Sub btSave_Click(sender As Object, e As EventArgs) Handles btSave.Click
        Try
            Dim _realDate As Date
            Dim _realExpDate As Date
            Dim _realDateResult As Date
            ' The header date is validated once up front; the loop parses it again for each DTO.
            If Not _genFun.ConvertToDate(txtOpeningDate.Text.Trim(), _realDateResult, "dd/MM/yyyy") Then
                _genFun.RunScript(Me, "ShowError('Warning','Invalid Opening Date ');", True)
                txtOpeningDate.Focus()
                Exit Sub
            End If

            Dim lstOpStock As New List(Of OpeningStockDTO)
            For i = 0 To rptSupplier.Items.Count - 1

                ' Rows marked 'N' are neither editable nor saved; every other value, including an
                ' empty one, puts the row in the list.
                If CType(rptSupplier.Items(i).FindControl("hidEditable"), HtmlInputHidden).Value <> "N" Then

                    Dim objOpStock As New OpeningStockDTO
                    objOpStock.SupplierCode = CType(rptSupplier.Items(i).FindControl("hdnSupplierCode"), HtmlInputHidden).Value
                    objOpStock.BatchNo = CType(rptSupplier.Items(i).FindControl("lblBatchNo"), Label).Text

                    Dim Expdate As String
                    ' Without a required batch, or with a blank expiry label, the expiry becomes
                    ' ten years from today.
                    If hdnBatchReqd.Value = "Y" And CType(rptSupplier.Items(i).FindControl("lblExpDate"), Label).Text.Length <> 0 Then
                        Expdate = CType(rptSupplier.Items(i).FindControl("lblExpDate"), Label).Text
                    Else
                        Expdate = _genFun.GetDateString(DateTime.Now.AddYears(10), "dd/MM/yyyy")

                    End If

                    If Expdate.Trim <> "" Then

                        ' A failed parse aborts the save for every row, not only this one.
                        If Not _genFun.ConvertToDate(Expdate, _realExpDate, "dd/MM/yyyy") Then

                            _genFun.RunScript(Me, "ShowError('Warning','Error in Expiry Date')", False)
                            Exit Sub
                        End If

                    End If


                    objOpStock.ExpDate = _realExpDate

                    ' Label text converts implicitly to Double. Non-numeric text throws, the Catch
                    ' logs it, shows an error and nothing is saved.
                    objOpStock.Qty = QtyAndRateTypeConvertion(CType(rptSupplier.Items(i).FindControl("lblQty"), Label).Text, _
                                                           CType(rptSupplier.Items(i).FindControl("hdnRateUnit"), HtmlInputHidden).Value, _
                                                           CType(lblPack.Text(), Integer), _
                                                           CType(lblstrip.Text(), Integer), "QTY")

                    ' Quantity and rates are converted to single units by
                    ' QtyAndRateTypeConvertion, so the purchase type is recorded as 'N', the code
                    ' that function leaves unchanged. lblPack holds ITN_STRIP and lblstrip holds
                    ' ITN_PACK, so PackQty receives the strip count and BoxQty the pack count.
                    objOpStock.PurType = "N"c

                    ' Example with rate unit 'B', rate 500, lblPack 10 and lblstrip 5: 500 / 10 /
                    ' 5 gives 10 per unit.
                    objOpStock.PurRate = QtyAndRateTypeConvertion(CType(rptSupplier.Items(i).FindControl("lblRate"), Label).Text, _
                                                          CType(rptSupplier.Items(i).FindControl("hdnRateUnit"), HtmlInputHidden).Value, _
                                                          CType(lblPack.Text(), Integer), _
                                                          CType(lblstrip.Text(), Integer), "RATE")

                    objOpStock.MrpType = "N"c


                    ' Both MRP fields use the MRP unit from hdnMrpUnit, not the rate unit.
                    objOpStock.OriginalMrp = QtyAndRateTypeConvertion(CType(rptSupplier.Items(i).FindControl("lblOriginalMrp"), Label).Text, _
                                                           CType(rptSupplier.Items(i).FindControl("hdnMrpUnit"), HtmlInputHidden).Value, _
                                                           CType(lblPack.Text(), Integer), _
                                                           CType(lblstrip.Text(), Integer), "RATE")


                    objOpStock.Mrp = QtyAndRateTypeConvertion(CType(rptSupplier.Items(i).FindControl("lblMrp"), Label).Text, _
                                                            CType(rptSupplier.Items(i).FindControl("hdnMrpUnit"), HtmlInputHidden).Value, _
                                                            CType(lblPack.Text(), Integer), _
                                                            CType(lblstrip.Text(), Integer), "RATE")

                    objOpStock.TaxCode = CType(rptSupplier.Items(i).FindControl("hdnTaxcode"), HtmlInputHidden).Value
                    ' Strip and pack come from the hidden fields, which stay 0 unless saved rows
                    ' existed at first load.
                    objOpStock.ITN_STRIP = CInt(hdnStrip.Value)
                    ' AddRow gives new rows an empty ITC_DOCNO.
                    objOpStock.ITC_DOCNO = CType(rptSupplier.Items(i).FindControl("hdnDocNo"), HtmlInputHidden).Value
                    objOpStock.ITN_PACK = CInt(hdnPack.Value)
                    ' hdnItemID is set from the ItemId query value in FillItemDetails and posts
                    ' back as a hidden field.
                    objOpStock.ItemCode = hdnItemID.Value

                    Dim _date As String = txtOpeningDate.Text.Trim()

                    ' If the text is blank, _realDate keeps its default value.
                    If _date.Trim <> "" Then

                        If Not _genFun.ConvertToDate(_date, _realDate, "dd/MM/yyyy") Then

                            _genFun.RunScript(Me, "ShowError('Warning','Error in Opening Date')", False)
                            CType(rptSupplier.Items(i).FindControl("txtOpeningDate"), HtmlInputText).Focus()
                            Exit Sub

                        End If

                    End If

                    ' Every DTO gets the same opening date from the header field.
                    objOpStock.DocDate = _realDate

                    objOpStock.DocType = "O"c

                    ' Sends the displayed serial number, which AddRow and Delete renumber on each
                    ' rebuild.
                    objOpStock.SlNo = CType(rptSupplier.Items(i).FindControl("lblSlNo"), Label).Text

                    ' The conversion to Char takes the first character of the flag.
                    objOpStock.BatchReqd = CType(hdnBatchReqd.Value, Char)

                    ' Store and head-office codes come from the session, not from the rows.
                    objOpStock.StoreCode = Session("StoreCounter")
                    objOpStock.HoCode = Session("HoCode")

                    ' The hidden value is compared numerically with 0, so '0' maps to False and
                    ' any other number to True; non-numeric text throws into the Catch below.
                    objOpStock.Saved = IIf(CType(rptSupplier.Items(i).FindControl("hidSaved"), HtmlInputHidden).Value = 0, False, True)

                    objOpStock.Removed = IIf(CType(rptSupplier.Items(i).FindControl("hidRemoved"), HtmlInputHidden).Value = 0, False, True)

                    lstOpStock.Add(objOpStock)
                End If
            Next
            ' SaveOpeningStock returns Object. Only a Boolean result produces a message; any other
            ' value shows nothing.
            Dim result = New Object
            If lstOpStock.Count > 0 Then
                result = _PharmacyStoreBLL.SaveOpeningStock(lstOpStock)
                If TypeOf (result) Is Boolean Then
                    If result Then
                        _genFun.RunScript(Me, "ShowError('Info','Data Saved Successfully');", False)
                    Else
                        _genFun.RunScript(Me, "ShowError('Error','There is an Error')", False)
                    End If
                End If
            Else
                _genFun.RunScript(Me, "ShowError('Warning','No Data to Save.');", False)
            End If

        Catch ex As Exception
            ' Any exception while building or saving lands here, and the user sees only a generic
            ' error.
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod.Name & " , Exception: " & _
                   ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            _genFun.RunScript(Me, "ShowError('Error','There is an Error')", False)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the hospital decimal settings, the store parameters and the item's details into labels
    ''' and hidden fields, then binds an empty repeater. The hidden MRP, original MRP, purchase type
    ''' and MRP type values set here become the footer defaults in rptSupplier_ItemDataBound, and
    ''' lblPack and lblstrip feed every unit conversion.
    ''' </summary>
    Public Sub FillItemDetails(ByVal ItemCode As String)
        Dim _dtValues = _PharmacyStoreBLL.GetInventorySettingsForHospital()



        If _dtValues.Rows.Count > 0 Then
            ' Only the first settings row is read; with no row the decimal fields stay 0.
            InveDecimal = _dtValues.Rows(0).Item("HON_INVENTORYDECIMAL")
            ADecimal = _dtValues.Rows(0).Item("HON_DECIMAL")
            QtyDecimal = _dtValues.Rows(0).Item("HON_DECIMAL")

            ' hidQtyRound carries the same HON_DECIMAL value to the page.
            hidQtyRound.Value = _dtValues.Rows(0).Item("HON_DECIMAL")
        End If

        Dim _params As StoreParameterDto

        _params = _PharmacyStoreBLL.LoadCommonParameters(Session("StoreCounter"), Session("HoCode"))

        hdnCess.Value = _params.PSC_CESS

        ' Only the first returned row is read; with none, the labels keep their markup values, but
        ' the repeater is still bound below.
        Dim _dtItemDet = _PharmacyStoreBLL.GetItemsByStore(Session("StoreCounter"), ItemCode, "")

        If _dtItemDet.Rows.Count > 0 Then

            lblCategory.Text = _dtItemDet.Rows(0).Item("MedCategory")

            lblGroup.Text = _dtItemDet.Rows(0).Item("MedGroup")

            lblStock.Text = _dtItemDet.Rows(0).Item("StockQty")
            ' ItemDataBound later overwrites both stock labels with totals of the shown rows
            ' whenever such rows are bound.
            lblValue.Text = FormatNumber(CDbl(_dtItemDet.Rows(0).Item("StockValue")), ADecimal)

            lblItem.Text = _dtItemDet.Rows(0).Item("Item")

            hdnItemID.Value = Request("ItemId")

            lblPurRate.Text = FormatNumber(CDbl(_dtItemDet.Rows(0).Item("ITN_LPRATE")), InveDecimal)
            ' lblstrip receives ITN_PACK and lblPack receives ITN_STRIP. The conversions and value
            ' totals read these labels, so swapping them changes every computed quantity and
            ' value.
            lblstrip.Text = _dtItemDet.Rows(0).Item("ITN_PACK")

            lblPack.Text = _dtItemDet.Rows(0).Item("ITN_STRIP")

            hdnFootAllowLessMRP.Value = _dtItemDet.Rows(0).Item("ITC_MRPLESS_STOCKVAL")

            ' Purchase type codes map to display words, and any other code leaves lblPurType
            ' unchanged; hdnPurType keeps the raw code for the footer unit list.
            If _dtItemDet.Rows(0).Item("ITC_PURTYPE") = "B" Then
                lblPurType.Text = "Box"
            ElseIf _dtItemDet.Rows(0).Item("ITC_PURTYPE") = "P" Then
                lblPurType.Text = "Pack"
            ElseIf _dtItemDet.Rows(0).Item("ITC_PURTYPE") = "N" Then
                lblPurType.Text = "No"
            End If
            ' Formatted with InveDecimal places for use as footer defaults.
            hdnMrp.Value = FormatNumber(CDbl(_dtItemDet.Rows(0).Item("ITN_MRP")), InveDecimal)
            hdnOriginalMrp.Value = FormatNumber(CDbl(_dtItemDet.Rows(0).Item("ITN_ORIGINALMRP")), InveDecimal)
            hdnMrpType.Value = _dtItemDet.Rows(0).Item("ITC_MRPTYPE")
            hdnPurType.Value = _dtItemDet.Rows(0).Item("ITC_PURTYPE")

        End If

        ' Must come after the labels are filled, because binding raises ItemDataBound for the
        ' footer, which copies lblPurRate and the hidden MRP values into it.
        FillSupplierRepeater()
    End Sub
    ''' <summary>
    ''' Page method called from client script with a Type of 'Supplier' or 'Tax' and a filter. It
    ''' returns an HTML unordered list whose links call SelectSupplier or InsertTaxes on the page,
    ''' and as a Shared method it reads the session through HttpContext.Current. Any other Type
    ''' returns an empty string, and an exception returns the text 'Error Happens'.
    ''' </summary>
    <WebMethod()> _
    Public Shared Function LoadAjax(ByVal paramData As Dictionary(Of String, String)) As String
        Dim _PharmacyStoreBLL = New PharmacyStoreBLL
        Dim _dtResult As New DataTable
        Dim _strBuilder As New System.Text.StringBuilder("")
        Try
            ' Len of a missing session value is 0, so an absent user code returns a one-item
            ' 'Session Expired' list instead of data.
            If Len(HttpContext.Current.Session("UserCode")) <= 0 Then
                _strBuilder.AppendLine("<Ul>")
                _strBuilder.AppendLine("<li><a><span style='color:red'>Session Expired</span></a><li>")
                _strBuilder.AppendLine("</Ul>")
                Return _strBuilder.ToString
            End If

            Select Case paramData.Item("Type")

                Case "Supplier"
                    ' Each row links to SelectSupplier with the name and the code, both passed
                    ' through JsArg, while the visible name goes through HighlightFilter. Quotes
                    ' and angle brackets in names are therefore escaped for the script string and
                    ' the attribute.
                    _dtResult = _PharmacyStoreBLL.GetSupplier(HttpContext.Current.Session("StoreCounter"), paramData.Item("sFilter"), "")
                    ' The opening list tag is written only when rows exist; the empty case writes
                    ' its own complete list below.
                    If _dtResult.Rows.Count > 0 Then
                        _strBuilder.AppendLine("<Ul>")
                    End If
                    For Each row As DataRow In _dtResult.Rows
                        _strBuilder.AppendLine("<li><a href=""javascript:SelectSupplier('" & JsArg(row("SUC_NAME")) & "','" & JsArg(row("SU_CODE")) & "');"">" & HighlightFilter(row("SUC_NAME").ToString, paramData.Item("sFilter")) & "</a></li>")
                    Next

                    If _dtResult.Rows.Count > 0 Then
                        _strBuilder.AppendLine("</Ul>")
                    Else
                        _strBuilder.AppendLine("<Ul>")
                        _strBuilder.AppendLine("<li><a><span style='color:red'>No Data Found</span></a><li>")
                        _strBuilder.AppendLine("</Ul>")
                    End If
                Case "Tax"
                    ' Taxes are filtered only by the typed text, not by store.
                    _dtResult = _PharmacyStoreBLL.GetTax(paramData.Item("sFilter"))
                    If _dtResult.Rows.Count > 0 Then
                        _strBuilder.AppendLine("<Ul>")
                    End If
                    For Each row As DataRow In _dtResult.Rows
                        ' InsertTaxes receives eight values: description, tax code, the target
                        ' control id from CtrlId, the purchase, sale and MRP percentages, the
                        ' alias and the free-qty flag. The visible text is proper-cased, and when
                        ' the untrimmed description is longer than 15 characters it is cut to the
                        ' first 12 trimmed characters plus '...'. A 20-character description
                        ' therefore shows 15 characters, while the full text stays in the title
                        ' tooltip.
                        _strBuilder.AppendLine("<li title='" & HttpUtility.HtmlEncode(StrConv(row("TXC_DESC"), vbProperCase)) & "'><a href='javascript:void(0)' onclick=""javascript:InsertTaxes('" & JsArg(StrConv(row("TXC_DESC"), vbProperCase)) & "','" & JsArg(row("TX_CODE")) & "','" & JsArg(paramData.Item("CtrlId")) & "','" & JsArg(row("TXN_PURPER")) & "','" & JsArg(row("TXN_SALPER")) & "','" & JsArg(row("TXN_MRPPER")) & "','" & JsArg(row("TXC_ALIAS")) & "','" & JsArg(row("TXC_FREEQTYTAX")) & "');"">" & HighlightFilter(CStr(IIf(Len(row("TXC_DESC")) > 15, Left(StrConv(Trim(row("TXC_DESC")), VbStrConv.ProperCase), 12) & "...", StrConv(Trim(row("TXC_DESC")), VbStrConv.ProperCase))), paramData.Item("sFilter")) & "</a></li>")
                    Next
                    If _dtResult.Rows.Count > 0 Then
                        _strBuilder.AppendLine("</Ul>")
                    Else
                        _strBuilder.AppendLine("<Ul>")
                        _strBuilder.AppendLine("<li><a><span style='color:red'>No Data Found</span></a><li>")
                        _strBuilder.AppendLine("</Ul>")
                    End If
            End Select
            Return _strBuilder.ToString
        Catch ex As Exception
            Dim _genFun As New GenFunction
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod.Name & " , Exception: " & _
         ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            Return "Error Happens"
        End Try
    End Function

    ''' <summary>
    ''' Prepares a value for a single-quoted JavaScript string inside an HTML attribute. It escapes
    ''' for JavaScript first, turns '%' into its Unicode escape so URL decoding of the javascript:
    ''' link cannot change the text, and then HTML-encodes, because the browser decodes the
    ''' attribute before running the script. Nothing and DBNull become an empty string.
    ''' </summary>
    Private Shared Function JsArg(ByVal value As Object) As String
        Return HttpUtility.HtmlEncode(HttpUtility.JavaScriptStringEncode(Convert.ToString(value)).Replace("%", "\u0025"))
    End Function

    ''' <summary>
    ''' Returns HTML-encoded text with every case-insensitive occurrence of the filter wrapped in a
    ''' red span. The filter is regex-escaped, so characters such as '.' or '(' match literally, and
    ''' the span holds the encoded filter as typed rather than the matched text. For example, text
    ''' 'Paracetamol' with filter 'CET' gives 'Para', a red 'CET', then 'amol'.
    ''' </summary>
    Private Shared Function HighlightFilter(ByVal text As String, ByVal filter As String) As String
        If String.IsNullOrEmpty(filter) Then Return HttpUtility.HtmlEncode(text)
        Dim _result As New System.Text.StringBuilder()
        Dim _last As Integer = 0
        For Each m As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(text, System.Text.RegularExpressions.Regex.Escape(filter), System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            ' Encodes the plain stretch between the end of the previous match and the start of
            ' this one.
            _result.Append(HttpUtility.HtmlEncode(text.Substring(_last, m.Index - _last)))
            _result.Append("<span style='color:red'>" & HttpUtility.HtmlEncode(filter) & "</span>")
            _last = m.Index + m.Length
        Next
        ' Adds the text after the last match, or the whole text when nothing matched.
        _result.Append(HttpUtility.HtmlEncode(text.Substring(_last)))
        Return _result.ToString
    End Function

    ''' <summary>
    ''' Binds a table with no rows so the repeater renders its footer, the entry form the other
    ''' handlers look up. Binding it also raises ItemDataBound, which fills the footer defaults.
    ''' </summary>
    Private Sub FillSupplierRepeater()

        '-----Fill repeater------
        Dim _dtRepeater As New DataTable


        Try
            _dtRepeater.Columns.Add("SlNo")
            _dtRepeater.Columns.Add("Supplier")
            _dtRepeater.Columns.Add("SupplierCode")
            _dtRepeater.Columns.Add("ExpDate")
            _dtRepeater.Columns.Add("Qty")
            _dtRepeater.Columns.Add("RateUnit")
            _dtRepeater.Columns.Add("RateUnitID")
            _dtRepeater.Columns.Add("Rate")
            _dtRepeater.Columns.Add("BatchNo")
            _dtRepeater.Columns.Add("MrpUnit")
            _dtRepeater.Columns.Add("MrpUnitID")
            _dtRepeater.Columns.Add("Tax")
            _dtRepeater.Columns.Add("TaxId")
            _dtRepeater.Columns.Add("Removed")
            _dtRepeater.Columns.Add("Saved")
            _dtRepeater.Columns.Add("STOCKQTY")
            _dtRepeater.Columns.Add("ISEDITABLE")

            rptSupplier.DataSource = _dtRepeater
            rptSupplier.DataBind()
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod.Name & " , Exception: " & _
         ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try


    End Sub


    ''' <summary>
    ''' Handles the repeater commands. AddRow validates the footer and appends or updates a row,
    ''' EditItem loads a row into the footer, ClearItem blanks part of it, and Delete is handled in
    ''' a second Select. AddRow and Delete rebuild the rows only from the posted controls of the
    ''' current items, into the table defined below, and rebind; no row data is kept anywhere else.
    ''' </summary>
    Protected Sub rptSupplier_ItemCommand(source As Object, e As RepeaterCommandEventArgs) Handles rptSupplier.ItemCommand
        Dim _dtRepeater As New DataTable
        Dim _drwrow As DataRow
        Dim _slNo As Integer = 0


        Dim _expdate As Date

        Try
            'Create Datatable
            _dtRepeater.Columns.Add("SlNo")
            _dtRepeater.Columns.Add("Supplier")
            _dtRepeater.Columns.Add("SupplierCode")
            _dtRepeater.Columns.Add("ExpDate")
            _dtRepeater.Columns.Add("Qty")
            _dtRepeater.Columns.Add("RateUnit")
            _dtRepeater.Columns.Add("RateUnitID")
            _dtRepeater.Columns.Add("Rate")
            _dtRepeater.Columns.Add("BatchNo")
            _dtRepeater.Columns.Add("MrpUnit")
            _dtRepeater.Columns.Add("MrpUnitID")
            _dtRepeater.Columns.Add("OriginalMrp")
            _dtRepeater.Columns.Add("Mrp")
            _dtRepeater.Columns.Add("Tax")
            _dtRepeater.Columns.Add("TaxId")
            _dtRepeater.Columns.Add("PurTaxPer")
            _dtRepeater.Columns.Add("SalTaxPer")
            _dtRepeater.Columns.Add("MrpTaxPer")
            _dtRepeater.Columns.Add("TaxAlias")
            _dtRepeater.Columns.Add("FreeQtyTaxReq")
            _dtRepeater.Columns.Add("ITC_DOCNO")
            _dtRepeater.Columns.Add("Removed")
            _dtRepeater.Columns.Add("Saved")
            _dtRepeater.Columns.Add("STOCKQTY")
            ' ISEDITABLE 'N' hides a row's edit and delete buttons in ItemDataBound and keeps it
            ' out of the save.
            _dtRepeater.Columns.Add("ISEDITABLE")
            Select Case (e.CommandName)

                Case "AddRow"


                    ' The footer can be found here because the repeater was bound on an earlier
                    ' request and rebuilt from view state for this postback.
                    Dim _footer As Control = rptSupplier.Controls(rptSupplier.Controls.Count - 1).Controls(0)
                    ' Checks the hidden supplier code rather than the visible name, so a typed
                    ' name with no code is rejected.
                    If CType(_footer.FindControl("hdnSuppCode"), HtmlInputHidden).Value = "" Then
                        _genFun.RunScript(Me, "ShowError('Warning','Supplier name Cannot be Blank');", False)
                        CType(_footer.FindControl("txtSupplier"), HtmlInputText).Focus()
                        Exit Sub
                    End If

                    ' A batch and an expiry are mandatory only when the item requires batches.
                    If hdnBatchReqd.Value = "Y" Then
                        If CType(_footer.FindControl("txtBatchNo"), HtmlInputText).Value.Trim.Length = 0 Then
                            _genFun.RunScript(Me, "ShowError('Warning','Batch Cannot be Empty');", False)
                            CType(_footer.FindControl("txtBatchNo"), HtmlInputText).Focus()
                            Exit Sub
                        End If
                        If CType(_footer.FindControl("txtExpDate"), HtmlInputText).Value.Trim.Length = 0 Then
                            _genFun.RunScript(Me, "ShowError('Warning','Expiry Date Cannot be Empty');", False)
                            CType(_footer.FindControl("txtExpDate"), HtmlInputText).Focus()
                            Exit Sub
                        End If
                    End If


                    If CType(_footer.FindControl("txtQty"), HtmlInputText).Value.Trim.Length = 0 Then
                        _genFun.RunScript(Me, "ShowError('Warning','Item Qty Cannot be Blank');", False)
                        CType(_footer.FindControl("txtQty"), HtmlInputText).Focus()
                        Exit Sub
                    End If
                    ' Val reads leading digits and returns 0 for text with none, so 'abc' fails
                    ' here as zero; the same Val check is used for rate and MRP below.
                    If Val(CType(_footer.FindControl("txtQty"), HtmlInputText).Value) = 0 Then
                        _genFun.RunScript(Me, "ShowError('Warning','Item Qty or Loose Qty Cannot be Zero');", False)
                        CType(_footer.FindControl("txtQty"), HtmlInputText).Focus()
                        Exit Sub
                    End If
                    If CType(_footer.FindControl("txtRate"), HtmlInputText).Value.Trim.Length = 0 Then
                        _genFun.RunScript(Me, "ShowError('Warning','Item Purchase Rate cannot be Blank');", False)
                        CType(_footer.FindControl("txtRate"), HtmlInputText).Focus()
                        Exit Sub
                    End If

                    If Val(CType(_footer.FindControl("txtRate"), HtmlInputText).Value) = 0 Then
                        _genFun.RunScript(Me, "ShowError('Warning','Item Purchase Rate should be greater than Zero ');", False)
                        CType(_footer.FindControl("txtRate"), HtmlInputText).Focus()
                        Exit Sub
                    End If
                    If CType(_footer.FindControl("txtOriginalMrp"), HtmlInputText).Value.Trim.Length = 0 Then
                        _genFun.RunScript(Me, "ShowError('Warning','Item MRP cannot be Blank');", False)
                        CType(_footer.FindControl("txtOriginalMrp"), HtmlInputText).Focus()
                        Exit Sub
                    End If

                    If Val(CType(_footer.FindControl("txtOriginalMrp"), HtmlInputText).Value) = 0 Then
                        _genFun.RunScript(Me, "ShowError('Warning','Item MRP should be greater than Zero ');", False)
                        CType(_footer.FindControl("txtOriginalMrp"), HtmlInputText).Focus()
                        Exit Sub
                    End If
                    ' Compares the typed values without converting units. Equal values pass: with
                    ' rate 12.5, an MRP of 12.5 is accepted and 12 is rejected.
                    If Val(CType(_footer.FindControl("txtOriginalMrp"), HtmlInputText).Value) < Val(CType(_footer.FindControl("txtRate"), HtmlInputText).Value) Then
                        _genFun.RunScript(Me, "ShowError('Warning','MRP  should be greater than Purchase Rate ');", False)
                        CType(_footer.FindControl("txtOriginalMrp"), HtmlInputText).Focus()
                        Exit Sub
                    End If
                    If CType(_footer.FindControl("txtMrp"), HtmlInputText).Value.Trim.Length = 0 Then
                        _genFun.RunScript(Me, "ShowError('Warning','Item MRP cannot be Blank');", False)
                        CType(_footer.FindControl("txtMrp"), HtmlInputText).Focus()
                        Exit Sub
                    End If
                    If Val(CType(_footer.FindControl("txtMrp"), HtmlInputText).Value) = 0 Then
                        _genFun.RunScript(Me, "ShowError('Warning','Item MRP should be greater than Zero ');", False)
                        CType(_footer.FindControl("txtMrp"), HtmlInputText).Focus()
                        Exit Sub
                    End If
                    If Val(CType(_footer.FindControl("txtMrp"), HtmlInputText).Value) < Val(CType(_footer.FindControl("txtRate"), HtmlInputText).Value) Then
                        _genFun.RunScript(Me, "ShowError('Warning','Selling price should be greater than purchase rate');", False)
                        CType(_footer.FindControl("txtMrp"), HtmlInputText).Focus()
                        _genFun.RunScript(Me, "$('#rptSupplier_txtMrp').select();", True)
                        Exit Sub
                    End If


                    ' Checks the hidden tax code, not the visible tax text.
                    If CType(_footer.FindControl("hidFtaxTypeCode"), HtmlInputHidden).Value = "" Then
                        _genFun.RunScript(Me, "ShowError('Warning','Tax Cannot be Blank');", False)
                        CType(_footer.FindControl("txtTax"), HtmlInputText).Focus()
                        Exit Sub
                    End If

                    ' Raise an error when expiry date is invalid. Otherwise the application breaks.

                    If hdnBatchReqd.Value = "Y" Then
                        ' Expiry is parsed only for batch items; for other items the typed text
                        ' goes into the table unparsed.
                        If Len(Trim(CType(_footer.FindControl("txtExpDate"), HtmlInputText).Value)) > 0 Then
                            If Not _genFun.ConvertToDate(CType(_footer.FindControl("txtExpDate"), HtmlInputText).Value.Trim(), _expdate, "dd/MM/yyyy") Then
                                _genFun.RunScript(Me, "ShowError('Warning','Invalid Date ');", True)
                                CType(_footer.FindControl("txtExpDate"), HtmlInputText).Focus()
                                Exit Sub
                            End If
                        End If
                    End If


                    _dtRepeater.Clear()

                    ' Rebuilds the current rows from the posted item controls. SlNo is reassigned
                    ' 1, 2, 3 in item order over every item, including removed ones that
                    ' ItemDataBound has hidden.
                    For i = 0 To rptSupplier.Items.Count - 1

                        _drwrow = _dtRepeater.NewRow


                        _slNo = _slNo + 1
                        _drwrow.Item("SlNo") = _slNo

                        _drwrow.Item("Supplier") = CType(rptSupplier.Items(i).FindControl("lblSupplier"), Label).Text

                        _drwrow.Item("SupplierCode") = CType(rptSupplier.Items(i).FindControl("hdnSupplierCode"), HtmlInputHidden).Value
                        _drwrow.Item("BatchNo") = CType(rptSupplier.Items(i).FindControl("lblBatchNo"), Label).Text
                        _drwrow.Item("ExpDate") = CType(rptSupplier.Items(i).FindControl("lblExpDate"), Label).Text
                        _drwrow.Item("Qty") = CType(rptSupplier.Items(i).FindControl("lblQty"), Label).Text
                        _drwrow.Item("RateUnit") = CType(rptSupplier.Items(i).FindControl("lblRateUnit"), Label).Text
                        _drwrow.Item("RateUnitID") = CType(rptSupplier.Items(i).FindControl("hdnRateUnit"), HtmlInputHidden).Value
                        _drwrow.Item("Rate") = CType(rptSupplier.Items(i).FindControl("lblRate"), Label).Text
                        _drwrow.Item("MrpUnit") = CType(rptSupplier.Items(i).FindControl("lblMrpUnit"), Label).Text
                        _drwrow.Item("MrpUnitID") = CType(rptSupplier.Items(i).FindControl("hdnMrpUnit"), HtmlInputHidden).Value
                        _drwrow.Item("OriginalMrp") = CType(rptSupplier.Items(i).FindControl("lblOriginalMrp"), Label).Text
                        _drwrow.Item("Mrp") = CType(rptSupplier.Items(i).FindControl("lblMrp"), Label).Text
                        _drwrow.Item("Tax") = CType(rptSupplier.Items(i).FindControl("lblTax"), Label).Text
                        _drwrow.Item("TaxId") = CType(rptSupplier.Items(i).FindControl("hdnTaxcode"), HtmlInputHidden).Value
                        _drwrow.Item("PurTaxPer") = CType(rptSupplier.Items(i).FindControl("hidPurTaxPer"), HtmlInputHidden).Value
                        _drwrow.Item("SalTaxPer") = CType(rptSupplier.Items(i).FindControl("hidSaleTaxPer"), HtmlInputHidden).Value
                        _drwrow.Item("MrpTaxPer") = CType(rptSupplier.Items(i).FindControl("hidMrpTaxPer"), HtmlInputHidden).Value
                        _drwrow.Item("TaxAlias") = CType(rptSupplier.Items(i).FindControl("hidAlias"), HtmlInputHidden).Value
                        _drwrow.Item("FreeQtyTaxReq") = CType(rptSupplier.Items(i).FindControl("hidFreeQtyTaxRequired"), HtmlInputHidden).Value

                        _drwrow.Item("ITC_DOCNO") = CType(rptSupplier.Items(i).FindControl("hdnDocNo"), HtmlInputHidden).Value

                        _drwrow.Item("Removed") = CType(rptSupplier.Items(i).FindControl("hidRemoved"), HtmlInputHidden).Value
                        _drwrow.Item("Saved") = CType(rptSupplier.Items(i).FindControl("hidSaved"), HtmlInputHidden).Value

                        _drwrow.Item("STOCKQTY") = CType(rptSupplier.Items(i).FindControl("lblStockQty"), Label).Text


                        _drwrow.Item("ISEDITABLE") = CType(rptSupplier.Items(i).FindControl("hidEditable"), HtmlInputHidden).Value

                        _dtRepeater.Rows.Add(_drwrow)

                    Next

                    ' Rejects a supplier and batch pair already present under a different SlNo.
                    ' The footer's hdnSlno excludes the row being edited, so editing row 2 with
                    ' its own batch passes, while adding that batch again as a new row fails.
                    If _dtRepeater.Select("SupplierCode='" & CType(_footer.FindControl("hdnSuppCode"), HtmlInputHidden).Value & "' and BatchNo='" & CType(_footer.FindControl("txtBatchNo"), HtmlInputText).Value.Trim.Replace("'", "''") & "' and SlNo<>'" & CType(_footer.FindControl("hdnSlno"), HtmlInputHidden).Value.Trim & "'  ").Count > 0 Then

                        _genFun.RunScript(Me, "ShowError('Warning','Batch Already Exist');", True)
                        CType(_footer.FindControl("txtBatchNo"), HtmlInputText).Focus()
                        Exit Sub
                    End If


                    ' In edit mode, when the row named by hdnSlno is present and not removed, that
                    ' row object is reused and changed in place. Otherwise a new row gets the next
                    ' SlNo, with no document number and Saved and Removed at 0. Clearing hdnMode
                    ' makes the following add a new row.
                    If _dtRepeater.Select("SlNo='" & CType(_footer.FindControl("hdnSlno"), HtmlInputHidden).Value.Trim & "' AND Removed<>1 ").Count <> 0 And hdnMode.Value = "E" Then
                        hdnMode.Value = ""
                        _drwrow = _dtRepeater.Select("SlNo='" & CType(_footer.FindControl("hdnSlno"), HtmlInputHidden).Value & "'").FirstOrDefault

                    Else
                        _drwrow = _dtRepeater.NewRow

                        _slNo = _slNo + 1
                        _drwrow.Item("SlNo") = _slNo


                        _drwrow.Item("ITC_DOCNO") = ""
                        _drwrow.Item("Saved") = 0
                        _drwrow.Item("Removed") = 0

                    End If

                    _drwrow.Item("Supplier") = CType(_footer.FindControl("txtSupplier"), HtmlInputText).Value
                    _drwrow.Item("SupplierCode") = CType(_footer.FindControl("hdnSuppCode"), HtmlInputHidden).Value
                    _drwrow.Item("BatchNo") = CType(_footer.FindControl("txtBatchNo"), HtmlInputText).Value
                    _drwrow.Item("ExpDate") = CType(_footer.FindControl("txtExpDate"), HtmlInputText).Value
                    _drwrow.Item("Qty") = CType(_footer.FindControl("txtQty"), HtmlInputText).Value
                    ' The unit text and value come from the footer lists; EditItem sets these
                    ' lists back from hdnRateUnit and hdnMrpUnit.
                    _drwrow.Item("RateUnit") = CType(_footer.FindControl("ddlRateUnit"), DropDownList).SelectedItem.Text
                    _drwrow.Item("RateUnitID") = CType(_footer.FindControl("ddlRateUnit"), DropDownList).SelectedValue
                    _drwrow.Item("Rate") = CType(_footer.FindControl("txtRate"), HtmlInputText).Value
                    _drwrow.Item("MrpUnit") = CType(_footer.FindControl("ddlMrpUnit"), DropDownList).SelectedItem.Text
                    _drwrow.Item("MrpUnitID") = CType(_footer.FindControl("ddlMrpUnit"), DropDownList).SelectedValue
                    _drwrow.Item("OriginalMrp") = CType(_footer.FindControl("txtOriginalMrp"), HtmlInputText).Value
                    _drwrow.Item("Mrp") = CType(_footer.FindControl("txtMrp"), HtmlInputText).Value
                    _drwrow.Item("Tax") = CType(_footer.FindControl("txtTax"), HtmlInputText).Value
                    _drwrow.Item("TaxId") = CType(_footer.FindControl("hidFtaxTypeCode"), HtmlInputHidden).Value
                    _drwrow.Item("PurTaxPer") = CType(_footer.FindControl("hidFPurTaxPer"), HtmlInputHidden).Value
                    _drwrow.Item("SalTaxPer") = CType(_footer.FindControl("hidFSaleTaxPer"), HtmlInputHidden).Value
                    _drwrow.Item("MrpTaxPer") = CType(_footer.FindControl("hidFMrpTaxPer"), HtmlInputHidden).Value
                    _drwrow.Item("TaxAlias") = CType(_footer.FindControl("hidFAlias"), HtmlInputHidden).Value
                    _drwrow.Item("FreeQtyTaxReq") = CType(_footer.FindControl("hidFFreeQtyTaxRequired"), HtmlInputHidden).Value

                    _drwrow.Item("ISEDITABLE") = CType(_footer.FindControl("hidFootEditable"), HtmlInputHidden).Value
                    ' With STOCKQTY at 0, EditItem will not lock this row's quantity.
                    _drwrow.Item("STOCKQTY") = 0

                    ' And binds tighter than Or here. A new row's SlNo is not yet in the table, so
                    ' one branch adds it whether or not the supplier already appears. An edited
                    ' row is already in the table and matches its own SlNo and supplier, so it is
                    ' not added twice.
                    If _dtRepeater.Select("SupplierCode='" & CType(_footer.FindControl("hdnSuppCode"), HtmlInputHidden).Value & "'").Count = 0 Or _dtRepeater.Select("SupplierCode='" & CType(_footer.FindControl("hdnSuppCode"), HtmlInputHidden).Value & "' AND Removed=1").Count <> 0 And _dtRepeater.Select("SlNo='" & _drwrow.Item("SlNo") & "'").Count = 0 Then
                        _dtRepeater.Rows.Add(_drwrow)
                    ElseIf _dtRepeater.Select("SupplierCode='" & CType(_footer.FindControl("hdnSuppCode"), HtmlInputHidden).Value & "'").Count <> 0 And _dtRepeater.Select("SlNo='" & _drwrow.Item("SlNo") & "'").Count = 0 Or _dtRepeater.Select("SupplierCode='" & CType(_footer.FindControl("hdnSuppCode"), HtmlInputHidden).Value & "'  AND Removed=1").Count <> 0 And _dtRepeater.Select("SlNo='" & _drwrow.Item("SlNo") & "'").Count = 0 Then
                        _dtRepeater.Rows.Add(_drwrow)
                    End If

                    ' Binding runs ItemDataBound, which recomputes the totals and refills the
                    ' footer with the item defaults.
                    _dtRepeater.AcceptChanges()

                    rptSupplier.DataSource = _dtRepeater
                    rptSupplier.DataBind()
                    rptSupplier.Controls(rptSupplier.Controls.Count - 1).Controls(0).FindControl("txtSupplier").Focus()

                Case "EditItem"
                    ' hdnMode 'E' makes the next AddRow update the row whose serial is copied into
                    ' hdnSlno instead of adding a new one.
                    hdnMode.Value = "E"
                    Dim slno As String
                    For I = 0 To rptSupplier.Items.Count - 1
                        slno = CType(rptSupplier.Items(I).FindControl("lblSlNo"), Label).Text
                        ' CommandArgument is matched against the displayed serial number.
                        If e.CommandArgument = slno Then
                            Dim _footer As Control = rptSupplier.Controls(rptSupplier.Controls.Count - 1).Controls(0)
                            ' hdnSlno records which row the footer now holds, for the duplicate
                            ' check and the in-place update in AddRow.
                            CType(_footer.FindControl("hdnSlno"), HtmlInputHidden).Value = CType(rptSupplier.Items(I).FindControl("lblSlNo"), Label).Text
                            CType(_footer.FindControl("txtSupplier"), HtmlInputText).Value = CType(rptSupplier.Items(I).FindControl("lblSupplier"), Label).Text
                            CType(_footer.FindControl("hdnSuppCode"), HtmlInputHidden).Value = CType(rptSupplier.Items(I).FindControl("hdnSupplierCode"), HtmlInputHidden).Value
                            CType(_footer.FindControl("txtBatchNo"), HtmlInputText).Value = CType(rptSupplier.Items(I).FindControl("lblBatchNo"), Label).Text
                            CType(_footer.FindControl("txtExpDate"), HtmlInputText).Value = CType(rptSupplier.Items(I).FindControl("lblExpDate"), Label).Text.Trim
                            CType(_footer.FindControl("txtQty"), HtmlInputText).Value = CType(rptSupplier.Items(I).FindControl("lblQty"), Label).Text
                            CType(_footer.FindControl("ddlRateUnit"), DropDownList).SelectedValue = CType(rptSupplier.Items(I).FindControl("hdnRateUnit"), HtmlInputHidden).Value
                            CType(_footer.FindControl("txtRate"), HtmlInputText).Value = CType(rptSupplier.Items(I).FindControl("lblRate"), Label).Text
                            CType(_footer.FindControl("ddlMrpUnit"), DropDownList).SelectedValue = CType(rptSupplier.Items(I).FindControl("hdnMrpUnit"), HtmlInputHidden).Value
                            CType(_footer.FindControl("txtOriginalMrp"), HtmlInputText).Value = CType(rptSupplier.Items(I).FindControl("lblOriginalMrp"), Label).Text
                            CType(_footer.FindControl("txtMrp"), HtmlInputText).Value = CType(rptSupplier.Items(I).FindControl("lblMrp"), Label).Text
                            CType(_footer.FindControl("txtTax"), HtmlInputText).Value = CType(rptSupplier.Items(I).FindControl("lblTax"), Label).Text
                            CType(_footer.FindControl("hidFtaxTypeCode"), HtmlInputHidden).Value = CType(rptSupplier.Items(I).FindControl("hdnTaxcode"), HtmlInputHidden).Value
                            CType(_footer.FindControl("hidFPurTaxPer"), HtmlInputHidden).Value = CType(rptSupplier.Items(I).FindControl("hidPurTaxPer"), HtmlInputHidden).Value
                            CType(_footer.FindControl("hidFSaleTaxPer"), HtmlInputHidden).Value = CType(rptSupplier.Items(I).FindControl("hidSaleTaxPer"), HtmlInputHidden).Value
                            CType(_footer.FindControl("hidFMrpTaxPer"), HtmlInputHidden).Value = CType(rptSupplier.Items(I).FindControl("hidMrpTaxPer"), HtmlInputHidden).Value
                            CType(_footer.FindControl("hidFAlias"), HtmlInputHidden).Value = CType(rptSupplier.Items(I).FindControl("hidAlias"), HtmlInputHidden).Value
                            CType(_footer.FindControl("hidFFreeQtyTaxRequired"), HtmlInputHidden).Value = CType(rptSupplier.Items(I).FindControl("hidFreeQtyTaxRequired"), HtmlInputHidden).Value
                            CType(_footer.FindControl("hidFootEditable"), HtmlInputHidden).Value = CType(rptSupplier.Items(I).FindControl("hidEditable"), HtmlInputHidden).Value
                            ' Quantity is locked when the row has a non-zero stock quantity that
                            ' differs from its entered quantity. Qty 10 with stock 7 locks it,
                            ' while stock 0 or stock 10 leaves it editable.
                            If CType(rptSupplier.Items(I).FindControl("lblStockQty"), Label).Text <> 0 And CDbl(CType(rptSupplier.Items(I).FindControl("lblQty"), Label).Text) <> CDbl(CType(rptSupplier.Items(I).FindControl("lblStockQty"), Label).Text) Then
                                CType(_footer.FindControl("txtQty"), HtmlInputText).Disabled = True
                            Else : CType(_footer.FindControl("txtQty"), HtmlInputText).Disabled = False
                            End If
                        End If
                    Next
                    ' Skips the Delete block; the Finally block still runs BatchRequired again.
                    Exit Sub
                ' Blanks the footer's supplier, batch, quantity and tax fields. Unit choices,
                ' rate, MRP and expiry keep their values, and nothing is rebound.
                Case "ClearItem"
                    Dim _footer As Control = rptSupplier.Controls(rptSupplier.Controls.Count - 1).Controls(0)
                    CType(_footer.FindControl("hdnSlno"), HtmlInputHidden).Value = ""
                    CType(_footer.FindControl("txtSupplier"), HtmlInputText).Value = ""
                    CType(_footer.FindControl("hdnSuppCode"), HtmlInputHidden).Value = ""
                    CType(_footer.FindControl("txtBatchNo"), HtmlInputText).Value = ""
                    CType(_footer.FindControl("txtQty"), HtmlInputText).Value = ""
                    CType(_footer.FindControl("txtTax"), HtmlInputText).Value = ""
                    CType(_footer.FindControl("hidFtaxTypeCode"), HtmlInputHidden).Value = ""
            End Select


            ' Delete is handled here, after the first Select, which has no case for it.
            Select Case (e.CommandName)
                Case "Delete"
                    _dtRepeater.Clear()

                    _slNo = 0

                    For i = 0 To rptSupplier.Items.Count - 1

                        ' CommandArgument is compared with both the document number and the serial
                        ' number. An unsaved row whose document number equals the argument is
                        ' dropped from the table. A kept row whose serial number equals it is
                        ' flagged as removed with SlNo 0, so ItemDataBound hides it while
                        ' btSave_Click still sends it, when editable, with Removed set.
                        If e.CommandArgument <> CType(rptSupplier.Items(i).FindControl("hdnDocNo"), HtmlInputHidden).Value Or CType(rptSupplier.Items(i).FindControl("hidSaved"), HtmlInputHidden).Value = 1 Then
                            _drwrow = _dtRepeater.NewRow

                            _drwrow.Item("Supplier") = CType(rptSupplier.Items(i).FindControl("lblSupplier"), Label).Text

                            _drwrow.Item("SupplierCode") = CType(rptSupplier.Items(i).FindControl("hdnSupplierCode"), HtmlInputHidden).Value
                            _drwrow.Item("BatchNo") = CType(rptSupplier.Items(i).FindControl("lblBatchNo"), Label).Text
                            _drwrow.Item("ExpDate") = CType(rptSupplier.Items(i).FindControl("lblExpDate"), Label).Text
                            _drwrow.Item("Qty") = CType(rptSupplier.Items(i).FindControl("lblQty"), Label).Text
                            _drwrow.Item("RateUnit") = CType(rptSupplier.Items(i).FindControl("lblRateUnit"), Label).Text
                            _drwrow.Item("RateUnitID") = CType(rptSupplier.Items(i).FindControl("hdnRateUnit"), HtmlInputHidden).Value
                            _drwrow.Item("Rate") = CType(rptSupplier.Items(i).FindControl("lblRate"), Label).Text
                            _drwrow.Item("MrpUnit") = CType(rptSupplier.Items(i).FindControl("lblMrpUnit"), Label).Text
                            _drwrow.Item("MrpUnitID") = CType(rptSupplier.Items(i).FindControl("hdnMrpUnit"), HtmlInputHidden).Value
                            _drwrow.Item("OriginalMrp") = CType(rptSupplier.Items(i).FindControl("lblOriginalMrp"), Label).Text
                            _drwrow.Item("Mrp") = CType(rptSupplier.Items(i).FindControl("lblMrp"), Label).Text
                            _drwrow.Item("Tax") = CType(rptSupplier.Items(i).FindControl("lblTax"), Label).Text
                            _drwrow.Item("TaxId") = CType(rptSupplier.Items(i).FindControl("hdnTaxcode"), HtmlInputHidden).Value
                            _drwrow.Item("PurTaxPer") = CType(rptSupplier.Items(i).FindControl("hidPurTaxPer"), HtmlInputHidden).Value
                            _drwrow.Item("SalTaxPer") = CType(rptSupplier.Items(i).FindControl("hidSaleTaxPer"), HtmlInputHidden).Value
                            _drwrow.Item("MrpTaxPer") = CType(rptSupplier.Items(i).FindControl("hidMrpTaxPer"), HtmlInputHidden).Value
                            _drwrow.Item("TaxAlias") = CType(rptSupplier.Items(i).FindControl("hidAlias"), HtmlInputHidden).Value
                            _drwrow.Item("FreeQtyTaxReq") = CType(rptSupplier.Items(i).FindControl("hidFreeQtyTaxRequired"), HtmlInputHidden).Value
                            _drwrow.Item("ITC_DOCNO") = CType(rptSupplier.Items(i).FindControl("hdnDocNo"), HtmlInputHidden).Value
                            _drwrow.Item("Saved") = CType(rptSupplier.Items(i).FindControl("hidSaved"), HtmlInputHidden).Value
                            _drwrow.Item("ISEDITABLE") = CType(rptSupplier.Items(i).FindControl("hidEditable"), HtmlInputHidden).Value
                            If e.CommandArgument = CType(rptSupplier.Items(i).FindControl("lblSlNo"), Label).Text Then
                                _drwrow.Item("Removed") = 1
                                _drwrow.Item("slno") = 0
                            Else
                                _drwrow.Item("Removed") = CType(rptSupplier.Items(i).FindControl("hidRemoved"), HtmlInputHidden).Value
                                ' Kept rows that are not removed are renumbered from 1, and
                                ' previously removed rows keep an empty serial. The lowercase
                                ' "slno" resolves to the SlNo column because DataTable column
                                ' lookup falls back to a case-insensitive match. For example,
                                ' deleting row 2 of rows 1, 2 and 3 leaves two visible rows, with
                                ' the old row 3 now numbered 2.
                                If _drwrow.Item("Removed") = 0 Then
                                    _slNo = _slNo + 1
                                    _drwrow.Item("slno") = _slNo
                                End If
                            End If

                            _drwrow.Item("STOCKQTY") = CType(rptSupplier.Items(i).FindControl("lblStockQty"), Label).Text

                            _dtRepeater.Rows.Add(_drwrow)
                        End If
                    Next
                    _dtRepeater.AcceptChanges()

                    rptSupplier.DataSource = _dtRepeater
                    rptSupplier.DataBind()
                    ' ItemDataBound updates these labels only for rows that are not removed, so
                    ' when every row is removed these lines set the totals, 0 in that case.
                    lblStock.Text = OpStock
                    lblValue.Text = String.Format("{0:F" & ADecimal & "}", OpValue)
            End Select
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod.Name & " , Exception: " & _
                   ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")

        Finally

            ' Runs after every command, including early exits, so the client batch-required state
            ' is applied again after each repeater postback.
            _genFun.RunScript(Me, "BatchRequired('" & hdnBatchReqd.Value & "');", True)

        End Try


    End Sub

    ''' <summary>
    ''' Runs for every repeater item during each bind. Data items add to the running OpStock and
    ''' OpValue totals and show them, and the footer receives the default rate, units, MRP and
    ''' expiry. The decimal settings are fetched again for each item.
    ''' </summary>
    Protected Sub rptSupplier_ItemDataBound(sender As Object, e As RepeaterItemEventArgs) Handles rptSupplier.ItemDataBound
        Dim _dtValues = _PharmacyStoreBLL.GetInventorySettingsForHospital()
        If _dtValues.Rows.Count > 0 Then
            InveDecimal = _dtValues.Rows(0).Item("HON_INVENTORYDECIMAL")
            ADecimal = _dtValues.Rows(0).Item("HON_DECIMAL")
            QtyDecimal = _dtValues.Rows(0).Item("HON_DECIMAL")
        End If

        If e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem Then

            ' Rows marked 'N' lose their edit and delete buttons; btSave_Click skips them too.
            If CType(e.Item.FindControl("hidEditable"), HtmlInputHidden).Value = "N" Then
                CType(e.Item.FindControl("imgEdit"), Image).Visible = False
                CType(e.Item.FindControl("imgDelete"), Image).Visible = False
            End If


            ' Removed rows stay in the repeater, only hidden, so their hidden fields post back for
            ' Delete, AddRow and the save to read.
            If CType(e.Item.FindControl("hidRemoved"), HtmlInputHidden).Value = 1 Then
                e.Item.Visible = False
            End If

            If CType(e.Item.FindControl("hidRemoved"), HtmlInputHidden).Value <> 1 Then
                ' Label text converts implicitly to Double; a blank or non-numeric label throws
                ' out of the bind.
                OpStock = OpStock + CType(e.Item.FindControl("lblQty"), Label).Text
                ' Value is quantity times rate, scaled by the rate unit; with qty 20 and rate 50,
                ' 'N' adds 1000 and 'P' with lblPack 10 adds 100. 'B' with lblstrip 5 and lblPack
                ' 10 adds 1000 / 5 * 10 = 2000, evaluated left to right. Any other unit adds to
                ' the stock but nothing to the value.
                If CType(e.Item.FindControl("hdnRateUnit"), HtmlInputHidden).Value = "N" Then
                    OpValue = OpValue + (CType(e.Item.FindControl("lblQty"), Label).Text * CType(e.Item.FindControl("lblRate"), Label).Text)

                ElseIf CType(e.Item.FindControl("hdnRateUnit"), HtmlInputHidden).Value = "B" Then
                    OpValue = OpValue + (CType(e.Item.FindControl("lblQty"), Label).Text * CType(e.Item.FindControl("lblRate"), Label).Text) / CType(lblstrip.Text(), Double) * CType(lblPack.Text(), Double)

                ElseIf CType(e.Item.FindControl("hdnRateUnit"), HtmlInputHidden).Value = "P" Then
                    OpValue = OpValue + (CType(e.Item.FindControl("lblQty"), Label).Text * CType(e.Item.FindControl("lblRate"), Label).Text) / CType(lblPack.Text(), Double)

                End If
                ' lblStock shows the raw sum without formatting.
                lblStock.Text = OpStock

                ' F followed by ADecimal gives fixed decimals; with ADecimal 2, a total of 2000
                ' shows as 2000.00.
                lblValue.Text = String.Format("{0:F" & ADecimal & "}", OpValue)

            End If
        End If

        If e.Item.ItemType = ListItemType.Footer Then

            ' Every bind resets the footer to these defaults, so after AddRow or Delete the footer
            ' shows the item's rate, units and MRP and today's expiry again.
            CType(e.Item.FindControl("txtRate"), HtmlInputText).Value = lblPurRate.Text
            CType(e.Item.FindControl("ddlRateUnit"), DropDownList).SelectedValue = hdnPurType.Value
            CType(e.Item.FindControl("ddlMrpUnit"), DropDownList).SelectedValue = hdnMrpType.Value
            CType(e.Item.FindControl("txtOriginalMrp"), HtmlInputText).Value = hdnOriginalMrp.Value
            CType(e.Item.FindControl("txtMrp"), HtmlInputText).Value = hdnMrp.Value
            CType(e.Item.FindControl("txtExpDate"), HtmlInputText).Value = _genFun.GetDateString(DateTime.Now, "dd/MM/yyyy")

        End If

    End Sub
    ''' <summary>
    ''' Formats a date value as dd/MM/yyyy. DBNull or unparseable text gives an empty string, a
    ''' DateTime is formatted directly, and any other value is parsed first.
    ''' </summary>
    Protected Function DateNullCheck(ObjDate As Object) As String
        Dim dateResult As Date
        If IsDBNull(ObjDate) Then
            Return ""
        Else
            If TypeOf (ObjDate) Is DateTime Then
                dateResult = ObjDate

            Else
                ' Only the dd/MM/yyyy pattern is tried.
                If Not (_genFun.ConvertToDate(ObjDate, dateResult, "dd/MM/yyyy")) Then
                    Return ""
                End If
            End If

            Return _genFun.GetDateString(dateResult, "dd/MM/yyyy")
        End If


    End Function

    ''' <summary>
    ''' DBNull gives 0, which the String return type turns into "0"; any other value is converted to
    ''' a string implicitly.
    ''' </summary>
    Protected Function NULLcheck(ObjVal As Object) As String
        If IsDBNull(ObjVal) = True Then
            Return 0
        Else
            Return ObjVal
        End If
    End Function

    ''' <summary>
    ''' Converts an entered quantity or rate to the single-unit basis. For "QTY" it multiplies: 2
    ''' boxes with PackQty 10 and BoxQty 5 give 100 units. For "RATE" it divides: 500 per box with
    ''' the same counts gives 10 per unit. An unknown valType or ConvertionFor returns 0. PackQty
    ''' and BoxQty must be non-zero for "B" and "P" rates.
    ''' </summary>
    Private Function QtyAndRateTypeConvertion(ByVal value As Double, ByVal valType As String, PackQty As Integer, BoxQty As Integer, ConvertionFor As String) As Double
        ' Stays 0 when valType or ConvertionFor matches no case.
        Dim rslt As Double = 0.0

        ' Read on every call, so InveDecimal is set even on a postback where FillItemDetails did
        ' not run.
        Dim _dtValues = _PharmacyStoreBLL.GetInventorySettingsForHospital()

        If _dtValues.Rows.Count > 0 Then
            InveDecimal = _dtValues.Rows(0).Item("HON_INVENTORYDECIMAL")
            ADecimal = _dtValues.Rows(0).Item("HON_DECIMAL")
            QtyDecimal = _dtValues.Rows(0).Item("HON_DECIMAL")
        End If

        ' ToUpper makes ConvertionFor case-insensitive, but valType is matched exactly, so 'b'
        ' gives 0.
        If ConvertionFor.ToUpper = "QTY" Then
            Select Case valType
                Case "B"
                    ' Quantities are multiplied without rounding.
                    rslt = (value * PackQty * BoxQty)
                Case "P"
                    rslt = (value * PackQty)
                Case "N"
                    rslt = value
            End Select

        ElseIf ConvertionFor.ToUpper = "RATE" Then
            Select Case valType
                Case "B"
                    ' Rates are rounded to InveDecimal places by formatting with a leading digit
                    ' and no grouping or parentheses, then the string converts back to Double. For
                    ' 500 per box with PackQty 10, BoxQty 3 and InveDecimal 2, the quotient
                    ' 16.666... formats as '16.67' and 16.67 is returned.
                    rslt = FormatNumber(value / PackQty / BoxQty, InveDecimal, TriState.True, TriState.False, TriState.False)
                Case "P"
                    rslt = FormatNumber(value / PackQty, InveDecimal, TriState.True, TriState.False, TriState.False)
                Case "N"
                    rslt = FormatNumber(value, InveDecimal, TriState.True, TriState.False, TriState.False)
            End Select

        End If

        Return rslt
    End Function
End Class
