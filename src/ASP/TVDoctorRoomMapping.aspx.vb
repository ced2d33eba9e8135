' Builds the full server control tree for a page that lists rows pairing a display name with a
' doctor name, and offers an entry form with a clinic list, room and doctor inputs. The
' constructor reads a shared string resource once. FrameworkInitialize then points the page at
' that resource and calls the tree builder, which nests head, form, an UpdatePanel and its
' contents through small builder functions. Each builder creates one control, sets its attributes
' and stores it in a page field. A Repeater renders one table row per data item, filling cells and
' the Edit and Delete command arguments from data-item fields during data binding.
Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    ''' <summary>
    ''' Page class for the mapping screen. It inherits the fields and event handlers from its base
    ''' class and implements IRequiresSessionState, which gives the request read and write access to
    ''' session state.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class tv_tvdoctorroommapping_aspx
        Inherits Global.DisplaySystem_TVRadiologyEquipmentMapping
        Implements System.Web.SessionState.IRequiresSessionState

        ''' <summary>
        ''' Shared across all instances, so only the first construction in the application domain
        ''' does the resource read and dependency setup.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the static markup read by ReadStringResource. Every
        ''' CreateResourceBasedLiteralControl call below takes an offset and length slice of it.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped list of the two dependency paths, built once and attached to each instance in
        ''' FrameworkInitialize so both files are tracked as dependencies of this page.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            ' Set on every instance rather than inside the shared guard, because it is per-object
            ' state.
            Me.AppRelativeVirtualPath = "~/TV/TVDoctorRoomMapping.aspx"
            ' Later instances skip this block and reuse the shared resource and dependency list.
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' VB array bounds are inclusive, so dependencies(1) has two slots, indices 0 and
                ' 1, which match the two assignments below.
                Dim dependencies(1) As String
                dependencies(0) = "~/TV/TVDoctorRoomMapping.aspx"
                dependencies(1) = "~/TV/TVDoctorRoomMapping.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' ScriptTimeout is in seconds and applies to the whole server context. It is assigned
            ' on every construction, outside the shared guard.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False turns off name-based wiring of page events such as Page_Load, so any
        ''' handler in the base class runs only if it is attached explicitly.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' The title element gets its text as a parsed literal child, so it renders between the
        ''' title tags.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As HtmlTitle
            Dim ctrl As New HtmlTitle()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("Purchase Claim"))
            Return ctrl
        End Function

        ''' <summary>
        ''' Each stylesheet link follows the same pattern: the href is relative to the page folder,
        ''' and rel and type are written as raw attributes through IAttributeAccessor. The order in
        ''' which the head adds these links is the order the browser applies them, so later sheets
        ''' override earlier rules of equal weight.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As HtmlLink
            Dim ctrl As New HtmlLink()
            Dim accessor As IAttributeAccessor = ctrl
            ctrl.Href = "../TV/css/style.css"
            accessor.SetAttribute("rel", "stylesheet")
            accessor.SetAttribute("type", "text/css")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As HtmlLink
            Dim ctrl As New HtmlLink()
            Dim accessor As IAttributeAccessor = ctrl
            ctrl.Href = "../css/EMRStyle.css"
            accessor.SetAttribute("rel", "stylesheet")
            accessor.SetAttribute("type", "text/css")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As HtmlLink
            Dim ctrl As New HtmlLink()
            Dim accessor As IAttributeAccessor = ctrl
            ctrl.Href = "../css/EMRPatientRecord.css"
            accessor.SetAttribute("rel", "stylesheet")
            accessor.SetAttribute("type", "text/css")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As HtmlLink
            Dim ctrl As New HtmlLink()
            Dim accessor As IAttributeAccessor = ctrl
            ctrl.Href = "../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css"
            accessor.SetAttribute("rel", "stylesheet")
            accessor.SetAttribute("type", "text/css")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control8() As HtmlLink
            Dim ctrl As New HtmlLink()
            Dim accessor As IAttributeAccessor = ctrl
            ctrl.Href = "../css/NSStyle.css"
            accessor.SetAttribute("rel", "stylesheet")
            accessor.SetAttribute("type", "text/css")
            Return ctrl
        End Function

        ''' <summary>
        ''' The icon link sets rel before href and writes no type attribute, unlike the stylesheet
        ''' links.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control9() As HtmlLink
            Dim ctrl As New HtmlLink()
            Dim accessor As IAttributeAccessor = ctrl
            accessor.SetAttribute("rel", "shortcut icon")
            ctrl.Href = "Img/favicon.ico"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control10() As HtmlLink
            Dim ctrl As New HtmlLink()
            Dim accessor As IAttributeAccessor = ctrl
            ctrl.Href = "../CSS/jquery-DT-pagination.css"
            accessor.SetAttribute("rel", "stylesheet")
            accessor.SetAttribute("type", "text/css")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control11() As HtmlLink
            Dim ctrl As New HtmlLink()
            Dim accessor As IAttributeAccessor = ctrl
            ctrl.Href = "../CSS/Store.css"
            accessor.SetAttribute("rel", "stylesheet")
            accessor.SetAttribute("type", "text/css")
            Return ctrl
        End Function

        ''' <summary>
        ''' Children are added in render order, so moving a link or a resource slice here changes
        ''' the order of the head markup.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As HtmlHead
            Dim ctrl As New HtmlHead("head")
            Dim titleControl As HtmlTitle = Me.__BuildControl__control3()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(titleControl)
            parser.AddParsedSubObject(Me.__BuildControl__control4())
            parser.AddParsedSubObject(Me.__BuildControl__control5())
            parser.AddParsedSubObject(Me.__BuildControl__control6())
            ' The resource slices are contiguous. This one covers offset 0 for 349 characters, so
            ' the next slice starts at 349, and 349 + 277 = 626 is where the third one starts.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 349, True))
            parser.AddParsedSubObject(Me.__BuildControl__control7())
            parser.AddParsedSubObject(Me.__BuildControl__control8())
            parser.AddParsedSubObject(Me.__BuildControl__control9())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(349, 277, True))
            parser.AddParsedSubObject(Me.__BuildControl__control10())
            parser.AddParsedSubObject(Me.__BuildControl__control11())
            ' 626 + 13209 = 13835, which is exactly where the repeater header slice begins, so the
            ' resource is read end to end without gaps.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(626, 13209, True))
            Return ctrl
        End Function

        ''' <summary>
        ''' Stored in the page field so the base class can reach it. It is added first inside the
        ''' form because the UpdatePanel and UpdateProgress that follow need a ScriptManager on the
        ''' page.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlScriptManager1() As ScriptManager
            Dim ctrl As New ScriptManager()
            Me.ScriptManager1 = ctrl
            ctrl.ID = "ScriptManager1"
            Return ctrl
        End Function

        ''' <summary>
        ''' Supplies the progress template content. It is instantiated into the UpdateProgress
        ''' container only when the progress display is created.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control12(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(" " & vbCrLf & "                    <div class=""divNormalMessage"" style=""top: 40px;"">" & vbCrLf & "                        Processing.. Please Wait..." & vbCrLf & "                    </div>" & vbCrLf & "                "))
        End Sub

        ''' <summary>
        ''' No AssociatedUpdatePanelID is set, so this progress display shows for any asynchronous
        ''' postback on the page, not just one panel's.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivLoadMessage() As UpdateProgress
            Dim ctrl As New UpdateProgress()
            Me.divLoadMessage = ctrl
            ctrl.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control12))
            ctrl.ID = "divLoadMessage"
            Return ctrl
        End Function

        ''' <summary>
        ''' The hidden inputs in the panel carry values across postbacks. They are recreated on
        ''' every request, and their values are restored from the posted form.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnTmnSlNo() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Dim accessor As IAttributeAccessor = ctrl
            Me.hdnTmnSlNo = ctrl
            ctrl.TemplateControl = Me
            accessor.SetAttribute("type", "hidden")
            ctrl.ID = "hdnTmnSlNo"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnHoCode() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Dim accessor As IAttributeAccessor = ctrl
            Me.hdnHoCode = ctrl
            ctrl.TemplateControl = Me
            accessor.SetAttribute("type", "hidden")
            ctrl.ID = "hdnHoCode"
            Return ctrl
        End Function

        ''' <summary>
        ''' Rendered with display none, so it takes no space but still exists in the page markup
        ''' under its client id.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnDelete() As HtmlInputButton
            Dim ctrl As New HtmlInputButton()
            Dim accessor As IAttributeAccessor = ctrl
            Me.btnDelete = ctrl
            ctrl.TemplateControl = Me
            accessor.SetAttribute("type", "button")
            ctrl.ID = "btnDelete"
            accessor.SetAttribute("style", "display: none;")
            Return ctrl
        End Function

        ''' <summary>
        ''' Like btnDelete, this button is rendered hidden by inline style instead of being left out
        ''' of the markup.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnvalidate() As HtmlInputButton
            Dim ctrl As New HtmlInputButton()
            Dim accessor As IAttributeAccessor = ctrl
            Me.btnvalidate = ctrl
            ctrl.TemplateControl = Me
            accessor.SetAttribute("type", "button")
            ctrl.ID = "btnvalidate"
            accessor.SetAttribute("style", "display: none;")
            Return ctrl
        End Function

        ''' <summary>
        ''' Server-side Visible False means the div is not rendered at all, which differs from a
        ''' display none style. Server code must set Visible to True before it appears.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivBackground() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            Dim accessor As IAttributeAccessor = ctrl
            Me.divBackground = ctrl
            ctrl.TemplateControl = Me
            ctrl.Visible = False
            ctrl.ID = "divBackground"
            accessor.SetAttribute("class", " BackGroundDiv")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Header template content is a single resource slice, 13835 for 1252 characters. It ends
        ''' at 15087, where the entry form's first slice starts.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control14(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(13835, 1252, True))
        End Sub

        ''' <summary>
        ''' The same ID is reused in every row. Each RepeaterItem is a naming container, so the
        ''' rendered names stay unique per row.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control16() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Dim accessor As IAttributeAccessor = ctrl
            ctrl.TemplateControl = Me
            accessor.SetAttribute("type", "hidden")
            ctrl.ID = "slnohidden"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control16
            Return ctrl
        End Function

        ''' <summary>
        ''' Shows the row position counted from 1: the first item, ItemIndex 0, gets "1" and the
        ''' third gets "3". It matches the number shown in the row's first cell.
        ''' </summary>
        Public Sub __DataBinding__control16(sender As Object, e As EventArgs)
            Dim target As HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
            Dim container As RepeaterItem = DirectCast(target.BindingContainer, RepeaterItem)
            ' The value is based on the item index, not on a data field, so it renumbers whenever
            ' the repeater is rebound with a different row order.
            target.Value = Convert.ToString(container.ItemIndex + 1, CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control17() As DataBoundLiteralControl
            ' A DataBoundLiteralControl with 4 static and 3 bound strings renders them
            ' interleaved: static0, bound0, static1, bound1, static2, bound2, static3. Here
            ' static1 ends inside an open title attribute, so bound1 becomes the cell tooltip.
            Dim ctrl As New DataBoundLiteralControl(4, 3)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & "                                            ")
            ctrl.SetStaticString(1, vbCrLf & "                                        </td>" & vbCrLf & "                                            <td style=""width: 10%;"" title="" ")
            ctrl.SetStaticString(2, "  "">" & vbCrLf & "                                            ")
            ctrl.SetStaticString(3, "    " & vbCrLf & "                                                ")
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control17
            Return ctrl
        End Function

        ''' <summary>
        ''' Fills the three bound slots in order. The slot index must line up with the interleaving
        ''' set by the static strings in the builder above.
        ''' </summary>
        Public Sub __DataBind__control17(sender As Object, e As EventArgs)
            Dim target As DataBoundLiteralControl = DirectCast(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = DirectCast(target.BindingContainer, RepeaterItem)
            target.SetDataBoundString(0, Convert.ToString(container.ItemIndex + 1, CultureInfo.CurrentCulture))
            ' DataItem is late-bound by column name, so the bound data item must support string
            ' indexing. Convert.ToString turns Nothing or DBNull into an empty string instead of
            ' throwing.
            target.SetDataBoundString(1, Convert.ToString(container.DataItem("MHC_DESC"), CultureInfo.CurrentCulture))
            ' MH_CODE is written as the visible cell text right after the tooltip cell opens. The
            ' hidden input added next repeats the same value.
            target.SetDataBoundString(2, Convert.ToString(container.DataItem("MH_CODE"), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control18() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Dim accessor As IAttributeAccessor = ctrl
            ctrl.TemplateControl = Me
            accessor.SetAttribute("type", "hidden")
            ctrl.ID = "hdnMhCode"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control18
            Return ctrl
        End Function

        ''' <summary>
        ''' Keeps the row's MH_CODE in a posted form field, so the code is available on postback
        ''' without rebinding.
        ''' </summary>
        Public Sub __DataBinding__control18(sender As Object, e As EventArgs)
            Dim target As HtmlInputHidden = DirectCast(sender, HtmlInputHidden)
            Dim container As RepeaterItem = DirectCast(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(container.DataItem("MH_CODE"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control19() As DataBoundLiteralControl
            ' 3 static and 2 bound strings interleave as static0, bound0, static1, bound1,
            ' static2. TRC_DISPLAYNAME lands in the 30 percent cell and DOC_NAME in the next cell.
            ' Static2 then opens the edit button cell.
            Dim ctrl As New DataBoundLiteralControl(3, 2)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, "                            " & vbCrLf & "                                        </td>" & vbCrLf & "                                        <td style=""width: 30%;"">" & vbCrLf & "                                            ")
            ctrl.SetStaticString(1, "                                " & vbCrLf & "                                        </td>" & vbCrLf & "                                        <td>" & vbCrLf & "                                            ")
            ctrl.SetStaticString(2, "                                            " & vbCrLf & "                                        </td>" & vbCrLf & "                                        <td class='' style=""width:2%; text-align: center;"">" & vbCrLf & "                                            ")
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control19
            Return ctrl
        End Function

        Public Sub __DataBind__control19(sender As Object, e As EventArgs)
            Dim target As DataBoundLiteralControl = DirectCast(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = DirectCast(target.BindingContainer, RepeaterItem)
            ' A missing value gives an empty cell through Convert.ToString, so the row layout
            ' stays intact.
            target.SetDataBoundString(0, Convert.ToString(container.DataItem("TRC_DISPLAYNAME"), CultureInfo.CurrentCulture))
            target.SetDataBoundString(1, Convert.ToString(container.DataItem("DOC_NAME"), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control20() As ImageButton
            ' Clicking posts back, and the Repeater raises its ItemCommand event with this
            ' button's CommandName and CommandArgument.
            Dim ctrl As New ImageButton()
            Dim accessor As IAttributeAccessor = ctrl
            ctrl.TemplateControl = Me
            ' Applies any stylesheet theme skin before the explicit properties below, so those
            ' properties override the skin.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btnedit"
            ctrl.ImageUrl = "../Img/edit.png"
            accessor.SetAttribute("Style", "padding: 1px; margin-top: 1px;")
            ' Edit and Delete carry the same row key, so CommandName is the only thing that tells
            ' an item command handler which action was chosen.
            ctrl.CommandName = "Edit"
            ctrl.CssClass = "NewButton"
            ctrl.ToolTip = "Edit"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control20
            Return ctrl
        End Function

        Public Sub __DataBinding__control20(sender As Object, e As EventArgs)
            Dim target As ImageButton = DirectCast(sender, ImageButton)
            Dim container As RepeaterItem = DirectCast(target.BindingContainer, RepeaterItem)
            ' TMN_SLNO becomes the command argument, so the posted command identifies the data row
            ' rather than the row position.
            target.CommandArgument = Convert.ToString(container.DataItem("TMN_SLNO"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control21() As ImageButton
            Dim ctrl As New ImageButton()
            Dim accessor As IAttributeAccessor = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ' Shares the ID of the hidden page-level btnDelete. Because this one sits inside a
            ' RepeaterItem naming container, the two render with different unique ids.
            ctrl.ID = "btnDelete"
            ctrl.ImageUrl = "../Img/Clear.png"
            accessor.SetAttribute("Style", "padding: 1px; margin-top: 1px;")
            ctrl.CommandName = "Delete"
            ctrl.CssClass = "NewButton"
            ctrl.ToolTip = "Delete"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control21
            Return ctrl
        End Function

        Public Sub __DataBinding__control21(sender As Object, e As EventArgs)
            Dim target As ImageButton = DirectCast(sender, ImageButton)
            Dim container As RepeaterItem = DirectCast(target.BindingContainer, RepeaterItem)
            ' Same key as the Edit button, for the same row.
            target.CommandArgument = Convert.ToString(container.DataItem("TMN_SLNO"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds one table row. The plain literals close cells that earlier literals and bound
        ''' strings opened, so the order of children here must stay in step with the static strings
        ''' in the data-bound literals.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control15(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    <tr bgcolor=""#f0efef"" id=""lstrow"">" & vbCrLf & "                                        <td style=""width: 3%;"">" & vbCrLf & "                                            "))
            parser.AddParsedSubObject(Me.__BuildControl__control16())
            parser.AddParsedSubObject(Me.__BuildControl__control17())
            parser.AddParsedSubObject(Me.__BuildControl__control18())
            parser.AddParsedSubObject(Me.__BuildControl__control19())
            parser.AddParsedSubObject(Me.__BuildControl__control20())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                           " & vbCrLf & "                                        </td>" & vbCrLf & "                                        <td class='' style=""width: 2%; text-align: center;"">" & vbCrLf & "                                            "))
            parser.AddParsedSubObject(Me.__BuildControl__control21())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                             " & vbCrLf & "                                        </td>" & vbCrLf & "                                    </tr>" & vbCrLf & "                                "))
        End Sub

        ''' <summary>
        ''' The footer closes the table element that the header resource slice opens, so a row list
        ''' is complete only when both templates render.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control22(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </table>" & vbCrLf & "                                "))
        End Sub

        ''' <summary>
        ''' The item template runs once per data item when the repeater is bound. With an empty data
        ''' source, only the header and footer render.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlRptView() As Repeater
            Dim ctrl As New Repeater()
            Me.RptView = ctrl
            ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control14))
            ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control15))
            ctrl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control22))
            ctrl.ID = "RptView"
            Return ctrl
        End Function

        ''' <summary>
        ''' Sits inside DivView with display block and no server-side Visible setting, so it renders
        ''' whenever DivView renders.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlDivNoContent() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            Dim accessor As IAttributeAccessor = ctrl
            Me.DivNoContent = ctrl
            accessor.SetAttribute("class", "cssNoContent")
            ctrl.ID = "DivNoContent"
            accessor.SetAttribute("style", "margin-top: -20%; display: block")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            No Data Found" & vbCrLf & "                           "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Wraps the repeater and the no-content message. Because Visible is False, neither renders
        ''' until server code shows this div.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlDivView() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            Dim accessor As IAttributeAccessor = ctrl
            Me.DivView = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "DivView"
            accessor.SetAttribute("class", "ContentDiv LGBorder")
            ctrl.Visible = False
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        <div class=""MaindivDisplay"" style=""overflow:hidden; "">" & vbCrLf & "                            "))
            parser.AddParsedSubObject(Me.__BuildControlRptView())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                            "))
            parser.AddParsedSubObject(Me.__BuildControlDivNoContent())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            Return ctrl
        End Function

        ''' <summary>
        ''' The raw disabled attribute makes the browser show the list as inactive. Browsers do not
        ''' submit disabled fields, so no selected value is posted back while it stays disabled.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlddlClinic() As DropDownList
            Dim ctrl As New DropDownList()
            Dim accessor As IAttributeAccessor = ctrl
            Me.ddlClinic = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ddlClinic"
            accessor.SetAttribute("disabled", "true")
            ' With AutoPostBack on, a change in selection posts the form back, and inside the
            ' UpdatePanel that becomes a partial update.
            ctrl.AutoPostBack = True
            ctrl.CssClass = "Mandatory"
            accessor.SetAttribute("Style", "width: 92%;")
            ctrl.TabIndex = 1
            Return ctrl
        End Function

        ''' <summary>
        ''' A plain HTML input, not a web control: autocomplete off stops browser suggestions. The
        ''' matching hidden field hdnRoomSlNo is placed right after it in the form.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtRoom() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            Dim accessor As IAttributeAccessor = ctrl
            Me.txtRoom = ctrl
            accessor.SetAttribute("type", "text")
            accessor.SetAttribute("class", "Mandatory clsDictList")
            accessor.SetAttribute("autocomplete", "off")
            ctrl.ID = "txtRoom"
            accessor.SetAttribute("style", "width: 90%;")
            accessor.SetAttribute("tabindex", "2")
            Return ctrl
        End Function

        ''' <summary>
        ''' Has no TemplateControl assignment, unlike the hidden fields outside the entry form, but
        ''' it still posts its value with the form.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnRoomSlNo() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Dim accessor As IAttributeAccessor = ctrl
            Me.hdnRoomSlNo = ctrl
            accessor.SetAttribute("type", "hidden")
            ctrl.ID = "hdnRoomSlNo"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtDoctor() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            Dim accessor As IAttributeAccessor = ctrl
            Me.txtDoctor = ctrl
            accessor.SetAttribute("type", "text")
            accessor.SetAttribute("class", "Mandatory clsDictList")
            ctrl.ID = "txtDoctor"
            accessor.SetAttribute("autocomplete", "off")
            accessor.SetAttribute("style", "width: 90%;")
            accessor.SetAttribute("tabindex", "3")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnDocCode() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Dim accessor As IAttributeAccessor = ctrl
            Me.hdnDocCode = ctrl
            accessor.SetAttribute("type", "hidden")
            ctrl.ID = "hdnDocCode"
            Return ctrl
        End Function

        ''' <summary>
        ''' A server Button posts back on click. Alt+O comes from AccessKey "o".
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnClose() As Button
            Dim ctrl As New Button()
            Dim accessor As IAttributeAccessor = ctrl
            Me.btnClose = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btnClose"
            ctrl.CssClass = "NewButton"
            ctrl.AccessKey = "o"
            ctrl.Text = "Close [Alt+O]"
            ctrl.ToolTip = "Close [Alt+O]"
            accessor.SetAttribute("Style", "margin-top: 4px; float:right;")
            ctrl.TabIndex = 5
            Return ctrl
        End Function

        ''' <summary>
        ''' btSave and BtnSaveNew share text, access key and tab index 4. This one is hidden by
        ''' inline style, so only BtnSaveNew shows at first.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtSave() As Button
            Dim ctrl As New Button()
            Dim accessor As IAttributeAccessor = ctrl
            Me.btSave = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btSave"
            ctrl.CssClass = "NewButton"
            ctrl.Text = "Save [Alt+S]"
            ctrl.AccessKey = "s"
            ctrl.ToolTip = "Save [Alt+S]"
            accessor.SetAttribute("Style", " margin-top: 4px; float:right; left: -1%; display:none;")
            ctrl.TabIndex = 4
            Return ctrl
        End Function

        ''' <summary>
        ''' Same layout as btSave but without display none. This is the visible Save button when the
        ''' entry form first renders.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlBtnSaveNew() As Button
            Dim ctrl As New Button()
            Dim accessor As IAttributeAccessor = ctrl
            Me.BtnSaveNew = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BtnSaveNew"
            ctrl.CssClass = "NewButton"
            ctrl.Text = "Save [Alt+S]"
            ctrl.AccessKey = "s"
            ctrl.ToolTip = "Save [Alt+S]"
            accessor.SetAttribute("Style", " margin-top: 4px; float:right; left: -1%;")
            ctrl.TabIndex = 4
            Return ctrl
        End Function

        ''' <summary>
        ''' The entry form stays out of the output until Visible is set True. Its controls still
        ''' exist on the server either way.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivEntry() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            Dim accessor As IAttributeAccessor = ctrl
            Me.divEntry = ctrl
            ctrl.TemplateControl = Me
            ctrl.Visible = False
            ctrl.ID = "divEntry"
            accessor.SetAttribute("class", "LGBorder MsgEntryDiv")
            Dim parser As IParserAccessor = ctrl
            ' The entry slices chain without gaps: 15087 + 489 = 15576, 15576 + 275 = 15851, 15851
            ' + 277 = 16128 and 16128 + 313 = 16441. That last value is the offset of the slice
            ' after divEntry.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(15087, 489, True))
            parser.AddParsedSubObject(Me.__BuildControlddlClinic())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(15576, 275, True))
            parser.AddParsedSubObject(Me.__BuildControltxtRoom())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            parser.AddParsedSubObject(Me.__BuildControlhdnRoomSlNo())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(15851, 277, True))
            parser.AddParsedSubObject(Me.__BuildControltxtDoctor())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            parser.AddParsedSubObject(Me.__BuildControlhdnDocCode())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(16128, 313, True))
            parser.AddParsedSubObject(Me.__BuildControlbtnClose())
            parser.AddParsedSubObject(New LiteralControl("  " & vbCrLf & "                                "))
            parser.AddParsedSubObject(Me.__BuildControlbtSave())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            parser.AddParsedSubObject(Me.__BuildControlBtnSaveNew())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                              </div>" & vbCrLf & "                        </div>" & vbCrLf & "                        <div style=""float: right;"">" & vbCrLf & "                        </div>" & vbCrLf & "                    "))
            Return ctrl
        End Function

        ''' <summary>
        ''' hdnDoctorID and hdnRoomID sit outside divEntry, so they render and round-trip even while
        ''' the entry form is hidden.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnDoctorID() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Dim accessor As IAttributeAccessor = ctrl
            Me.hdnDoctorID = ctrl
            ctrl.TemplateControl = Me
            accessor.SetAttribute("type", "hidden")
            ctrl.ID = "hdnDoctorID"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnRoomID() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Dim accessor As IAttributeAccessor = ctrl
            Me.hdnRoomID = ctrl
            ctrl.TemplateControl = Me
            accessor.SetAttribute("type", "hidden")
            ctrl.ID = "hdnRoomID"
            Return ctrl
        End Function

        ''' <summary>
        ''' An ImageButton posts back with click coordinates. The empty autofocus attribute is
        ''' written as a raw attribute, and the access key gives Alt+N.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnAdd() As ImageButton
            Dim ctrl As New ImageButton()
            Dim accessor As IAttributeAccessor = ctrl
            Me.btnAdd = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btnAdd"
            accessor.SetAttribute("Style", "vertical-align: middle; width: 16px; border: none;")
            ctrl.ImageUrl = "img/add.png"
            ctrl.AccessKey = "N"
            ctrl.ToolTip = "New Mapping [Alt+N]"
            accessor.SetAttribute("autofocus", "")
            ctrl.TabIndex = 5
            Return ctrl
        End Function

        ''' <summary>
        ''' A plain div with a title attribute wraps the add button, so hovering anywhere on it
        ''' shows that title.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivAdd() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            Dim accessor As IAttributeAccessor = ctrl
            Me.divAdd = ctrl
            ctrl.ID = "divAdd"
            accessor.SetAttribute("title", "Doctor mapping")
            accessor.SetAttribute("class", "TVButton NewButton FooterButton")
            accessor.SetAttribute("style", "float: right; right: 0%;")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(" " & vbCrLf & "                                "))
            parser.AddParsedSubObject(Me.__BuildControlbtnAdd())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Has a server ID and is stored in a page field, so server code can reach the footer area.
        ''' It renders with the rest of the panel content.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlFooterTools() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            Me.FooterTools = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "FooterTools"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        <div id=""updFooterTools"">" & vbCrLf & vbTab & "                        "))
            parser.AddParsedSubObject(Me.__BuildControldivAdd())
            parser.AddParsedSubObject(New LiteralControl("              " & vbCrLf & "                        </div>" & vbCrLf & "                    "))
            Return ctrl
        End Function

        ''' <summary>
        ''' This is the UpdatePanel content. Postbacks from controls inside it are handled as
        ''' partial updates, and only this region is re-rendered.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control13(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            parser.AddParsedSubObject(Me.__BuildControlhdnTmnSlNo())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            parser.AddParsedSubObject(Me.__BuildControlhdnHoCode())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            parser.AddParsedSubObject(Me.__BuildControlbtnDelete())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            parser.AddParsedSubObject(Me.__BuildControlbtnvalidate())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            " & vbCrLf & "                     "))
            parser.AddParsedSubObject(Me.__BuildControldivBackground())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            parser.AddParsedSubObject(Me.__BuildControlDivView())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            parser.AddParsedSubObject(Me.__BuildControldivEntry())
            ' Resource slice from 16441 for 302 characters, which continues right after divEntry's
            ' last slice.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(16441, 302, True))
            parser.AddParsedSubObject(Me.__BuildControlhdnDoctorID())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            parser.AddParsedSubObject(Me.__BuildControlhdnRoomID())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                    "))
            parser.AddParsedSubObject(Me.__BuildControlFooterTools())
            parser.AddParsedSubObject(New LiteralControl("   " & vbCrLf & "                "))
        End Sub

        ''' <summary>
        ''' The panel's content comes entirely from the compiled template, so it is instantiated
        ''' during tree building, not through data binding.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlUpdatePanel1() As UpdatePanel
            Dim ctrl As New UpdatePanel()
            Me.UpdatePanel1 = ctrl
            ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control13))
            ctrl.ID = "UpdatePanel1"
            Return ctrl
        End Function

        ''' <summary>
        ''' Inside the form, ScriptManager1 comes before divLoadMessage and UpdatePanel1, which both
        ''' rely on it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlform1() As HtmlForm
            Dim ctrl As New HtmlForm()
            Me.form1 = ctrl
            ctrl.ID = "form1"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            parser.AddParsedSubObject(Me.__BuildControlScriptManager1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <div id=""divErrorMessage"" style=""display: none;"">" & vbCrLf & "        </div>" & vbCrLf & "             <div id=""SummaryInfo"" class=""LGBorder"">" & vbCrLf & "            "))
            parser.AddParsedSubObject(Me.__BuildControldivLoadMessage())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            " & vbCrLf & "            "))
            parser.AddParsedSubObject(Me.__BuildControlUpdatePanel1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        </div>" & vbCrLf & "    "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Adds the document in render order: doctype and html open, head, body with the form, then
        ''' the closing tags.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(__ctrl As tv_tvdoctorroommapping_aspx)
            ' Culture is set before any control is created, so culture-sensitive work during
            ' construction uses the request culture.
            Me.InitializeCulture()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html>" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            parser.AddParsedSubObject(Me.__BuildControl__control2())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            parser.AddParsedSubObject(Me.__BuildControlform1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        ''' <summary>
        ''' The order matters: the string resource pointer must be set before the tree is built,
        ''' because the resource-based literals read from it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' Points this instance at the shared resource read in the constructor, starting at
            ' offset 0.
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' Enables request validation. The checks run when Form, QueryString or Cookies are
            ' first read later in the request.
            Me.Request.ValidateInput()
        End Sub

        ''' <summary>
        ''' Returns a fixed value, so every instance of this page type reports the same type hash.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 502098244
        End Function

        ''' <summary>
        ''' Forwards straight to the base, which runs the full page lifecycle, including
        ''' FrameworkInitialize above.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
