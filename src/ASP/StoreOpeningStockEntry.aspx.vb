Imports System.Globalization
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP

    ''' <summary>
    ''' Page type for StoreOpeningStockEntry.aspx. It builds the page's whole control tree in code
    ''' and inherits from PharmacyStore_StoreOpeningStockEntry. The control fields assigned below,
    ''' such as lblItem and rptSupplier, are declared outside this class, as are InveDecimal,
    ''' DateNullCheck and NULLcheck.
    ''' </summary>
    Public Class pharmacystore_storeopeningstockentry_aspx
        Inherits Global.PharmacyStore_StoreOpeningStockEntry
        Implements System.Web.SessionState.IRequiresSessionState

        ''' <summary>
        ''' These shared fields are filled once per application domain by the first instance and
        ''' then reused by every later request, so they must never hold anything tied to a single
        ''' request.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the string resource that the first constructor run reads. FrameworkInitialize
        ''' passes it to SetStringResourcePointer on every request, and each
        ''' CreateResourceBasedLiteralControl call on the page cuts its offset and length out of
        ''' this one shared block. The block and those offsets must therefore always agree.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Holds the wrapped list of markup and code file paths built in the constructor.
        ''' FrameworkInitialize attaches it to each new instance through AddWrappedFileDependencies,
        ''' so every request's page carries the same dependency list without building it again.
        ''' </summary>
        Private Shared __fileDependencies As Object

        ''' <summary>
        ''' A new instance of this page is constructed for every request it serves, so this
        ''' constructor runs once per request. The shared block inside it runs only while
        ''' __initialized is False. DebuggerNonUserCode makes the debugger step over this method, as
        ''' it does over every builder marked with it here.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Public Sub New()
            ' The base page constructor runs first, so whatever it sets up is in place before the
            ' virtual path and the shared fields are assigned below.
            MyBase.New()
            ' Relative URLs on the page resolve against this path's folder, ~/PharmacyStore/. For
            ' example, "../css/EMRStyle.css" ends up at ~/css/EMRStyle.css.
            Me.AppRelativeVirtualPath = "~/PharmacyStore/StoreOpeningStockEntry.aspx"
            ' Only the first construction reads the string resource and builds the dependency
            ' list. Later instances skip this block and use the shared values.
            If Not __initialized Then
                ' ReadStringResource returns the block that every resource-based literal slice on
                ' the page indexes into. It is kept in a shared field, so later requests reuse it
                ' and do not read it again.
                __stringResource = Me.ReadStringResource()
                ' Upper bound 1 gives two slots, one for the markup file and one for its code
                ' file. A change to either one marks the page out of date for ASP.NET.
                Dim dependencies(1) As String
                ' Both paths are app-relative and start with "~/", so they resolve to the same
                ' files wherever the application is mounted.
                dependencies(0) = "~/PharmacyStore/StoreOpeningStockEntry.aspx"
                dependencies(1) = "~/PharmacyStore/StoreOpeningStockEntry.aspx.vb"
                ' GetWrappedFileDependencies turns the plain path array into the wrapped form that
                ' AddWrappedFileDependencies accepts later, in FrameworkInitialize.
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                ' The flag is set only after both shared fields are assigned. An instance that
                ' finds it True therefore also finds the resource and the dependency list already
                ' filled.
                __initialized = True
            End If
        End Sub

        ''' <summary>
        ''' Returning False turns off by-name wiring of methods like Page_Load. Page event handlers
        ''' in the base class must be attached with Handles or AddHandler, or they never run.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Builds the page title element. HtmlTitle renders its child controls between its own
        ''' tags, so the single literal added here becomes the text the browser shows as the page
        ''' title.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control3() As HtmlTitle
            Dim ctrl As New HtmlTitle()
            Dim parser As IParserAccessor = ctrl
            ' The title text goes in as a child literal and not through a property, and it renders
            ' inside the title tags exactly as written.
            parser.AddParsedSubObject(New LiteralControl("Opening Stock"))
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the first stylesheet link in the head. The head builder adds the links in a fixed
        ''' order, and when two equally specific rules conflict the later stylesheet wins, so that
        ''' order decides which rules apply.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control4() As HtmlLink
            Dim ctrl As New HtmlLink()
            ' HtmlLink resolves Href against the page folder, so this points at
            ' ~/css/EMRStyle.css. Moving the page to a different folder depth breaks every "../"
            ' path on it, including the image URLs of the row buttons.
            ctrl.Href = "../css/EMRStyle.css"
            ' Attributes set through IAttributeAccessor are written to the output as given, so rel
            ' and type render exactly as they appear here.
            CType(ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the second stylesheet link. It is added after the first one, so where both files
        ''' style the same selector with equal specificity, this file's rules take effect.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control5() As HtmlLink
            Dim ctrl As New HtmlLink()
            ctrl.Href = "../css/EMRPatientRecord.css"
            CType(ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the jQuery UI theme stylesheet link. The head builder places it after the first
        ''' resource slice, so it renders after that slice's markup and not next to the first two
        ''' links.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control6() As HtmlLink
            Dim ctrl As New HtmlLink()
            ctrl.Href = "../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css"
            CType(ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the last stylesheet link in the head. Unlike the other three links it sets no
        ''' type attribute. Browsers treat a stylesheet link without a type as CSS, so it loads the
        ''' same way.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control7() As HtmlLink
            Dim ctrl As New HtmlLink()
            ctrl.Href = "../jqueryui/css/listbox.css"
            CType(ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the server-side head. Its children are added in render order: the title, the two
        ''' page stylesheets, the first resource slice, the jQuery UI and list box stylesheets, then
        ''' the second slice. Changing the order of these calls changes the order of the rendered
        ''' head.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control2() As HtmlHead
            ' The "head" tag name makes this a server-side header, which Page.Header and theme
            ' stylesheet injection rely on.
            Dim ctrl As New HtmlHead("head")
            ' The title is the first child of the head, ahead of every link and slice.
            Dim title As HtmlTitle = Me.__BuildControl__control3()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(title)
            Dim styleLink As HtmlLink = Me.__BuildControl__control4()
            parser.AddParsedSubObject(styleLink)
            Dim recordLink As HtmlLink = Me.__BuildControl__control5()
            parser.AddParsedSubObject(recordLink)
            ' The two numbers are an offset and a length into the string resource loaded in the
            ' constructor. The slices used on this page run back to back with no gaps or overlap:
            ' 0 + 439 = 439, where the next slice starts.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 439, True))
            ' These two links are built between the two resource slices. Moving either call before
            ' or after a slice moves the link to the same place in the rendered head.
            Dim jqueryUiLink As HtmlLink = Me.__BuildControl__control6()
            parser.AddParsedSubObject(jqueryUiLink)
            Dim listboxLink As HtmlLink = Me.__BuildControl__control7()
            parser.AddParsedSubObject(listboxLink)
            ' This slice ends where the header template's slice begins: 439 + 24158 = 24597. Each
            ' offset must match the resource exactly, or the page renders cut or shifted markup.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(439, 24158, True))
            ' The caller adds the returned head to the page ahead of the body markup, so
            ' Page.Header refers to it for the rest of the request.
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the ScriptManager and stores it in the page field. Partial rendering is left at
        ''' its default, on, which is what lets both UpdatePanels refresh through async postbacks
        ''' without a full page load.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControlScriptManager1() As ScriptManager
            Dim ctrl As New ScriptManager()
            ' The field is set right after creation, before the ID, so the page field and the
            ' control tree always hold the same instance.
            Me.ScriptManager1 = ctrl
            ctrl.ID = "ScriptManager1"
            Return ctrl
        End Function

        ''' <summary>
        ''' Fills the progress template. The UpdateProgress calls this each time it instantiates its
        ''' template and passes in the container, so the markup is created fresh inside that
        ''' container and never shared with another one.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Sub __BuildControl__control8(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' Progress markup shown during async postbacks. divLoadMessage names no UpdatePanel,
            ' so it appears for a postback from either panel.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div id=""divLoadStatus"" class=""divLoadStatus"" >" & vbCrLf & "                    Processing.. Please Wait...</div>" & vbCrLf & "            "))
        End Sub

        ''' <summary>
        ''' Builds the UpdateProgress that shows the loading message. DisplayAfter keeps its default
        ''' of 500 milliseconds, so an async postback that finishes sooner than that never shows the
        ''' message.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControldivLoadMessage() As UpdateProgress
            Dim ctrl As New UpdateProgress()
            Me.divLoadMessage = ctrl
            ' CompiledTemplateBuilder wraps the delegate, so __BuildControl__control8 runs only
            ' when the UpdateProgress instantiates its template, not while the page tree is being
            ' built.
            ctrl.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control8))
            ctrl.ID = "divLoadMessage"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the bold label at the head of the item area. This and the other labelHead labels
        ''' are stored in page fields, so server code sets their text directly. Label text persists
        ''' across postbacks in view state.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControllblItem() As Label
            Dim ctrl As New Label()
            Me.lblItem = ctrl
            ' ApplyStyleSheetSkin runs before the ID and attributes are set. Anything set after it
            ' overrides the theme's skin for this control. The same order holds for every skinned
            ' control on the page.
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblItem"
            ' class and style go in as raw attributes instead of through CssClass or the Style
            ' collection, so they render exactly as written here.
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "labelHead")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight:bold")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the page-level hidden field for an item ID. An HtmlInputHidden takes its value
        ''' from the posted form on each postback, so a value written into it by client script is
        ''' what the server reads.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControlhdnItemID() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hdnItemID = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnItemID"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds another page-level hidden field inside UpdatePanel1. Its value comes back with
        ''' every postback of the form, like the other hidden inputs in the panel.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControlhdnFootAllowLessMRP() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hdnFootAllowLessMRP = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnFootAllowLessMRP"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the label that follows the "Qty in Pack" caption. The panel builder puts the
        ''' caption and this label together in one table cell.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControllblPack() As Label
            Dim ctrl As New Label()
            Me.lblPack = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblPack"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "labelHead")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight:bold")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the label that follows the "Pack in Box" caption. The field and ID are lblstrip,
        ''' with a lower-case s, and server code must use that exact spelling.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControllblstrip() As Label
            Dim ctrl As New Label()
            Me.lblstrip = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblstrip"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "labelHead")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight:bold")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the purchase rate label. It and lblPurType render side by side with "per" between
        ''' them, so the two read together as a rate per unit.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControllblPurRate() As Label
            Dim ctrl As New Label()
            Me.lblPurRate = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblPurRate"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "labelHead")
            ' Attribute names are case-insensitive in HTML, so "Style" here renders and applies
            ' the same as "style" on the other labels.
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "font-weight: bold")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the label that follows the "per" text after the purchase rate, in the same cell.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControllblPurType() As Label
            Dim ctrl As New Label()
            Me.lblPurType = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblPurType"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "labelHead")
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "font-weight: bold")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds hdnMrp, the first of a run of page-level hidden fields placed after the purchase
        ''' rate label. All of them sit inside UpdatePanel1 and post back with the form.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControlhdnMrp() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hdnMrp = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnMrp"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds hdnMrpType, placed right after hdnMrp in the same cell.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControlhdnMrpType() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hdnMrpType = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnMrpType"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds hdnPurType. It sits next to lblPurType but is a separate control: the label's
        ''' text never posts back, while this field's value does.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControlhdnPurType() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hdnPurType = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnPurType"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the hidden field whose ID is hidRateRount. Server and client code must use that
        ''' exact spelling to find it.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControlhidRateRount() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hidRateRount = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidRateRount"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds hdnOriginalMrp, the last control before the resource slice that leads into the
        ''' opening date cell.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControlhdnOriginalMrp() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hdnOriginalMrp = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnOriginalMrp"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the opening date box. As a TextBox it keeps its text across postbacks from posted
        ''' data and view state, and it is the only TextBox on the page outside the repeater.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControltxtOpeningDate() As TextBox
            Dim ctrl As New TextBox()
            Me.txtOpeningDate = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtOpeningDate"
            ' A space-separated class attribute assigns each name, so both W100 and Mandatory
            ' apply to the box.
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "W100 Mandatory")
            ' The dd/mm/yyyy placeholder is only a hint, and this text box accepts any text. Code
            ' that reads txtOpeningDate has to parse the date and reject badly formed values
            ' itself.
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "dd/mm/yyyy")
            ' An inline style takes precedence over class rules, unless a class rule is marked
            ' !important, so the box renders at 53% of its cell.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:53%")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the category label. It pairs with hdnCategory right after it: the label shows
        ''' text only, while the hidden field carries a value back on postback.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControllblCategory() As Label
            Dim ctrl As New Label()
            Me.lblCategory = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblCategory"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "labelHead")
            ' A Label renders as a span, and an inline span ignores width unless CSS changes its
            ' display. The 15% applies only if a labelHead rule or another rule makes it a block
            ' or inline-block.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight:bold;width: 15%")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds hdnCategory, the value that goes with lblCategory and is posted back on each
        ''' postback.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControlhdnCategory() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hdnCategory = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnCategory"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the group label. The panel markup places it in a cell spanning three columns
        ''' after the "Group" caption.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControllblGroup() As Label
            Dim ctrl As New Label()
            Me.lblGroup = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblGroup"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "labelHead")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight:bold;width: 15%")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds hdnGroupID, the postable value that goes with lblGroup in the same cell.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControlhdnGroupID() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hdnGroupID = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnGroupID"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the label that follows the "Op.Stock" caption in the item header.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControllblStock() As Label
            Dim ctrl As New Label()
            Me.lblStock = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblStock"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "labelHead")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight:bold")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the label that follows the "Op.Value" caption, the last cell of the item header
        ''' row.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControllblValue() As Label
            Dim ctrl As New Label()
            Me.lblValue = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblValue"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "labelHead")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight:bold")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds hdnTxSaleTaxPer. It and the two fields after it sit inside divSupplier ahead of
        ''' the repeater, not in the item header table.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControlhdnTxSaleTaxPer() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hdnTxSaleTaxPer = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnTxSaleTaxPer"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds hidQtyRound, placed beside hdnTxSaleTaxPer inside divSupplier.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControlhidQtyRound() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hidQtyRound = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidQtyRound"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds hdnCess, the last control added before the repeater.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControlhdnCess() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hdnCess = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnCess"
            Return ctrl
        End Function

        ''' <summary>
        ''' Fills the repeater's header template. The repeater calls this once each time it creates
        ''' its items, and passes in the header RepeaterItem as the container.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Sub __BuildControl__control10(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' The header template is a single literal slice with no server controls. It starts at
            ' 24597 and ends just before 24597 + 3779 = 28376, where the row template's slice
            ' begins.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(24597, 3779, True))
        End Sub

        ''' <summary>
        ''' Builds the serial number label for one data row. The item template builder calls this
        ''' once per row, so each row gets its own label.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control12() As Label
            Dim ctrl As New Label()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblSlNo"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "padding-left:2px")
            ' Every control in the item template exists once per RepeaterItem and is not stored in
            ' a page field. Server code reaches it with FindControl on the item, not on the page.
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control12
            Return ctrl
        End Function

        ''' <summary>
        ''' Runs when DataBind reaches this label, once per data row. On a postback where the
        ''' repeater is not rebound, rows are recreated from view state and these binding handlers
        ''' do not run. The labels keep their text through view state.
        ''' </summary>
        Public Sub __DataBinding__control12(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As Label = CType(sender, Label)
            ' The template is instantiated into a RepeaterItem, so BindingContainer is that item.
            ' The cast would throw if this label were placed in any other container.
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' ItemIndex is zero-based and the label shows it plus one, so the third row reads "3".
            ' Every bound row is counted, whatever its Saved or Removed value holds.
            target.Text = Convert.ToString(Container.ItemIndex + 1, CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds the per-row hidden field for the document number. Each RepeaterItem is a naming
        ''' container, so the same ID in every row gets a per-row prefix in the rendered id and does
        ''' not clash.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control13() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            ctrl.ID = "hdnDocNo"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control13
            Return ctrl
        End Function

        ''' <summary>
        ''' Copies ITC_DOCNO into the row's hidden field at bind time. On each later postback the
        ''' posted form value replaces it.
        ''' </summary>
        Public Sub __DataBinding__control13(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' DataItem is indexed late-bound by column name. The bound rows must expose ITC_DOCNO
            ' and every other column named in this template, or binding throws. Convert.ToString
            ' turns a DBNull value into an empty string.
            target.Value = Convert.ToString(Container.DataItem("ITC_DOCNO"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds the hdnItcFlag field for one row. Like every row control it sits in the first
        ''' cell, next to the serial number and hdnDocNo.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control14() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            ' hdnItcFlag has no binding, so each row renders it empty. After a postback it holds
            ' whatever value was posted for it.
            ctrl.ID = "hdnItcFlag"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the supplier name label for a row. The supplier code goes into a separate hidden
        ''' field beside it, so the name is only displayed and the code is the value that posts
        ''' back.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control15() As Label
            Dim ctrl As New Label()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblSupplier"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control15
            Return ctrl
        End Function

        ''' <summary>
        ''' Binds the Supplier column into the row's label text.
        ''' </summary>
        Public Sub __DataBinding__control15(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As Label = CType(sender, Label)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' A DBNull supplier renders as an empty label, because Convert.ToString turns DBNull
            ' into an empty string.
            target.Text = Convert.ToString(Container.DataItem("Supplier"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds the per-row hidden field that carries the supplier code.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control16() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            ctrl.ID = "hdnSupplierCode"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control16
            Return ctrl
        End Function

        Public Sub __DataBinding__control16(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' The column is SupplierCode. The footer row uses a differently named field,
            ' hdnSuppCode, for the same kind of value.
            target.Value = Convert.ToString(Container.DataItem("SupplierCode"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds the batch number label for a row.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control17() As Label
            Dim ctrl As New Label()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblBatchNo"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control17
            Return ctrl
        End Function

        Public Sub __DataBinding__control17(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As Label = CType(sender, Label)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' BatchNo is only shown in a label and has no hidden copy, so a bound row's batch
            ' number never posts back with the form.
            target.Text = Convert.ToString(Container.DataItem("BatchNo"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds the expiry date label for a row.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control18() As Label
            Dim ctrl As New Label()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblExpDate"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control18
            Return ctrl
        End Function

        Public Sub __DataBinding__control18(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As Label = CType(sender, Label)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' ExpDate passes through DateNullCheck first, and whatever that returns is turned into
            ' text under the current culture. If it returns a date, its shown format follows that
            ' culture.
            target.Text = Convert.ToString(Me.DateNullCheck(Container.DataItem("ExpDate")), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds the tax label for a row. The same table cell also holds the row's eight
        ''' tax-related hidden fields.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control19() As Label
            Dim ctrl As New Label()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblTax"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control19
            Return ctrl
        End Function

        Public Sub __DataBinding__control19(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As Label = CType(sender, Label)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' lblTax and hidtaxTypeName both bind the Tax column. The label renders as a span and
            ' does not post back; the hidden copy is the one sent back with the row.
            target.Text = Convert.ToString(Container.DataItem("Tax"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds hdnTaxcode. It binds the TaxId column, not a column named after the control.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control20() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            ctrl.ID = "hdnTaxcode"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control20
            Return ctrl
        End Function

        Public Sub __DataBinding__control20(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' TaxId is converted to text under the current culture and posted back with the row.
            target.Value = Convert.ToString(Container.DataItem("TaxId"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds the hidden copy of the tax name for a row. Its ID is hidtaxTypeName, with a
        ''' lower-case t.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control21() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidtaxTypeName"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control21
            Return ctrl
        End Function

        Public Sub __DataBinding__control21(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(Container.DataItem("Tax"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds the per-row hidden field for the purchase tax percentage.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control22() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidPurTaxPer"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control22
            Return ctrl
        End Function

        Public Sub __DataBinding__control22(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' The PurTaxPer value is written as text under the current culture, so a fractional
            ' percentage uses that culture's decimal separator.
            target.Value = Convert.ToString(Container.DataItem("PurTaxPer"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds the per-row hidden field for the sale tax percentage.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control23() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidSaleTaxPer"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control23
            Return ctrl
        End Function

        Public Sub __DataBinding__control23(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' The column is SalTaxPer even though the control is hidSaleTaxPer. Renaming either
            ' side without the other breaks binding.
            target.Value = Convert.ToString(Container.DataItem("SalTaxPer"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds the per-row hidden field for the MRP tax percentage.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control24() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidMrpTaxPer"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control24
            Return ctrl
        End Function

        Public Sub __DataBinding__control24(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' MrpTaxPer is stored as text, following the same culture rule as the other tax
            ' percentages.
            target.Value = Convert.ToString(Container.DataItem("MrpTaxPer"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds hidAlias for a row. It binds the TaxAlias column.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control25() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidAlias"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control25
            Return ctrl
        End Function

        Public Sub __DataBinding__control25(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(Container.DataItem("TaxAlias"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds hidFreeQtyTaxRequired for a row. It binds the column FreeQtyTaxReq, whose name
        ''' differs from the control's.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control26() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidFreeQtyTaxRequired"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control26
            Return ctrl
        End Function

        Public Sub __DataBinding__control26(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(Container.DataItem("FreeQtyTaxReq"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds the hidEditable field for a row, the last hidden field in the tax cell.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control27() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidEditable"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control27
            Return ctrl
        End Function

        Public Sub __DataBinding__control27(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' ISEDITABLE is turned into text as it stands: a Boolean column gives "True" or
            ' "False", and a numeric one gives its digits, such as "1".
            target.Value = Convert.ToString(Container.DataItem("ISEDITABLE"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds the quantity label for a row, shown right-aligned by its cell's style.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control28() As Label
            Dim ctrl As New Label()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblQty"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control28
            Return ctrl
        End Function

        Public Sub __DataBinding__control28(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As Label = CType(sender, Label)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Qty is shown with no decimal places and with the culture's digit grouping
            ' (FormatNumber defaults), so 1234.6 reads "1,235" under en-US. Unlike Rate, Qty has
            ' no DBNull guard, so it must hold a number whenever rows are bound.
            target.Text = Convert.ToString(FormatNumber(Container.DataItem("Qty"), 0), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds the stock quantity label, which shares the quantity cell.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control29() As Label
            Dim ctrl As New Label()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblStockQty"
            ' Visible = False means the label is never rendered. STOCKQTY is available to server
            ' code through the control but never reaches the browser.
            ctrl.Visible = False
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control29
            Return ctrl
        End Function

        ''' <summary>
        ''' Binds STOCKQTY into the hidden label.
        ''' </summary>
        Public Sub __DataBinding__control29(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As Label = CType(sender, Label)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' The STOCKQTY value passes through NULLcheck before conversion, and whatever that
            ' returns becomes the label text.
            target.Text = Convert.ToString(Me.NULLcheck(Container.DataItem("STOCKQTY")), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds the rate unit label. It shows RateUnit text, while hdnRateUnit beside it carries
        ''' RateUnitID back with the form.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control30() As Label
            Dim ctrl As New Label()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblRateUnit"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control30
            Return ctrl
        End Function

        Public Sub __DataBinding__control30(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As Label = CType(sender, Label)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' RateUnit is shown as given, so a DBNull unit leaves the label empty.
            target.Text = Convert.ToString(Container.DataItem("RateUnit"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds the per-row hidden field for the rate unit ID.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control31() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            ctrl.ID = "hdnRateUnit"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control31
            Return ctrl
        End Function

        Public Sub __DataBinding__control31(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' RateUnitID is posted back, while the label's text stays on the server side through
            ' view state.
            target.Value = Convert.ToString(Container.DataItem("RateUnitID"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds the rate label for a row, in a right-aligned cell.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control32() As Label
            Dim ctrl As New Label()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblRate"
            ' The width applies to a span, so it takes effect only if CSS gives the label a block
            ' or inline-block display.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 40%;")
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control32
            Return ctrl
        End Function

        Public Sub __DataBinding__control32(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As Label = CType(sender, Label)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' A DBNull Rate is shown as 0. InveDecimal sets the digits after the decimal point,
            ' and TriState.False turns off grouping. With InveDecimal = 2, a rate of 1234.5 reads
            ' "1234.50" and a null rate reads "0.00". The decimal separator follows the current
            ' culture.
            target.Text = Convert.ToString(FormatNumber(CDbl(If(IsDBNull(Container.DataItem("Rate")), 0, Container.DataItem("Rate"))), InveDecimal, TriState.UseDefault, TriState.UseDefault, TriState.False), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds the MRP unit label. It pairs with hdnMrpUnit the same way the rate unit label
        ''' pairs with hdnRateUnit.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control33() As Label
            Dim ctrl As New Label()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblMrpUnit"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control33
            Return ctrl
        End Function

        Public Sub __DataBinding__control33(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As Label = CType(sender, Label)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' MrpUnit is shown as given, with DBNull becoming an empty label.
            target.Text = Convert.ToString(Container.DataItem("MrpUnit"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds the per-row hidden field for the MRP unit ID.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control34() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            ctrl.ID = "hdnMrpUnit"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control34
            Return ctrl
        End Function

        Public Sub __DataBinding__control34(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' MrpUnitID is bound separately from RateUnitID, so a row can hold different units for
            ' rate and MRP.
            target.Value = Convert.ToString(Container.DataItem("MrpUnitID"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds the original MRP label for a row.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control35() As Label
            Dim ctrl As New Label()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblOriginalMrp"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control35
            Return ctrl
        End Function

        Public Sub __DataBinding__control35(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As Label = CType(sender, Label)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' OriginalMrp, and Mrp below, follow the same rules as Rate: DBNull becomes 0,
            ' InveDecimal places, no digit grouping.
            target.Text = Convert.ToString(FormatNumber(CDbl(If(IsDBNull(Container.DataItem("OriginalMrp")), 0, Container.DataItem("OriginalMrp"))), InveDecimal, TriState.UseDefault, TriState.UseDefault, TriState.False), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds the MRP label for a row, the last value column before the action cell.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control36() As Label
            Dim ctrl As New Label()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblMrp"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control36
            Return ctrl
        End Function

        Public Sub __DataBinding__control36(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As Label = CType(sender, Label)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.Text = Convert.ToString(FormatNumber(CDbl(If(IsDBNull(Container.DataItem("Mrp")), 0, Container.DataItem("Mrp"))), InveDecimal, TriState.UseDefault, TriState.UseDefault, TriState.False), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds hidSaved for a row. It shares the last cell with hidRemoved and both row buttons.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control37() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidSaved"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control37
            Return ctrl
        End Function

        Public Sub __DataBinding__control37(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Saved and Removed are only copied into hidden fields. This template renders the row
            ' the same way whatever they hold.
            target.Value = Convert.ToString(Container.DataItem("Saved"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds hidRemoved for a row.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control38() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidRemoved"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control38
            Return ctrl
        End Function

        Public Sub __DataBinding__control38(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Convert.ToString turns DBNull into an empty string, so a row with no Removed value
            ' posts back an empty field.
            target.Value = Convert.ToString(Container.DataItem("Removed"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds the edit button for a row. Each row gets its own button, and its CommandArgument
        ''' is set at bind time.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control39() As ImageButton
            Dim ctrl As New ImageButton()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ' The relative image URL is resolved against this page's folder, like the stylesheet
            ' links.
            ctrl.ImageUrl = "../Img/Edit.png"
            ' The line break inside the style value is whitespace in CSS, so the declarations
            ' apply as if they were on one line.
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "padding: 0px; cursor: pointer;" & vbCrLf & "                                                    margin-top: 0px;")
            ' EditItem, Delete, and the footer's AddRow and ClearItem all arrive through the
            ' repeater's ItemCommand. Repeater has no built-in delete handling, so "Delete" is
            ' treated like any other command name.
            ctrl.CommandName = "EditItem"
            ctrl.CssClass = "NewButton Edit"
            ctrl.ID = "imgEdit"
            ctrl.ToolTip = "Edit Item"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control39
            Return ctrl
        End Function

        ''' <summary>
        ''' Sets the edit button's argument once per bound row. Convert.ToString of an Integer
        ''' writes plain digits with no grouping, so row index 999 gives "1000", not "1,000".
        ''' </summary>
        Public Sub __DataBinding__control39(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As ImageButton = CType(sender, ImageButton)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' CommandArgument is the one-based row number, matching lblSlNo: row 0 carries "1".
            ' Code that uses it as an index into the bound rows must subtract 1.
            target.CommandArgument = Convert.ToString(Container.ItemIndex + 1, CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds the delete button for a row. It uses the same image as the footer's clear button
        ''' but sends a different command name.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control40() As ImageButton
            Dim ctrl As New ImageButton()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ImageUrl = "../Img/Clear.png"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "padding: 0px; cursor: pointer;" & vbCrLf & "                                                    margin-top: 0px;")
            ctrl.CommandName = "Delete"
            ctrl.CssClass = "NewButton"
            ctrl.ID = "imgDelete"
            ctrl.ToolTip = "Delete Item"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control40
            Return ctrl
        End Function

        Public Sub __DataBinding__control40(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As ImageButton = CType(sender, ImageButton)
            Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Same one-based numbering as the edit button, so edit and delete on a row always
            ' carry the same argument.
            target.CommandArgument = Convert.ToString(Container.ItemIndex + 1, CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds one data row. The repeater sets no AlternatingItemTemplate, so every data row
        ''' comes from this builder. Controls and literals are added in the order they render, left
        ''' to right across the row's cells.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Sub __BuildControl__control11(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' Every data row carries the class TableData odd whatever its position, while the
            ' footer row carries TableData even.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        <tr class=""TableData odd""  style=""width:100%"">" & vbCrLf & "                                            <td style=""width:2%"">" & vbCrLf & "                                              "))
            ' The serial number label opens the first cell, followed by the two hidden fields in
            ' that cell.
            Dim slNoLabel As Label = Me.__BuildControl__control12()
            parser.AddParsedSubObject(slNoLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                 " & vbCrLf & "                                               "))
            ' hdnDocNo is bound, while hdnItcFlag after it is not.
            Dim docNoHidden As HtmlInputHidden = Me.__BuildControl__control13()
            parser.AddParsedSubObject(docNoHidden)
            parser.AddParsedSubObject(New LiteralControl("  " & vbCrLf & "                                               "))
            Dim itcFlagHidden As HtmlInputHidden = Me.__BuildControl__control14()
            parser.AddParsedSubObject(itcFlagHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width:2%"">" & vbCrLf & "                                                "))
            ' The supplier cell holds the display name and the posted code.
            Dim supplierLabel As Label = Me.__BuildControl__control15()
            parser.AddParsedSubObject(supplierLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim supplierCodeHidden As HtmlInputHidden = Me.__BuildControl__control16()
            parser.AddParsedSubObject(supplierCodeHidden)
            parser.AddParsedSubObject(New LiteralControl("                                                " & vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width:10%"">" & vbCrLf & "                                                "))
            ' The batch number is the only control in its cell.
            Dim batchNoLabel As Label = Me.__BuildControl__control17()
            parser.AddParsedSubObject(batchNoLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width:10%;"">" & vbCrLf & "                                                    "))
            Dim expDateLabel As Label = Me.__BuildControl__control18()
            parser.AddParsedSubObject(expDateLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width:12%"">" & vbCrLf & "                                                "))
            ' The tax cell holds the tax label and then eight hidden fields, so one cell carries
            ' every tax value for the row.
            Dim taxLabel As Label = Me.__BuildControl__control19()
            parser.AddParsedSubObject(taxLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim taxCodeHidden As HtmlInputHidden = Me.__BuildControl__control20()
            parser.AddParsedSubObject(taxCodeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim taxTypeNameHidden As HtmlInputHidden = Me.__BuildControl__control21()
            parser.AddParsedSubObject(taxTypeNameHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim purTaxPerHidden As HtmlInputHidden = Me.__BuildControl__control22()
            parser.AddParsedSubObject(purTaxPerHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim saleTaxPerHidden As HtmlInputHidden = Me.__BuildControl__control23()
            parser.AddParsedSubObject(saleTaxPerHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim mrpTaxPerHidden As HtmlInputHidden = Me.__BuildControl__control24()
            parser.AddParsedSubObject(mrpTaxPerHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim aliasHidden As HtmlInputHidden = Me.__BuildControl__control25()
            parser.AddParsedSubObject(aliasHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim freeQtyTaxHidden As HtmlInputHidden = Me.__BuildControl__control26()
            parser.AddParsedSubObject(freeQtyTaxHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim editableHidden As HtmlInputHidden = Me.__BuildControl__control27()
            parser.AddParsedSubObject(editableHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width:5%;text-align:right;"">" & vbCrLf & "                                                "))
            ' The quantity label and the invisible stock quantity label share one cell. Only the
            ' quantity renders.
            Dim qtyLabel As Label = Me.__BuildControl__control28()
            parser.AddParsedSubObject(qtyLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                 "))
            Dim stockQtyLabel As Label = Me.__BuildControl__control29()
            parser.AddParsedSubObject(stockQtyLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width:6%;"">" & vbCrLf & "                                                "))
            ' Each unit cell pairs a label with its hidden ID: rate unit here, MRP unit further
            ' on.
            Dim rateUnitLabel As Label = Me.__BuildControl__control30()
            parser.AddParsedSubObject(rateUnitLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim rateUnitHidden As HtmlInputHidden = Me.__BuildControl__control31()
            parser.AddParsedSubObject(rateUnitHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                           </td>" & vbCrLf & "                                            <td style=""width:9%;text-align:right;padding-right:10px"">" & vbCrLf & "                                                "))
            ' The rate is the only control in its cell.
            Dim rateLabel As Label = Me.__BuildControl__control32()
            parser.AddParsedSubObject(rateLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width:6%;"">" & vbCrLf & "                                                "))
            Dim mrpUnitLabel As Label = Me.__BuildControl__control33()
            parser.AddParsedSubObject(mrpUnitLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                              " & vbCrLf & "                                                "))
            Dim mrpUnitHidden As HtmlInputHidden = Me.__BuildControl__control34()
            parser.AddParsedSubObject(mrpUnitHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                           </td>" & vbCrLf & "                                           <td style=""width:10%;text-align:right;padding-right:10px"">" & vbCrLf & "                                                "))
            ' The original MRP and the MRP get a right-aligned cell each.
            Dim originalMrpLabel As Label = Me.__BuildControl__control35()
            parser.AddParsedSubObject(originalMrpLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width:10%;text-align:right;padding-right:10px"">" & vbCrLf & "                                                "))
            Dim mrpLabel As Label = Me.__BuildControl__control36()
            parser.AddParsedSubObject(mrpLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width:3%"">" & vbCrLf & "                                                "))
            ' The last cell holds hidSaved, hidRemoved, the edit button, a resource slice and the
            ' delete button, in that order.
            Dim savedHidden As HtmlInputHidden = Me.__BuildControl__control37()
            parser.AddParsedSubObject(savedHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim removedHidden As HtmlInputHidden = Me.__BuildControl__control38()
            parser.AddParsedSubObject(removedHidden)
            parser.AddParsedSubObject(New LiteralControl("     " & vbCrLf & "                                                                   " & vbCrLf & "                                                "))
            ' The edit button is added before the resource slice and the delete button after it,
            ' so the slice renders between them.
            Dim editButton As ImageButton = Me.__BuildControl__control39()
            parser.AddParsedSubObject(editButton)
            ' This slice sits between the edit and delete buttons. It covers 28376 to 28644, since
            ' 28376 + 269 = 28645, where the footer's closing slice starts.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(28376, 269, True))
            Dim deleteButton As ImageButton = Me.__BuildControl__control40()
            parser.AddParsedSubObject(deleteButton)
            ' Closes the row. The literal ends the last cell and the table row started at the top
            ' of this builder.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    " & vbCrLf & "                                            </td>" & vbCrLf & "                                        </tr>" & vbCrLf & "                                    "))
        End Sub

        ''' <summary>
        ''' Builds the hidden serial number field of the entry row. Unlike a data row, the footer
        ''' shows no serial number label.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control42() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ' The footer template is the entry row. Its controls live in the footer RepeaterItem,
            ' so server code finds them with FindControl on that item, not on the page.
            ctrl.ID = "hdnSlno"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the supplier entry box. An HtmlInputText takes its value from the posted form, so
        ''' after a postback it holds what the user typed.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control43() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 90%;")
            ctrl.ID = "txtSupplier"
            ' Every footer text entry carries the same two classes, so a selector on either class
            ' matches all of them together.
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "FooterAnti Mandatory")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds hdnSuppCode, the entry row's supplier code field, posted back beside txtSupplier.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control44() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            ctrl.ID = "hdnSuppCode"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the batch number entry box.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control45() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtBatchNo"
            ' MaxLength only limits typing in the browser, and a posted value can be longer. Code
            ' storing the batch number has to enforce the 15-character limit itself. The same
            ' applies to the 10-character Qty and the 17-character rate and MRP boxes.
            ctrl.MaxLength = 15
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "FooterAnti Mandatory")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:83%;")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the expiry date entry box. As with txtOpeningDate, the placeholder is only a hint
        ''' and any text can be posted.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control46() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 80%;")
            ctrl.ID = "txtExpDate"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "FooterAnti Mandatory")
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "dd/mm/yyyy")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the tax entry box. The tax cell then holds eight hidden fields that carry the
        ''' chosen tax's details.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control47() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 90%;")
            ctrl.ID = "txtTax"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "FooterAnti Mandatory")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds hidFtaxTypeName. The footer's hidden tax fields correspond to the row's hidden
        ''' tax fields under different IDs, and the first two come in the reverse order of the row's
        ''' hdnTaxcode and hidtaxTypeName.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control48() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidFtaxTypeName"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds hidFtaxTypeCode, the entry row's tax code field.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control49() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidFtaxTypeCode"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the entry row's purchase tax percentage field.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control50() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidFPurTaxPer"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the entry row's sale tax percentage field.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control51() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidFSaleTaxPer"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the entry row's MRP tax percentage field.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control52() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidFMrpTaxPer"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds hidFAlias, the entry row's field that corresponds to the row's hidAlias.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control53() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidFAlias"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the entry row's field that corresponds to the row's hidFreeQtyTaxRequired.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control54() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidFFreeQtyTaxRequired"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds hidFootEditable, the entry row's field that corresponds to the row's hidEditable.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control55() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidFootEditable"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the quantity entry box. Its maxlength is 10, so the browser stops typing after
        ''' ten characters.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control56() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 70%;text-align:right")
            ctrl.ID = "txtQty"
            ctrl.MaxLength = 10
            ' NumbersOnly filters keystrokes only. Pasted or scripted text still posts back, so
            ' code parsing txtQty, txtRate, txtOriginalMrp and txtMrp must handle non-numeric
            ' input.
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
            ' The class is set after the keypress handler. Both are plain attributes, so their
            ' order has no effect on the output.
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "FooterAnti Mandatory")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the first rate unit option. Its value N is what posts back when the user leaves
        ''' the default selection.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control59() As ListItem
            Dim item As New ListItem()
            item.Text = "No"
            ' The rate-unit codes are N, P and B. ddlMrpUnit carries the same three codes with the
            ' same texts, so code mapping a code to a quantity sees one code set from both lists.
            ' N is the first item, so it is selected by default.
            item.Value = "N"
            Return item
        End Function

        ''' <summary>
        ''' Builds the Pack option, value P.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control60() As ListItem
            Dim item As New ListItem()
            item.Text = "Pack"
            item.Value = "P"
            Return item
        End Function

        ''' <summary>
        ''' Builds the Box option, value B.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control61() As ListItem
            Dim item As New ListItem()
            item.Text = "Box"
            item.Value = "B"
            Return item
        End Function

        ''' <summary>
        ''' Adds the three options in order, so N is at index 0, P at 1 and B at 2. Code that
        ''' selects by index depends on that order.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Sub __BuildControl__control58(ByVal __ctrl As ListItemCollection)
            Dim noItem As ListItem = Me.__BuildControl__control59()
            __ctrl.Add(noItem)
            Dim packItem As ListItem = Me.__BuildControl__control60()
            __ctrl.Add(packItem)
            Dim boxItem As ListItem = Me.__BuildControl__control61()
            __ctrl.Add(boxItem)
        End Sub

        ''' <summary>
        ''' Builds the rate unit list. With event validation at its default, on, a posted value
        ''' other than N, P or B is rejected with an exception.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control57() As DropDownList
            Dim ctrl As New DropDownList()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ' The inline width sets the rendered select's width directly.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:99%")
            ctrl.ID = "ddlRateUnit"
            ' The items are added while the control is built, so they exist before posted data is
            ' loaded. A posted selection of P or B can therefore be restored on postback.
            Me.__BuildControl__control58(ctrl.Items)
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the rate entry box. Its maxlength is 17, and it uses the same keypress filter as
        ''' txtQty.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control62() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 80%;text-align:right")
            ctrl.MaxLength = 17
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
            ctrl.ID = "txtRate"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "FooterAnti Mandatory")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the first MRP unit option. It mirrors the rate unit list's first item.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control65() As ListItem
            Dim item As New ListItem()
            item.Text = "No"
            item.Value = "N"
            Return item
        End Function

        ''' <summary>
        ''' Builds the MRP unit Pack option.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control66() As ListItem
            Dim item As New ListItem()
            item.Text = "Pack"
            item.Value = "P"
            Return item
        End Function

        ''' <summary>
        ''' Builds the MRP unit Box option.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control67() As ListItem
            Dim item As New ListItem()
            item.Text = "Box"
            item.Value = "B"
            Return item
        End Function

        ''' <summary>
        ''' Adds the MRP unit options in the same N, P, B order as the rate unit list.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Sub __BuildControl__control64(ByVal __ctrl As ListItemCollection)
            Dim noItem As ListItem = Me.__BuildControl__control65()
            __ctrl.Add(noItem)
            Dim packItem As ListItem = Me.__BuildControl__control66()
            __ctrl.Add(packItem)
            Dim boxItem As ListItem = Me.__BuildControl__control67()
            __ctrl.Add(boxItem)
        End Sub

        ''' <summary>
        ''' Builds the MRP unit list, with the same event-validation rule as ddlRateUnit.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control63() As DropDownList
            Dim ctrl As New DropDownList()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:98%")
            ctrl.ID = "ddlMrpUnit"
            ' Keep this list's codes identical to ddlRateUnit's. Rows bind their units separately
            ' through RateUnitID and MrpUnitID.
            Me.__BuildControl__control64(ctrl.Items)
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the original MRP entry box, with the same 17-character limit and keypress filter
        ''' as txtRate.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control68() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 80%;text-align:right")
            ctrl.MaxLength = 17
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
            ctrl.ID = "txtOriginalMrp"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "FooterAnti Mandatory")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the MRP entry box, the last text input of the entry row.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control69() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 80%;text-align:right")
            ctrl.MaxLength = 17
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
            ctrl.ID = "txtMrp"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "FooterAnti Mandatory")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the add button of the entry row. It sits in its own cell at the end of the row.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control70() As ImageButton
            Dim ctrl As New ImageButton()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ' The image URL resolves against this page's folder like the row buttons' URLs.
            ctrl.ImageUrl = "../Img/OK.png"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "padding: 0px")
            ' AddRow and ClearItem carry no CommandArgument. The row buttons always carry a number
            ' from 1 up.
            ctrl.CommandName = "AddRow"
            ctrl.CssClass = "NewButton ok"
            ctrl.ID = "imgAdd"
            ctrl.ToolTip = "Add Item"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the clear button of the entry row. It has the same image as the row delete button
        ''' but sends ClearItem, not Delete.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control71() As ImageButton
            Dim ctrl As New ImageButton()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ImageUrl = "../Img/Clear.png"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "padding: 0px; cursor: pointer;")
            ctrl.CommandName = "ClearItem"
            ctrl.CssClass = "NewButton"
            ctrl.ID = "imgclear"
            ctrl.ToolTip = "Clear Item"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the entry row. The repeater calls this once per item creation for its footer
        ''' item, so the row appears once, after all data rows, even when there are no rows.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Sub __BuildControl__control41(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' The footer row uses TableData even, the class no data row gets.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                   " & vbCrLf & "                                        <tr style=""width:100%"" class=""TableData even"">" & vbCrLf & "                                            <td style=""width:2%"">" & vbCrLf & "                                                  "))
            Dim slNoHidden As HtmlInputHidden = Me.__BuildControl__control42()
            parser.AddParsedSubObject(slNoHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width:16%"">" & vbCrLf & "                                                "))
            Dim supplierText As HtmlInputText = Me.__BuildControl__control43()
            parser.AddParsedSubObject(supplierText)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim suppCodeHidden As HtmlInputHidden = Me.__BuildControl__control44()
            parser.AddParsedSubObject(suppCodeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width:10%"">" & vbCrLf & "                                                "))
            Dim batchNoText As HtmlInputText = Me.__BuildControl__control45()
            parser.AddParsedSubObject(batchNoText)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width:7%"">" & vbCrLf & "                                                "))
            Dim expDateText As HtmlInputText = Me.__BuildControl__control46()
            parser.AddParsedSubObject(expDateText)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width:12%"">" & vbCrLf & "                                                "))
            Dim taxText As HtmlInputText = Me.__BuildControl__control47()
            parser.AddParsedSubObject(taxText)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                               " & vbCrLf & "                                                 "))
            Dim taxTypeNameHidden As HtmlInputHidden = Me.__BuildControl__control48()
            parser.AddParsedSubObject(taxTypeNameHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
            Dim taxTypeCodeHidden As HtmlInputHidden = Me.__BuildControl__control49()
            parser.AddParsedSubObject(taxTypeCodeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
            Dim purTaxPerHidden As HtmlInputHidden = Me.__BuildControl__control50()
            parser.AddParsedSubObject(purTaxPerHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
            Dim saleTaxPerHidden As HtmlInputHidden = Me.__BuildControl__control51()
            parser.AddParsedSubObject(saleTaxPerHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
            Dim mrpTaxPerHidden As HtmlInputHidden = Me.__BuildControl__control52()
            parser.AddParsedSubObject(mrpTaxPerHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
            Dim aliasHidden As HtmlInputHidden = Me.__BuildControl__control53()
            parser.AddParsedSubObject(aliasHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
            Dim freeQtyTaxHidden As HtmlInputHidden = Me.__BuildControl__control54()
            parser.AddParsedSubObject(freeQtyTaxHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
            Dim editableHidden As HtmlInputHidden = Me.__BuildControl__control55()
            parser.AddParsedSubObject(editableHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width:5%;text-align:center"">" & vbCrLf & "                                                "))
            Dim qtyText As HtmlInputText = Me.__BuildControl__control56()
            parser.AddParsedSubObject(qtyText)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width:6%;"">" & vbCrLf & "                                                "))
            Dim rateUnitList As DropDownList = Me.__BuildControl__control57()
            parser.AddParsedSubObject(rateUnitList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                           </td>" & vbCrLf & "                                            <td style=""width:9%;text-align:right;padding-right:10px"">" & vbCrLf & "                                                "))
            Dim rateText As HtmlInputText = Me.__BuildControl__control62()
            parser.AddParsedSubObject(rateText)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width:6%;"">" & vbCrLf & "                                                "))
            Dim mrpUnitList As DropDownList = Me.__BuildControl__control63()
            parser.AddParsedSubObject(mrpUnitList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width:10%;text-align:right;padding-right:10px"">" & vbCrLf & "                                                "))
            Dim originalMrpText As HtmlInputText = Me.__BuildControl__control68()
            parser.AddParsedSubObject(originalMrpText)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width:10%;text-align:right;padding-right:10px"">" & vbCrLf & "                                                "))
            Dim mrpText As HtmlInputText = Me.__BuildControl__control69()
            parser.AddParsedSubObject(mrpText)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width:3%"">" & vbCrLf & "                                                "))
            Dim addButton As ImageButton = Me.__BuildControl__control70()
            parser.AddParsedSubObject(addButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width:2%"">" & vbCrLf & "                                                "))
            Dim clearButton As ImageButton = Me.__BuildControl__control71()
            ' The clear button is added last. The resource slice after it closes the row's markup.
            parser.AddParsedSubObject(clearButton)
            ' The footer's closing slice covers 28645 to 28901, since 28645 + 257 = 28902, where
            ' the panel content's first slice starts.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(28645, 257, True))
        End Sub

        ''' <summary>
        ''' Builds the repeater. It keeps its item count in view state, so on a postback without a
        ''' new DataBind it rebuilds the same number of rows from these templates.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControlrptSupplier() As Repeater
            Dim ctrl As New Repeater()
            ' Only the repeater itself is stored in a page field. Header, row and footer controls
            ' are reached through its items.
            Me.rptSupplier = ctrl
            ctrl.TemplateControl = Me
            ' Each time the repeater builds its rows, it instantiates these three templates: one
            ' header, one ItemTemplate per data row, then one footer.
            ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control10))
            ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control11))
            ctrl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control41))
            ' The ID is set after the templates. Templates are instantiated only when items are
            ' created, so their order here has no effect.
            ctrl.ID = "rptSupplier"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds hdnSupplierID, which sits after divSupplier and outside the repeater, so it is
        ''' reached through its page field.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControlhdnSupplierID() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hdnSupplierID = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnSupplierID"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds hdnTaxID, another page-level hidden field after the grid.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControlhdnTaxID() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hdnTaxID = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnTaxID"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds hdnMode. Like every page-level hidden field here, it posts back with the form.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControlhdnMode() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hdnMode = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnMode"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds hdnStrip, set at page level and separate from the lblstrip label.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControlhdnStrip() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hdnStrip = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "hdnStrip"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds hdnPack, separate from the lblPack label.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControlhdnPack() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hdnPack = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "hdnPack"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds hdnBatchReqd, the last control added to UpdatePanel1's content.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControlhdnBatchReqd() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hdnBatchReqd = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "hdnBatchReqd"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return ctrl
        End Function

        ''' <summary>
        ''' Fills UpdatePanel1's content: the item header table, then divSupplier with three hidden
        ''' fields and the repeater, then six page-level hidden fields and the hidden no-data
        ''' message. The panel calls this when it instantiates its content template.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Sub __BuildControl__control9(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' First slice of the panel content: 28902 + 607 = 29509, where the slice before
            ' txtOpeningDate starts.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(28902, 607, True))
            ' lblItem comes right after the first resource slice and is followed by its two hidden
            ' fields.
            Dim itemLabel As Label = Me.__BuildControllblItem()
            parser.AddParsedSubObject(itemLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            Dim itemIdHidden As HtmlInputHidden = Me.__BuildControlhdnItemID()
            parser.AddParsedSubObject(itemIdHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            Dim allowLessMrpHidden As HtmlInputHidden = Me.__BuildControlhdnFootAllowLessMRP()
            parser.AddParsedSubObject(allowLessMrpHidden)
            ' Captions such as "Qty in Pack" are fixed literals. Only the labels after them change
            ' from the server.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td style=""width:11%"">" & vbCrLf & "                                Qty in Pack&nbsp;&nbsp;" & vbCrLf & "                             "))
            Dim packLabel As Label = Me.__BuildControllblPack()
            parser.AddParsedSubObject(packLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>                            " & vbCrLf & "                            <td style=""width:11%"">" & vbCrLf & "                               Pack in Box&nbsp;&nbsp;" & vbCrLf & "                             "))
            Dim stripLabel As Label = Me.__BuildControllblstrip()
            parser.AddParsedSubObject(stripLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td style=""width: 23%"">" & vbCrLf & "                                Purchase Rate&nbsp;&nbsp;" & vbCrLf & "                                "))
            Dim purRateLabel As Label = Me.__BuildControllblPurRate()
            parser.AddParsedSubObject(purRateLabel)
            parser.AddParsedSubObject(New LiteralControl("&nbsp;per&nbsp;" & vbCrLf & "                                "))
            Dim purTypeLabel As Label = Me.__BuildControllblPurType()
            parser.AddParsedSubObject(purTypeLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            Dim mrpHidden As HtmlInputHidden = Me.__BuildControlhdnMrp()
            parser.AddParsedSubObject(mrpHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            Dim mrpTypeHidden As HtmlInputHidden = Me.__BuildControlhdnMrpType()
            parser.AddParsedSubObject(mrpTypeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            Dim purTypeHidden As HtmlInputHidden = Me.__BuildControlhdnPurType()
            parser.AddParsedSubObject(purTypeHidden)
            parser.AddParsedSubObject(New LiteralControl("    " & vbCrLf & "                                 "))
            Dim rateRoundHidden As HtmlInputHidden = Me.__BuildControlhidRateRount()
            parser.AddParsedSubObject(rateRoundHidden)
            parser.AddParsedSubObject(New LiteralControl(" " & vbCrLf & "                                 "))
            Dim originalMrpHidden As HtmlInputHidden = Me.__BuildControlhdnOriginalMrp()
            parser.AddParsedSubObject(originalMrpHidden)
            ' 29509 + 295 = 29804, where the next slice starts.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(29509, 295, True))
            Dim openingDateText As TextBox = Me.__BuildControltxtOpeningDate()
            parser.AddParsedSubObject(openingDateText)
            ' 29804 + 275 = 30079, the end of the last resource slice used on the page.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(29804, 275, True))
            Dim categoryLabel As Label = Me.__BuildControllblCategory()
            parser.AddParsedSubObject(categoryLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            Dim categoryHidden As HtmlInputHidden = Me.__BuildControlhdnCategory()
            parser.AddParsedSubObject(categoryHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td style=""width: 3%;"">" & vbCrLf & "                                Group" & vbCrLf & "                            </td>" & vbCrLf & "                            <td colspan=""3"">" & vbCrLf & "                                "))
            Dim groupLabel As Label = Me.__BuildControllblGroup()
            parser.AddParsedSubObject(groupLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            Dim groupIdHidden As HtmlInputHidden = Me.__BuildControlhdnGroupID()
            parser.AddParsedSubObject(groupIdHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                                                       " & vbCrLf & "                            <td style=""width: 12%;"">" & vbCrLf & "                                Op.Stock&nbsp;&nbsp; " & vbCrLf & "                                "))
            Dim stockLabel As Label = Me.__BuildControllblStock()
            parser.AddParsedSubObject(stockLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td style=""width: 10%;"">" & vbCrLf & "                               Op.Value&nbsp;&nbsp;                                                         " & vbCrLf & "                                "))
            Dim valueLabel As Label = Me.__BuildControllblValue()
            parser.AddParsedSubObject(valueLabel)
            ' This literal closes the header table and opens divSupplier, so everything added
            ' before the matching close sits inside that div.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                        </tr>" & vbCrLf & "                          " & vbCrLf & "                    </table>" & vbCrLf & "                     <div style=""width: 100%; height:77%;"" id=""divSupplier"">" & vbCrLf & "                     "))
            Dim saleTaxPerHidden As HtmlInputHidden = Me.__BuildControlhdnTxSaleTaxPer()
            parser.AddParsedSubObject(saleTaxPerHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                     " & vbCrLf & "                     "))
            Dim qtyRoundHidden As HtmlInputHidden = Me.__BuildControlhidQtyRound()
            parser.AddParsedSubObject(qtyRoundHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                     "))
            Dim cessHidden As HtmlInputHidden = Me.__BuildControlhdnCess()
            parser.AddParsedSubObject(cessHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                         "))
            ' The repeater goes inside divSupplier, after the three hidden fields placed there.
            Dim supplierRepeater As Repeater = Me.__BuildControlrptSupplier()
            parser.AddParsedSubObject(supplierRepeater)
            ' Closes divSupplier. The hidden fields after this are outside the grid area but still
            ' inside UpdatePanel1.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                  </div>" & vbCrLf & "                     " & vbCrLf & "                    "))
            Dim supplierIdHidden As HtmlInputHidden = Me.__BuildControlhdnSupplierID()
            parser.AddParsedSubObject(supplierIdHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            Dim taxIdHidden As HtmlInputHidden = Me.__BuildControlhdnTaxID()
            parser.AddParsedSubObject(taxIdHidden)
            parser.AddParsedSubObject(New LiteralControl("  " & vbCrLf & "                     "))
            Dim modeHidden As HtmlInputHidden = Me.__BuildControlhdnMode()
            parser.AddParsedSubObject(modeHidden)
            parser.AddParsedSubObject(New LiteralControl("                            " & vbCrLf & "                     "))
            Dim stripHidden As HtmlInputHidden = Me.__BuildControlhdnStrip()
            parser.AddParsedSubObject(stripHidden)
            parser.AddParsedSubObject(New LiteralControl(" " & vbCrLf & "                     "))
            Dim packHidden As HtmlInputHidden = Me.__BuildControlhdnPack()
            parser.AddParsedSubObject(packHidden)
            parser.AddParsedSubObject(New LiteralControl("      " & vbCrLf & "                     "))
            Dim batchReqdHidden As HtmlInputHidden = Me.__BuildControlhdnBatchReqd()
            parser.AddParsedSubObject(batchReqdHidden)
            ' infodiv is rendered with display: none every time UpdatePanel1 refreshes. Any
            ' client-side change to its visibility is undone by the next async postback.
            parser.AddParsedSubObject(New LiteralControl("             " & vbCrLf & "                </div>" & vbCrLf & "                <div class=""cssNoContent"" id=""infodiv"" style=""margin-top: 59px; display: none"">" & vbCrLf & "                    No Data Found !</div>" & vbCrLf & "                " & vbCrLf & "                 </div>" & vbCrLf & "            "))
        End Sub

        ''' <summary>
        ''' Builds UpdatePanel1, which holds the item header, the grid and most of the page's hidden
        ''' fields. It renders as a block whose contents are replaced in place on each async
        ''' postback.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControlUpdatePanel1() As UpdatePanel
            Dim ctrl As New UpdatePanel()
            Me.UpdatePanel1 = ctrl
            ' UpdateMode and ChildrenAsTriggers keep their defaults, Always and True. The row and
            ' footer image buttons inside this panel post back asynchronously. The panel
            ' re-renders on every async postback, including a Save from UpdatePanel2, so the grid
            ' and the item header always come back from server state.
            ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control9))
            ' The ID is set after the content template. The template is instantiated later, when
            ' the panel needs its content.
            ctrl.ID = "UpdatePanel1"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds hdnChanged. It sits in UpdatePanel2, not UpdatePanel1, so it refreshes with the
        ''' Save panel.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControlhdnChanged() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hdnChanged = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnChanged"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds hdnNetAmount, also in UpdatePanel2 beside the Save button.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControlhdnNetAmount() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hdnNetAmount = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnNetAmount"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the Save button. It keeps its default submit behavior, so it renders as a submit
        ''' input and posts the whole form, including the fields in UpdatePanel1.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControlbtSave() As Button
            Dim ctrl As New Button()
            Me.btSave = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btSave"
            ctrl.CssClass = "NewButton"
            ' The text and tooltip name a key combination, but no AccessKey property is set on
            ' this button.
            ctrl.Text = " Save [Alt+S] "
            ctrl.ToolTip = "Save [Alt+S]"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "margin-right: 5px; width: 100px;")
            Return ctrl
        End Function

        ''' <summary>
        ''' Fills UpdatePanel2's content with the two hidden fields and the Save button, in that
        ''' order.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Sub __BuildControl__control72(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            Dim changedHidden As HtmlInputHidden = Me.__BuildControlhdnChanged()
            parser.AddParsedSubObject(changedHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            Dim netAmountHidden As HtmlInputHidden = Me.__BuildControlhdnNetAmount()
            parser.AddParsedSubObject(netAmountHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            Dim saveButton As Button = Me.__BuildControlbtSave()
            parser.AddParsedSubObject(saveButton)
            parser.AddParsedSubObject(New LiteralControl("  " & vbCrLf & "             "))
        End Sub

        ''' <summary>
        ''' Builds the trigger that ties the Save button's Click to an async postback of
        ''' UpdatePanel2.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control74() As AsyncPostBackTrigger
            Dim trigger As New AsyncPostBackTrigger()
            ' ControlID must match btSave's ID. If the button is renamed or removed, the panel
            ' throws when it resolves this trigger.
            trigger.ControlID = "btSave"
            ' EventName names the button's Click event. A name that is not an event of the button
            ' throws when the trigger is resolved.
            trigger.EventName = "Click"
            Return trigger
        End Function

        ''' <summary>
        ''' Adds the single trigger to UpdatePanel2's trigger collection.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Sub __BuildControl__control73(ByVal __ctrl As UpdatePanelTriggerCollection)
            Dim saveTrigger As AsyncPostBackTrigger = Me.__BuildControl__control74()
            __ctrl.Add(saveTrigger)
        End Sub

        ''' <summary>
        ''' Builds UpdatePanel2. btSave sits inside it and already posts asynchronously as a child
        ''' control, and the explicit trigger names its Click event as well.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControlUpdatePanel2() As UpdatePanel
            Dim ctrl As New UpdatePanel()
            Me.UpdatePanel2 = ctrl
            ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control72))
            ctrl.ID = "UpdatePanel2"
            ' The triggers are added after the content template and ID, and the panel resolves
            ' them against its own content and the page.
            Me.__BuildControl__control73(ctrl.Triggers)
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the page's single server form. Controls that post back must sit inside a server
        ''' form, so the ScriptManager, both panels and every button are built as its children.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Function __BuildControlform1() As HtmlForm
            Dim ctrl As New HtmlForm()
            Me.form1 = ctrl
            ctrl.ID = "form1"
            ' autocomplete off asks browsers not to prefill the form's text fields.
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            Dim parser As IParserAccessor = ctrl
            ' Literals and controls are added in render order, starting with the ScriptManager.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            ' The ScriptManager must be created ahead of the UpdateProgress and both UpdatePanels.
            ' They look it up during initialization and throw if it is missing.
            Dim scriptManager As ScriptManager = Me.__BuildControlScriptManager1()
            parser.AddParsedSubObject(scriptManager)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <div>" & vbCrLf & "        "))
            Dim loadProgress As UpdateProgress = Me.__BuildControldivLoadMessage()
            parser.AddParsedSubObject(loadProgress)
            ' An empty div with display none sits between the progress control and UpdatePanel1
            ' and renders nothing visible.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <div  style=""display: none"">  </div>  " & vbCrLf & "        " & vbCrLf & "        "))
            Dim mainPanel As UpdatePanel = Me.__BuildControlUpdatePanel1()
            parser.AddParsedSubObject(mainPanel)
            ' divFooterTools is fixed to the bottom of the window and wraps UpdatePanel2, so the
            ' Save button stays in view while the grid scrolls inside its own area.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "       " & vbCrLf & "        <div id=""divFooterTools"" class=""LGBorder LGShadow"" style=""position: fixed; bottom:0px;" & vbCrLf & "            left: -20px; background-color: #f1f1f1; width: 100%; padding: 10px; text-align: right;"">" & vbCrLf & "            "))
            Dim footerPanel As UpdatePanel = Me.__BuildControlUpdatePanel2()
            parser.AddParsedSubObject(footerPanel)
            parser.AddParsedSubObject(New LiteralControl("         " & vbCrLf & "        </div>" & vbCrLf & "    </div>" & vbCrLf & "    "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the whole page tree in one pass: doctype and html opening, head, body with the
        ''' error div, the form, then the closing tags. Each call adds its control after the
        ''' previous one, so this order is the order of the rendered page.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Private Sub __BuildControlTree(ByVal __ctrl As pharmacystore_storeopeningstockentry_aspx)
            ' InitializeCulture runs before any control is built. The culture it sets governs the
            ' CultureInfo.CurrentCulture conversions and FormatNumber calls in row binding, for
            ' example whether a rate shows "12.50" or "12,50".
            Me.InitializeCulture()
            Dim parser As IParserAccessor = __ctrl
            ' The doctype puts browsers into XHTML Transitional mode, which affects how the
            ' percentage widths and fixed positioning on the page are laid out.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            Dim head As HtmlHead = Me.__BuildControl__control2()
            parser.AddParsedSubObject(head)
            ' divErrorMessage sits in the body outside every UpdatePanel. Async postbacks never
            ' re-render it, so after the first load only client script changes it.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body style=""overflow:hidden"">" & vbCrLf & "<div id=""divErrorMessage"" ></div>" & vbCrLf & "    "))
            ' The form is built after the head, so the ScriptManager and panels exist only once
            ' the head is in the tree.
            Dim form As HtmlForm = Me.__BuildControlform1()
            parser.AddParsedSubObject(form)
            ' Closes the body and html elements opened in the earlier literals.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        ''' <summary>
        ''' The framework calls this early in request processing, before the page's Init events. The
        ''' control tree built here is therefore in place before any page event handler runs.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Protected Overrides Sub FrameworkInitialize()
            ' The base implementation runs first, so its setup is done before the string resource
            ' pointer is set and the tree is built.
            MyBase.FrameworkInitialize()
            ' The string resource pointer must be set before the tree is built, because every
            ' CreateResourceBasedLiteralControl call reads from it.
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            ' The dependencies are attached to this instance after the tree is built. The same
            ' shared list is reused for every request.
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' ValidateInput turns on request validation for form, query string and cookie values.
            ' A posted field that looks like markup, such as "<b>" typed into txtBatchNo, makes
            ' reading the request throw HttpRequestValidationException.
            Me.Request.ValidateInput()
        End Sub

        ''' <summary>
        ''' The framework uses this value to identify this page's control hierarchy, for example
        ''' when it checks view state.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Public Overrides Function GetTypeHashCode() As Integer
            Return 1535359682
        End Function

        ''' <summary>
        ''' ASP.NET calls this once per request. It hands straight to the base implementation, which
        ''' runs the full page lifecycle, starting with FrameworkInitialize.
        ''' </summary>
        <DebuggerNonUserCode()> _
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
