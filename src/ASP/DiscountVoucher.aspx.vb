' Builds the server control tree for the discount voucher page: the head, a form holding a
' ScriptManager, two UpdatePanels filled from template delegates, and a few controls outside the
' panels. FrameworkInitialize points the page at a shared string resource and then calls
' __BuildControlTree, which calls the head and form builders, which call the per-control builders.
' Static markup between controls is read from that resource in contiguous slices, each given as an
' offset and a length, so controls must be added in the same order as the slices. The head renders
' through a delegate that writes script slices around the client ids of btnsave, billtxtBTN and
' btndelete. Each builder stores its control in the page field of the same name, so the other page
' methods reach the controls through those fields.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Partial Public Class ip_discountvoucher_aspx
        Inherits Global.IP_DiscountVoucher
        Implements System.Web.SessionState.IRequiresSessionState

        ''' <summary>
        ''' Shared by every instance of the page, so the resource read and the dependency list below
        ''' happen only once, when the first instance is constructed; later instances reuse the
        ''' stored values.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the page's static markup; every offset passed to WriteUTF8ResourceString and
        ''' CreateResourceBasedLiteralControl indexes into this one resource, which
        ''' FrameworkInitialize hands to the page before any control is built.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped list of the page and code file paths, attached to each instance in
        ''' FrameworkInitialize so that a change to either file marks the compiled page as stale.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            ' Set on every instance before anything else, because relative URLs and the dependency
            ' list are resolved against the page's own path.
            Me.AppRelativeVirtualPath = "~/IP/DiscountVoucher.aspx"
            ' Only the first construction reads the resource and builds the dependency list; once
            ' the flag is set, every later request skips this block.
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' An upper bound of 1 gives two elements, one for the markup file and one for the
                ' code file.
                Dim dependencies(1) As String
                dependencies(0) = "~/IP/DiscountVoucher.aspx"
                dependencies(1) = "~/IP/DiscountVoucher.aspx.vb"
                ' The two paths are wrapped once here and then reused for every request through
                ' the shared field.
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' ScriptTimeout is in seconds, so 30,000,000 allows about 347 days (30,000,000 /
            ' 86,400) before a request is cut off; it is set again for each instance.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False turns off automatic wiring of page events by method name, so a method
        ''' such as Page_Load runs only if a Handles clause or AddHandler attaches it.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As HtmlMeta
            Dim meta As New HtmlMeta()
            ' Sets the layout width to the device width and, with maximum-scale 1.0 and
            ' user-scalable=0, stops the user from zooming.
            meta.Content = "width=device-width, initial-scale=1.0, maximum-scale=1.0, user-scalable=0"
            meta.Name = "viewport"
            Return meta
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As HtmlTitle
            Dim titleControl As New HtmlTitle()
            Dim parser As IParserAccessor = titleControl
            ' The title text goes in as a child literal, which is what HtmlTitle renders between
            ' its tags.
            parser.AddParsedSubObject(New LiteralControl("Discount Voucher"))
            Return titleControl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../css/EMRStyle.css"
            ' rel and type are written as raw attributes because HtmlLink exposes only Href as a
            ' typed property; the same pattern repeats in the next two link builders.
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../css/EMRPatientRecord.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As HtmlLink
            Dim link As New HtmlLink()
            ' This jQuery UI theme link becomes Controls(4) of the head, and __RenderHead1 writes
            ' it after the first resource slice rather than together with the two site
            ' stylesheets.
            link.Href = "../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlHead1() As HtmlHead
            Dim headControl As New HtmlHead("head")
            ' The field is assigned before the children are added, so the page can reach the head
            ' through it while the rest of the tree is still being built.
            Head1 = headControl
            headControl.ID = "Head1"
            Dim meta As HtmlMeta = __BuildControl__control2()
            Dim titleControl As HtmlTitle
            Dim styleLink As HtmlLink
            Dim recordLink As HtmlLink
            Dim jqueryLink As HtmlLink
            ' The order of the AddParsedSubObject calls below fixes the child indexes 0 to 4 that
            ' __RenderHead1 reads: meta 0, title 1, EMRStyle 2, EMRPatientRecord 3, jQuery UI 4.
            ' Inserting or reordering a child shifts those indexes and the head renders the wrong
            ' control.
            Dim parser As IParserAccessor = headControl
            parser.AddParsedSubObject(meta)
            titleControl = __BuildControl__control3()
            parser.AddParsedSubObject(titleControl)
            styleLink = __BuildControl__control4()
            parser.AddParsedSubObject(styleLink)
            recordLink = __BuildControl__control5()
            parser.AddParsedSubObject(recordLink)
            jqueryLink = __BuildControl__control6()
            parser.AddParsedSubObject(jqueryLink)
            ' Replaces the default rendering of the children with __RenderHead1, so the script
            ' slices and client ids are written between the controls instead of the children
            ' simply being rendered in a row.
            headControl.SetRenderMethodDelegate(New RenderMethod(AddressOf __RenderHead1))
            Return headControl
        End Function

        ''' <summary>
        ''' Writes the head's children by index, with resource slices between them. The slices are
        ''' contiguous: 0+349=349, 349+4605=4954, 4954+795=5749, 5749+259=6008, 6008+4513=10521, and
        ''' the last ends at 10521+313=10834. Client ids are written at run time between slices so
        ''' the script always matches the ids the controls actually render with.
        ''' </summary>
        Private Sub __RenderHead1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            ' Indexes 0 to 3 are the viewport meta, the title and the two site stylesheets, in the
            ' order __BuildControlHead1 added them.
            parameterContainer.Controls(0).RenderControl(__w)
            parameterContainer.Controls(1).RenderControl(__w)
            parameterContainer.Controls(2).RenderControl(__w)
            parameterContainer.Controls(3).RenderControl(__w)
            ' The trailing True marks the slice as UTF-8 text that can be written straight to the
            ' response writer.
            Me.WriteUTF8ResourceString(__w, 0, 349, True)
            parameterContainer.Controls(4).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 349, 4605, True)
            ' ClientID is read at render time, so if btnsave's ID or its naming container changes,
            ' the script text changes with it.
            __w.Write(btnsave.ClientID)
            Me.WriteUTF8ResourceString(__w, 4954, 795, True)
            ' billtxtBTN's client id appears twice in the script, here and two lines below, with a
            ' 259-character slice between the two.
            __w.Write(billtxtBTN.ClientID)
            Me.WriteUTF8ResourceString(__w, 5749, 259, True)
            __w.Write(billtxtBTN.ClientID)
            Me.WriteUTF8ResourceString(__w, 6008, 4513, True)
            ' The hidden server-side delete button is referenced by client id, as btnsave is
            ' above.
            __w.Write(btndelete.ClientID)
            ' This slice ends at offset 10834, which is exactly where the first slice of
            ' __BuildControl__control7 begins, so the resource is consumed in document order.
            Me.WriteUTF8ResourceString(__w, 10521, 313, True)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlScriptManager1() As ScriptManager
            Dim manager As New ScriptManager()
            ' Stored in its field before being returned, as every builder here does, so that code
            ' in the page can reach the ScriptManager.
            ScriptManager1 = manager
            manager.ID = "ScriptManager1"
            Return manager
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidDecimalCount() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidDecimalCount = hidden
            ' type is set as an attribute as well, as it is on every hidden input in this page.
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidDecimalCount"
            Return hidden
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtreceipt() As TextBox
            Dim box As New TextBox()
            txtreceipt = box
            ' The skin is applied before the explicit properties below, so any value set here
            ' overrides what the stylesheet theme supplies.
            box.ApplyStyleSheetSkin(Me)
            box.ID = "txtreceipt"
            ' A read-only TextBox does not take its posted value on postback; the server keeps the
            ' text it last set, held in view state.
            box.ReadOnly = True
            Return box
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlcancelLBL() As HtmlGenericControl
            ' Renders as a plain label element whose inline style hides it and colours it red, so
            ' it stays invisible until something changes that style.
            Dim labelControl As New HtmlGenericControl("label")
            cancelLBL = labelControl
            labelControl.ID = "cancelLBL"
            CType(labelControl, IAttributeAccessor).SetAttribute("style", "display: none; color: Red")
            Dim parser As IParserAccessor = labelControl
            parser.AddParsedSubObject(New LiteralControl("Cancelled!"))
            Return labelControl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtdate() As TextBox
            ' Sits outside both UpdatePanels, so a partial postback does not re-render this box; a
            ' server-side change to it shows only after a full postback.
            Dim box As New TextBox()
            txtdate = box
            box.ApplyStyleSheetSkin(Me)
            box.ID = "txtdate"
            box.ReadOnly = True
            Return box
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtdates() As HtmlInputText
            Dim input As New HtmlInputText()
            txtdates = input
            ' Controls inside a template set TemplateControl explicitly so that they resolve URLs
            ' against this page rather than through their container.
            input.TemplateControl = Me
            CType(input, IAttributeAccessor).SetAttribute("type", "text")
            input.ID = "txtdates"
            ' The script call passes the literal id 'txtdates', so the calendar hookup depends on
            ' the element rendering with exactly that id.
            CType(input, IAttributeAccessor).SetAttribute("onfocus", "javascript:NewCal('txtdates','ddmmyyyy')")
            Return input
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnipno() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            ' The hidden fields hdnipno, hdndmcslno, hdnircslno, hdnirno, hdnirccancel and
            ' hdnreason all sit inside update1, so an asynchronous postback of that panel
            ' re-renders their values.
            hdnipno = hidden
            hidden.TemplateControl = Me
            hidden.ID = "hdnipno"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            Return hidden
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdndmcslno() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hdndmcslno = hidden
            hidden.TemplateControl = Me
            hidden.ID = "hdndmcslno"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            Return hidden
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnircslno() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hdnircslno = hidden
            hidden.TemplateControl = Me
            hidden.ID = "hdnircslno"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            Return hidden
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnirno() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hdnirno = hidden
            hidden.TemplateControl = Me
            hidden.ID = "hdnirno"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            Return hidden
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnirccancel() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hdnirccancel = hidden
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnirccancel"
            ' Only this hidden field, of the group, is given an explicit starting value.
            hidden.Value = ""
            Return hidden
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnreason() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hdnreason = hidden
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnreason"
            Return hidden
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtpatno() As TextBox
            Dim box As New TextBox()
            txtpatno = box
            box.TemplateControl = Me
            box.ApplyStyleSheetSkin(Me)
            box.ID = "txtpatno"
            ' Width and height are typed Unit values, which render as an inline style on the
            ' input.
            box.Width = New Unit(250.0R, UnitType.Pixel)
            box.Height = New Unit(20.0R, UnitType.Pixel)
            box.ReadOnly = True
            Return box
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control9() As ListItem
            Dim item As New ListItem()
            ' Value C with text Cash and, below, R with text Credit; the values are what
            ' SelectedValue returns.
            item.Value = "C"
            item.Text = "Cash"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control10() As ListItem
            Dim item As New ListItem()
            item.Value = "R"
            item.Text = "Credit"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control8(ByVal __ctrl As ListItemCollection)
            ' Cash is added first, so with no posted choice and no saved selection, index 0 (value
            ' C) is the selection.
            Dim cashItem As ListItem = __BuildControl__control9()
            __ctrl.Add(cashItem)
            Dim creditItem As ListItem = __BuildControl__control10()
            __ctrl.Add(creditItem)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControldptlist() As DropDownList
            Dim dropDown As New DropDownList()
            dptlist = dropDown
            dropDown.TemplateControl = Me
            dropDown.ApplyStyleSheetSkin(Me)
            dropDown.ID = "dptlist"
            ' class is set as a raw attribute while Width and Height use the typed properties;
            ' both appear in the rendered select.
            CType(dropDown, IAttributeAccessor).SetAttribute("class", "chooseCombo")
            dropDown.Width = New Unit(260.0R, UnitType.Pixel)
            dropDown.Height = New Unit(30.0R, UnitType.Pixel)
            ' The items are added during tree building, before view state tracking starts, so
            ' these two are recreated on every request rather than stored in view state.
            __BuildControl__control8(dropDown.Items)
            Return dropDown
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtsur() As TextBox
            Dim box As New TextBox()
            txtsur = box
            box.TemplateControl = Me
            box.ApplyStyleSheetSkin(Me)
            box.ID = "txtsur"
            box.Width = New Unit(40.0R, UnitType.Pixel)
            box.ReadOnly = True
            box.Height = New Unit(20.0R, UnitType.Pixel)
            Return box
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtname() As TextBox
            Dim box As New TextBox()
            txtname = box
            box.TemplateControl = Me
            box.ApplyStyleSheetSkin(Me)
            box.ID = "txtname"
            box.Width = New Unit(200.0R, UnitType.Pixel)
            box.ReadOnly = True
            box.Height = New Unit(20.0R, UnitType.Pixel)
            Return box
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtbill() As HtmlInputText
            Dim input As New HtmlInputText()
            txtbill = input
            input.TemplateControl = Me
            input.ID = "txtbill"
            CType(input, IAttributeAccessor).SetAttribute("type", "text")
            CType(input, IAttributeAccessor).SetAttribute("style", "width: 250px; height: 20px")
            ' MaxLength 6 renders as the maxlength attribute, so the browser stops typing after
            ' six characters.
            input.MaxLength = 6
            ' NumbersOnly runs in the browser on each key press; nothing in this class checks the
            ' posted Value on the server.
            CType(input, IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
            CType(input, IAttributeAccessor).SetAttribute("class", "AppSearchText Mandatory")
            Return input
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbilltxtBTN() As Button
            ' Hidden with the hide class but still a server Button: its client id is written into
            ' the head script, and update1 lists its click as an asynchronous trigger.
            Dim btn As New Button()
            billtxtBTN = btn
            btn.TemplateControl = Me
            btn.ApplyStyleSheetSkin(Me)
            btn.ID = "billtxtBTN"
            btn.Text = "Button"
            btn.CssClass = "hide"
            Return btn
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtbillamt() As TextBox
            Dim box As New TextBox()
            txtbillamt = box
            box.TemplateControl = Me
            box.ApplyStyleSheetSkin(Me)
            box.ID = "txtbillamt"
            box.Width = New Unit(250.0R, UnitType.Pixel)
            ' All four amount boxes start at 0.00 and are right-aligned; this one, like the
            ' credit, patient-pay and balance boxes, is read-only, so values changed in the
            ' browser are not taken on postback.
            box.Text = "0.00"
            CType(box, IAttributeAccessor).SetAttribute("Style", "text-align: right")
            box.ReadOnly = True
            box.Height = New Unit(20.0R, UnitType.Pixel)
            Return box
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtconcession() As TextBox
            Dim box As New TextBox()
            ' Unlike the other amount boxes it is editable, carries the Mandatory class and
            ' filters key presses through NumbersOnly.
            txtconcession = box
            box.TemplateControl = Me
            box.ApplyStyleSheetSkin(Me)
            box.ID = "txtconcession"
            CType(box, IAttributeAccessor).SetAttribute("class", "AppSearchText Mandatory")
            box.Width = New Unit(250.0R, UnitType.Pixel)
            box.Height = New Unit(20.0R, UnitType.Pixel)
            box.Text = "0.00"
            CType(box, IAttributeAccessor).SetAttribute("Style", "text-align: right")
            CType(box, IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
            Return box
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtcreditamt() As TextBox
            Dim box As New TextBox()
            txtcreditamt = box
            box.TemplateControl = Me
            box.ApplyStyleSheetSkin(Me)
            box.ID = "txtcreditamt"
            box.Width = New Unit(250.0R, UnitType.Pixel)
            box.Text = "0.00"
            CType(box, IAttributeAccessor).SetAttribute("Style", "text-align: right")
            box.Height = New Unit(20.0R, UnitType.Pixel)
            box.ReadOnly = True
            Return box
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtpatpay() As TextBox
            Dim box As New TextBox()
            txtpatpay = box
            box.TemplateControl = Me
            box.ApplyStyleSheetSkin(Me)
            box.ID = "txtpatpay"
            box.Width = New Unit(250.0R, UnitType.Pixel)
            box.Text = "0.00"
            CType(box, IAttributeAccessor).SetAttribute("Style", "text-align: right")
            box.Height = New Unit(20.0R, UnitType.Pixel)
            box.ReadOnly = True
            Return box
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtbalance() As TextBox
            Dim box As New TextBox()
            txtbalance = box
            box.TemplateControl = Me
            box.ApplyStyleSheetSkin(Me)
            box.ID = "txtbalance"
            box.Width = New Unit(250.0R, UnitType.Pixel)
            box.Text = "0.00"
            CType(box, IAttributeAccessor).SetAttribute("Style", "text-align: right")
            box.Height = New Unit(20.0R, UnitType.Pixel)
            box.ReadOnly = True
            Return box
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlcmbconauth() As DropDownList
            Dim dropDown As New DropDownList()
            cmbconauth = dropDown
            dropDown.TemplateControl = Me
            dropDown.ApplyStyleSheetSkin(Me)
            dropDown.ID = "cmbconauth"
            ' Disabled is set as a raw attribute, so the server-side Enabled property stays True.
            ' A disabled select is left out of the post, so while the attribute stands the server
            ' keeps the selection it had from view state. The list starts with no items; checksave
            ' treats an empty value or --Select-- (0) as no choice.
            CType(dropDown, IAttributeAccessor).SetAttribute("disabled", "disabled")
            CType(dropDown, IAttributeAccessor).SetAttribute("class", "Mandatory")
            dropDown.Width = New Unit(260.0R, UnitType.Pixel)
            dropDown.Height = New Unit(30.0R, UnitType.Pixel)
            Return dropDown
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlcmbconcategory() As DropDownList
            Dim dropDown As New DropDownList()
            ' Built the same way as cmbconauth: a raw disabled attribute, the Mandatory class and
            ' no items at build time.
            cmbconcategory = dropDown
            dropDown.TemplateControl = Me
            dropDown.ApplyStyleSheetSkin(Me)
            dropDown.ID = "cmbconcategory"
            CType(dropDown, IAttributeAccessor).SetAttribute("class", "Mandatory")
            CType(dropDown, IAttributeAccessor).SetAttribute("disabled", "disabled")
            dropDown.Width = New Unit(260.0R, UnitType.Pixel)
            dropDown.Height = New Unit(30.0R, UnitType.Pixel)
            Return dropDown
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtremarks() As HtmlTextArea
            Dim area As New HtmlTextArea()
            txtremarks = area
            area.TemplateControl = Me
            area.ID = "txtremarks"
            CType(area, IAttributeAccessor).SetAttribute("style", "width:88%;height:50px;")
            area.Rows = 3
            ' The 490-character limit exists only as a rendered attribute enforced by the browser;
            ' HtmlTextArea has no matching server property.
            CType(area, IAttributeAccessor).SetAttribute("maxlength", "490")
            Return area
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlcheckbill() As CheckBox
            Dim check As New CheckBox()
            ' Standard server CheckBox; its Checked state posts back with the form whenever the
            ' box is ticked.
            checkbill = check
            check.TemplateControl = Me
            check.ApplyStyleSheetSkin(Me)
            check.ID = "checkbill"
            Return check
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control7(ByVal __ctrl As Control)
            Dim datesInput As HtmlInputText
            Dim surBox As TextBox
            Dim nameBox As TextBox
            Dim billInput As HtmlInputText
            Dim billButton As Button
            Dim billAmtBox As TextBox
            Dim concessionBox As TextBox
            Dim creditAmtBox As TextBox
            Dim patPayBox As TextBox
            Dim balanceBox As TextBox
            Dim authList As DropDownList
            Dim ipNoField As HtmlInputHidden
            Dim categoryList As DropDownList
            Dim remarksArea As HtmlTextArea
            Dim billCheck As CheckBox
            Dim dmcSlNoField As HtmlInputHidden
            Dim ircSlNoField As HtmlInputHidden
            Dim irNoField As HtmlInputHidden
            Dim ircCancelField As HtmlInputHidden
            Dim reasonField As HtmlInputHidden
            Dim patNoBox As TextBox
            Dim typeList As DropDownList
            Dim parser As IParserAccessor = __ctrl
            ' Offset 10834 with length 793 ends at 11627, where the slice after txtpatno begins;
            ' each later slice starts where the previous one ended.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(10834, 793, True))
            datesInput = __BuildControltxtdates()
            parser.AddParsedSubObject(datesInput)
            ' Short stretches of markup are built as inline LiteralControls rather than resource
            ' slices; both render as plain text.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            " & vbCrLf & "                                        </td>" & vbCrLf & "                                        <td style=""text-align: left;"">Patient ID" & vbCrLf & "                                             "))
            ipNoField = __BuildControlhdnipno()
            parser.AddParsedSubObject(ipNoField)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            dmcSlNoField = __BuildControlhdndmcslno()
            parser.AddParsedSubObject(dmcSlNoField)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                              "))
            ircSlNoField = __BuildControlhdnircslno()
            parser.AddParsedSubObject(ircSlNoField)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            irNoField = __BuildControlhdnirno()
            parser.AddParsedSubObject(irNoField)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            ircCancelField = __BuildControlhdnirccancel()
            parser.AddParsedSubObject(ircCancelField)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            reasonField = __BuildControlhdnreason()
            parser.AddParsedSubObject(reasonField)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        </td>" & vbCrLf & "                                        <td>" & vbCrLf & "                                            "))
            patNoBox = __BuildControltxtpatno()
            parser.AddParsedSubObject(patNoBox)
            ' 11627+510=12137, the start of the next slice after dptlist, and so on to the end of
            ' the method.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(11627, 510, True))
            typeList = __BuildControldptlist()
            parser.AddParsedSubObject(typeList)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(12137, 310, True))
            surBox = __BuildControltxtsur()
            parser.AddParsedSubObject(surBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            nameBox = __BuildControltxtname()
            parser.AddParsedSubObject(nameBox)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(12447, 514, True))
            billInput = __BuildControltxtbill()
            parser.AddParsedSubObject(billInput)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            " & vbCrLf & "                                            "))
            billButton = __BuildControlbilltxtBTN()
            parser.AddParsedSubObject(billButton)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(12961, 294, True))
            billAmtBox = __BuildControltxtbillamt()
            parser.AddParsedSubObject(billAmtBox)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(13255, 531, True))
            concessionBox = __BuildControltxtconcession()
            parser.AddParsedSubObject(concessionBox)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(13786, 294, True))
            creditAmtBox = __BuildControltxtcreditamt()
            parser.AddParsedSubObject(creditAmtBox)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(14080, 518, True))
            patPayBox = __BuildControltxtpatpay()
            parser.AddParsedSubObject(patPayBox)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(14598, 306, True))
            balanceBox = __BuildControltxtbalance()
            parser.AddParsedSubObject(balanceBox)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(14904, 567, True))
            authList = __BuildControlcmbconauth()
            parser.AddParsedSubObject(authList)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(15471, 296, True))
            categoryList = __BuildControlcmbconcategory()
            parser.AddParsedSubObject(categoryList)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(15767, 536, True))
            remarksArea = __BuildControltxtremarks()
            parser.AddParsedSubObject(remarksArea)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(16303, 367, True))
            billCheck = __BuildControlcheckbill()
            parser.AddParsedSubObject(billCheck)
            ' The final slice ends at 16670+453=17123, the offset where __BuildControl__control13
            ' starts.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(16670, 453, True))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control12() As AsyncPostBackTrigger
            Dim trigger As New AsyncPostBackTrigger()
            ' The trigger names billtxtBTN by its server ID, so renaming that button means
            ' changing this string as well.
            trigger.ControlID = "billtxtBTN"
            trigger.EventName = "click"
            Return trigger
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control11(ByVal __ctrl As UpdatePanelTriggerCollection)
            Dim trigger As AsyncPostBackTrigger = __BuildControl__control12()
            __ctrl.Add(trigger)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlupdate1() As UpdatePanel
            Dim panel As New UpdatePanel()
            update1 = panel
            ' The delegate is stored, not called, so txtbill, txtbillamt and the other fields
            ' filled by __BuildControl__control7 are assigned only when the panel instantiates its
            ' template, not when this method returns.
            panel.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control7))
            ' CObj keeps the type test for run time: Mono's UpdatePanel does not implement
            ' IAttributeAccessor, so there the style attribute is skipped.
            TryCast(CObj(panel), IAttributeAccessor)?.SetAttribute("style", "width: 100%; height: 86%; box-sizing: border-box;")
            panel.ID = "update1"
            ' Adds the billtxtBTN click trigger to the panel's trigger collection, so a click on
            ' that button refreshes update1 asynchronously.
            __BuildControl__control11(panel.Triggers)
            Return panel
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidbalance() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            ' hidbalance and Hidden1 sit inside updatepanel2, so they are re-rendered whenever
            ' that panel refreshes.
            hidbalance = hidden
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hidbalance"
            Return hidden
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlHidden1() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            Hidden1 = hidden
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "Hidden1"
            Return hidden
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnnew() As HtmlInputButton
            Dim inputButton As New HtmlInputButton()
            btnnew = inputButton
            inputButton.TemplateControl = Me
            inputButton.ID = "btnnew"
            CType(inputButton, IAttributeAccessor).SetAttribute("type", "button")
            CType(inputButton, IAttributeAccessor).SetAttribute("accesskey", "N")
            CType(inputButton, IAttributeAccessor).SetAttribute("class", "NewButton")
            inputButton.Value = "New [Alt+N]"
            ' New starts hidden through its inline style; it appears only if something clears the
            ' display: none.
            CType(inputButton, IAttributeAccessor).SetAttribute("style", "height: 30px; width: 100px; display: none")
            Return inputButton
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnsearch() As Button
            Dim btn As New Button()
            ' Search is a server Button inside updatepanel2; with the panel's default
            ' ChildrenAsTriggers, its click posts back asynchronously even though it is not listed
            ' as a trigger.
            btnsearch = btn
            btn.TemplateControl = Me
            btn.ApplyStyleSheetSkin(Me)
            btn.ID = "btnsearch"
            btn.CssClass = "NewButton"
            btn.AccessKey = "R"
            btn.Text = "Search [Alt+R]"
            btn.Height = New Unit(30.0R, UnitType.Pixel)
            btn.Width = New Unit(100.0R, UnitType.Pixel)
            Return btn
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtndelete() As Button
            Dim btn As New Button()
            btndelete = btn
            btn.TemplateControl = Me
            btn.ApplyStyleSheetSkin(Me)
            btn.ID = "btndelete"
            ' Hidden through the hide class; its client id is written into the head script by
            ' __RenderHead1.
            btn.CssClass = "hide"
            btn.Text = "Delete "
            btn.Height = New Unit(30.0R, UnitType.Pixel)
            btn.Width = New Unit(100.0R, UnitType.Pixel)
            Return btn
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControldltbtn() As HtmlInputButton
            Dim inputButton As New HtmlInputButton()
            dltbtn = inputButton
            inputButton.TemplateControl = Me
            inputButton.ID = "dltbtn"
            CType(inputButton, IAttributeAccessor).SetAttribute("type", "button")
            CType(inputButton, IAttributeAccessor).SetAttribute("accesskey", "L")
            CType(inputButton, IAttributeAccessor).SetAttribute("class", "NewButton")
            inputButton.Value = "Delete [Alt+L]"
            ' Like btnnew, this visible-style delete input starts with display: none.
            CType(inputButton, IAttributeAccessor).SetAttribute("style", "height: 30px; width: 100px; display: none")
            Return inputButton
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnsave() As Button
            Dim btn As New Button()
            btnsave = btn
            btn.TemplateControl = Me
            btn.ApplyStyleSheetSkin(Me)
            btn.ID = "btnsave"
            btn.CssClass = "NewButton"
            btn.Text = "Save "
            btn.Height = New Unit(30.0R, UnitType.Pixel)
            btn.Width = New Unit(100.0R, UnitType.Pixel)
            ' The server-side save button is hidden through its style; the head script refers to
            ' it by client id.
            CType(btn, IAttributeAccessor).SetAttribute("Style", "display: none;")
            Return btn
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnPrint() As HtmlInputButton
            Dim inputButton As New HtmlInputButton()
            btnPrint = inputButton
            inputButton.TemplateControl = Me
            inputButton.ID = "btnPrint"
            CType(inputButton, IAttributeAccessor).SetAttribute("type", "button")
            CType(inputButton, IAttributeAccessor).SetAttribute("accesskey", "P")
            ' Print renders with the disabled attribute, so it cannot be used until something
            ' enables it.
            inputButton.Disabled = True
            CType(inputButton, IAttributeAccessor).SetAttribute("class", "NewButton")
            inputButton.Value = "Print [Alt+P]"
            CType(inputButton, IAttributeAccessor).SetAttribute("style", "height: 30px; width: 100px;")
            Return inputButton
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtsave() As HtmlInputButton
            Dim inputButton As New HtmlInputButton()
            ' The visible Save input is a plain HTML button with no server click handler set here.
            btsave = inputButton
            inputButton.TemplateControl = Me
            inputButton.ID = "btsave"
            CType(inputButton, IAttributeAccessor).SetAttribute("type", "button")
            CType(inputButton, IAttributeAccessor).SetAttribute("accesskey", "S")
            CType(inputButton, IAttributeAccessor).SetAttribute("class", "NewButton")
            inputButton.Value = "Save [Alt+S]"
            CType(inputButton, IAttributeAccessor).SetAttribute("style", "height: 30px; width: 100px;")
            Return inputButton
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtclear() As Button
            Dim btn As New Button()
            ' Clear is a server Button; updatepanel2 lists its click as an explicit asynchronous
            ' trigger.
            btclear = btn
            btn.TemplateControl = Me
            btn.ApplyStyleSheetSkin(Me)
            btn.ID = "btclear"
            btn.CssClass = "NewButton"
            btn.AccessKey = "C"
            btn.Text = "Clear[Alt+C]"
            btn.Height = New Unit(30.0R, UnitType.Pixel)
            btn.Width = New Unit(100.0R, UnitType.Pixel)
            Return btn
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnClose() As HtmlInputButton
            Dim inputButton As New HtmlInputButton()
            btnClose = inputButton
            inputButton.TemplateControl = Me
            inputButton.ID = "btnClose"
            CType(inputButton, IAttributeAccessor).SetAttribute("type", "button")
            ' The access key is a lowercase o, while the label shows Alt+O.
            CType(inputButton, IAttributeAccessor).SetAttribute("accesskey", "o")
            CType(inputButton, IAttributeAccessor).SetAttribute("class", "NewButton")
            inputButton.Value = "Close [Alt+O]"
            CType(inputButton, IAttributeAccessor).SetAttribute("style", "height: 30px; width: 100px;")
            Return inputButton
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control13(ByVal __ctrl As Control)
            Dim balanceField As HtmlInputHidden
            Dim clearButton As Button
            Dim closeButton As HtmlInputButton
            Dim hiddenField As HtmlInputHidden
            Dim newButton As HtmlInputButton
            Dim searchButton As Button
            Dim deleteButton As Button
            Dim deleteInputButton As HtmlInputButton
            Dim saveButton As Button
            Dim printButton As HtmlInputButton
            Dim saveInputButton As HtmlInputButton
            Dim parser As IParserAccessor = __ctrl
            ' 17123+417=17540, the start of the closing slice below, which runs to
            ' 17540+390=17930, the offset used next by __BuildControlform1.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(17123, 417, True))
            balanceField = __BuildControlhidbalance()
            parser.AddParsedSubObject(balanceField)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            hiddenField = __BuildControlHidden1()
            parser.AddParsedSubObject(hiddenField)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            newButton = __BuildControlbtnnew()
            parser.AddParsedSubObject(newButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            searchButton = __BuildControlbtnsearch()
            parser.AddParsedSubObject(searchButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            deleteButton = __BuildControlbtndelete()
            parser.AddParsedSubObject(deleteButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            deleteInputButton = __BuildControldltbtn()
            parser.AddParsedSubObject(deleteInputButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            saveButton = __BuildControlbtnsave()
            parser.AddParsedSubObject(saveButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                           "))
            printButton = __BuildControlbtnPrint()
            parser.AddParsedSubObject(printButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            saveInputButton = __BuildControlbtsave()
            parser.AddParsedSubObject(saveInputButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            clearButton = __BuildControlbtclear()
            parser.AddParsedSubObject(clearButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            closeButton = __BuildControlbtnClose()
            parser.AddParsedSubObject(closeButton)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(17540, 390, True))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control15() As AsyncPostBackTrigger
            Dim trigger As New AsyncPostBackTrigger()
            ' Names btclear by server ID and the click event.
            trigger.ControlID = "btclear"
            trigger.EventName = "click"
            Return trigger
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control14(ByVal __ctrl As UpdatePanelTriggerCollection)
            Dim trigger As AsyncPostBackTrigger = __BuildControl__control15()
            __ctrl.Add(trigger)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlupdatepanel2() As UpdatePanel
            Dim panel As New UpdatePanel()
            updatepanel2 = panel
            ' As with update1, the content builder runs only when the panel instantiates its
            ' template.
            panel.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control13))
            panel.ID = "updatepanel2"
            __BuildControl__control14(panel.Triggers)
            Return panel
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtreason() As TextBox
            Dim box As New TextBox()
            ' txtreason sits outside both UpdatePanels, so only a full postback re-renders it.
            txtreason = box
            box.ApplyStyleSheetSkin(Me)
            box.ID = "txtreason"
            CType(box, IAttributeAccessor).SetAttribute("Style", "width: 85%;")
            Return box
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlform1() As HtmlForm
            Dim formControl As New HtmlForm()
            ' The form is stored in its field before its children are built.
            form1 = formControl
            formControl.ID = "form1"
            Dim manager As ScriptManager
            Dim decimalCountField As HtmlInputHidden
            Dim receiptBox As TextBox
            Dim cancelLabel As HtmlGenericControl
            Dim dateBox As TextBox
            Dim firstPanel As UpdatePanel
            Dim secondPanel As UpdatePanel
            Dim reasonBox As TextBox
            Dim parser As IParserAccessor = formControl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            ' The ScriptManager is added before either UpdatePanel because each panel looks for it
            ' during its own Init, and Init runs in tree order; moving it after a panel makes that
            ' panel fail.
            manager = __BuildControlScriptManager1()
            parser.AddParsedSubObject(manager)
            ' Form slices continue the resource at 17930: 17930+677=18607, 18607+929=19536,
            ' 19536+313=19849, and the last ends at 19849+547=20396.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(17930, 677, True))
            decimalCountField = __BuildControlhidDecimalCount()
            parser.AddParsedSubObject(decimalCountField)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(18607, 929, True))
            ' The receipt box, the cancel label and the date box sit outside both panels, so
            ' partial refreshes leave them as they were first rendered.
            receiptBox = __BuildControltxtreceipt()
            parser.AddParsedSubObject(receiptBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                                <td style=""width: 41%; text-align: center"">" & vbCrLf & "                                    "))
            cancelLabel = __BuildControlcancelLBL()
            parser.AddParsedSubObject(cancelLabel)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(19536, 313, True))
            dateBox = __BuildControltxtdate()
            parser.AddParsedSubObject(dateBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                                </td>" & vbCrLf & vbCrLf & "                            </tr>" & vbCrLf & "                        </table>" & vbCrLf & vbCrLf & "                    </div>" & vbCrLf & vbCrLf & "                </div>" & vbCrLf & vbCrLf & "                "))
            ' update1 is added before updatepanel2, which fixes their order on the page.
            firstPanel = __BuildControlupdate1()
            parser.AddParsedSubObject(firstPanel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            secondPanel = __BuildControlupdatepanel2()
            parser.AddParsedSubObject(secondPanel)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(19849, 547, True))
            reasonBox = __BuildControltxtreason()
            parser.AddParsedSubObject(reasonBox)
            ' The print iframe is written as plain markup, not as a server control, so server code
            ' has no field for it.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                        </td>" & vbCrLf & "                    </tr>" & vbCrLf & vbCrLf & "                </table>" & vbCrLf & "            </div>" & vbCrLf & vbCrLf & "        </div>" & vbCrLf & vbCrLf & "         <iframe id=""ifrmPrint"" style=""display: none;""></iframe>" & vbCrLf & vbCrLf & vbCrLf & "    "))
            Return formControl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As ip_discountvoucher_aspx)
            ' InitializeCulture runs before any control is created, so culture settings are in
            ' place for the whole build.
            Me.InitializeCulture()
            Dim headControl As HtmlHead
            Dim formControl As HtmlForm
            Dim parser As IParserAccessor = __ctrl
            ' The doctype and the opening html tag are plain literals that come before the head
            ' control.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            headControl = __BuildControlHead1()
            parser.AddParsedSubObject(headControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            ' The head is built before the body text and the form, matching the order in which
            ' they are rendered.
            formControl = __BuildControlform1()
            parser.AddParsedSubObject(formControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' The base initialization runs first; the string resource must be set before the tree
            ' is built, because CreateResourceBasedLiteralControl reads from it.
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            ' Builds the whole tree onto this page instance, including the head, the form and the
            ' template delegates for both panels.
            Me.__BuildControlTree(Me)
            ' Ties this instance to the two files stored in the shared dependency list.
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' Turns on request validation, so form, query string and cookie values are checked
            ' when they are first read.
            Me.Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' A fixed value that identifies the page type; view state produced for this type is
            ' checked against it.
            Return -1531323596
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            ' Delegates straight to the base handler, which runs the normal page life cycle.
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
