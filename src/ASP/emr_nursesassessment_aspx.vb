Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls

Namespace ASP
    ''' <summary>
    ''' The page class for "~/EMR/NursesAssessment.aspx". It derives from EMR_NursesAssessment, so
    ''' every control field assigned below is a member of that base class. It implements
    ''' IRequiresSessionState, so the request gets read-write session state. Its controls are built
    ''' once per request in FrameworkInitialize, and __Render__control1 writes the markup instead of
    ''' the default rendering of the children.
    ''' </summary>
    Public Class emr_nursesassessment_aspx
        Inherits Global.EMR_NursesAssessment
        Implements System.Web.SessionState.IRequiresSessionState

        ''' <summary>
        ''' Set by the first instance constructed in the process; after that, the two shared fields
        ''' below are reused by every instance.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' The string resource, read once. FrameworkInitialize points each instance at it, and the
        ''' CreateResourceBasedLiteralControl and WriteUTF8ResourceString calls read slices of it by
        ''' offset and length.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped dependencies on the .aspx file and its .vb file; FrameworkInitialize adds them
        ''' to each instance.
        ''' </summary>
        Private Shared __fileDependencies As Object

        ''' <summary>
        ''' Sets the page's app-relative path. On first construction only, it also reads the string
        ''' resource and wraps the two file dependencies into the shared fields. The flag is set
        ''' only after both fields are filled.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/EMR/NursesAssessment.aspx"
            If Not emr_nursesassessment_aspx.__initialized Then
                emr_nursesassessment_aspx.__stringResource = Me.ReadStringResource()
                Dim dependencies As String() = New String(1) {}
                dependencies(0) = "~/EMR/NursesAssessment.aspx"
                dependencies(1) = "~/EMR/NursesAssessment.aspx.vb"
                emr_nursesassessment_aspx.__fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                emr_nursesassessment_aspx.__initialized = True
            End If
        End Sub

        ''' <summary>
        ''' Returning False means handler methods named like Page_Load are not bound to page events
        ''' automatically; the base class has to attach any handlers it needs.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Builds the close image inside DivRightCloseButton. Like every builder here, it stores
        ''' the new control in the inherited field before returning it, so base-class code works on
        ''' the same instance that gets rendered. Style and title go through IAttributeAccessor and
        ''' are written out as plain attributes.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnDialogClose() As HtmlImage
            Dim ctrl As New HtmlImage()
            Me.btnDialogClose = ctrl
            ctrl.Src = "../Img/whiteclose.png"
            ctrl.ID = "btnDialogClose"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: -3px;")
            CType(ctrl, IAttributeAccessor).SetAttribute("title", "Close")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlDivRightCloseButton() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            Me.DivRightCloseButton = ctrl
            ctrl.ID = "DivRightCloseButton"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "position: absolute; top: 0px;" & vbCrLf & "            right: 4px; width: 15px; height: 20px; border-bottom-color: white; border-bottom-width: 1px;" & vbCrLf & "            background-color: rgb(211, 71, 27);")
            ' Hidden by default: while Visible is False, neither the div nor its close image is
            ' rendered, until server code sets it to True.
            ctrl.Visible = False
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            ' The close image is built only here, so it exists only as this div's child.
            parser.AddParsedSubObject(Me.__BuildControlbtnDialogClose())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            Return ctrl
        End Function

        ''' <summary>
        ''' spnDate, spnDoctor and spnHospital are empty spans that the topbar places after their
        ''' label text; no text is set for them in this class.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlspnDate() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("span")
            Me.spnDate = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "padding-left: 5px; color: white;")
            ctrl.ID = "spnDate"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlspnDoctor() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("span")
            Me.spnDoctor = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "padding-left: 5px; color: white;")
            ctrl.ID = "spnDoctor"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlSpnHospitalHead() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("span")
            Me.SpnHospitalHead = ctrl
            ctrl.ID = "SpnHospitalHead"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "color: #E0E0E0")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("Hospital/Clinic:"))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlspnHospital() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("span")
            Me.spnHospital = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "padding-left: 5px; color: white;")
            ctrl.ID = "spnHospital"
            Return ctrl
        End Function

        ''' <summary>
        ''' A clickable div around a down-arrow image; only the div is a server control, while the
        ''' image is a literal HTML string.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnVisitList() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            Me.btnVisitList = ctrl
            ctrl.ID = "btnVisitList"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "float: left; cursor: pointer;")
            Dim parser As IParserAccessor = ctrl
            ' The image carries the NewButton class and is nudged with relative positioning; being
            ' literal text, it cannot be reached from server code.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <img src=""../img/NewDownArrow.png"" title=""Select Visit Date"" class=""NewButton"" style=""margin-left: 15px;" & vbCrLf & "                    top: 6px; padding: 2px; position: relative;"" />" & vbCrLf & "            "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Same shape as btnVisitList, but with the right-arrow image and a smaller left margin.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtNext() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            Me.btNext = ctrl
            ctrl.ID = "btNext"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "float: left; cursor: pointer;")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <img src=""../img/Right.png"" title=""Old Nurse Assessment Summary"" class=""NewButton"" style=""margin-left: 6px;" & vbCrLf & "                    top: 6px; padding: 2px; position: relative;"" />" & vbCrLf & "            "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Container with absolute positioning and vertical scrolling; it starts out holding only a
        ''' whitespace literal.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivViewVisitDates() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            Me.divViewVisitDates = ctrl
            ctrl.ID = "divViewVisitDates"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "LGBorder")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "overflow-y: auto;position:absolute;")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            Return ctrl
        End Function

        ''' <summary>
        ''' The hidden inputs built from here down to hdnSelVscSlno carry values between server and
        ''' browser script. The emitted script reads hidTreatmentFDate, hidTreatmentTDate,
        ''' hdnAssessDocode, hdnMhCode and hdnSelDocode by id through jQuery, so their IDs must stay
        ''' unchanged.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhidTreatmentFDate() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hidTreatmentFDate = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidTreatmentFDate"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidTreatmentTDate() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hidTreatmentTDate = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidTreatmentTDate"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidOpnKey() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hidOpnKey = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidOpnKey"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidDoCode() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hidDoCode = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidDoCode"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnAssessDocode() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hdnAssessDocode = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnAssessDocode"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnMhCode() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hdnMhCode = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnMhCode"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnSelDocode() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hdnSelDocode = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnSelDocode"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnSelVscSlno() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hdnSelVscSlno = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnSelVscSlno"
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the top bar. Children are added in render order, with text literals interleaved
        ''' between the server controls, so moving an AddParsedSubObject call moves that element in
        ''' the output.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltopbar() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            Me.topbar = ctrl
            ctrl.ID = "topbar"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "LeftRedBox LGShadow")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "background-color: rgb(88, 88, 88);position:unset;margin-left: 0px;" & vbCrLf & "            padding-left: 0px;box-sizing: border-box;")
            Dim parser As IParserAccessor = ctrl
            ' Opens divTopBarList. The literal after spnHospital closes it, so the four spans and
            ' their labels sit inside it, while btnVisitList and the later children follow it.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <div style=""float: left;cursor: pointer;"" id=""divTopBarList"">" & vbCrLf & "                <span style=""color: #E0E0E0;margin-left: 3px"">Visit Date :</span>"))
            parser.AddParsedSubObject(Me.__BuildControlspnDate())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <span style=""color: #E0E0E0;"">Doctor :</span>"))
            parser.AddParsedSubObject(Me.__BuildControlspnDoctor())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            parser.AddParsedSubObject(Me.__BuildControlSpnHospitalHead())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            parser.AddParsedSubObject(Me.__BuildControlspnHospital())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "            </div>" & vbCrLf & "            "))
            parser.AddParsedSubObject(Me.__BuildControlbtnVisitList())
            ' The markup between the two arrow buttons comes from the string resource at offset 0,
            ' length 364; divToolHead's slice starts right after it, at 364.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 364, True))
            parser.AddParsedSubObject(Me.__BuildControlbtNext())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            parser.AddParsedSubObject(Me.__BuildControldivViewVisitDates())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            ' The hidden inputs come after the visible parts of the bar; the script written by
            ' __Render__control1 reads several of them by id.
            parser.AddParsedSubObject(Me.__BuildControlhidTreatmentFDate())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            parser.AddParsedSubObject(Me.__BuildControlhidTreatmentTDate())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            parser.AddParsedSubObject(Me.__BuildControlhidOpnKey())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            parser.AddParsedSubObject(Me.__BuildControlhidDoCode())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            parser.AddParsedSubObject(Me.__BuildControlhdnAssessDocode())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            parser.AddParsedSubObject(Me.__BuildControlhdnMhCode())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "             "))
            parser.AddParsedSubObject(Me.__BuildControlhdnSelDocode())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            parser.AddParsedSubObject(Me.__BuildControlhdnSelVscSlno())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Holds a single resource slice (offset 364, length 364) and no server controls.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivToolHead() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            Me.divToolHead = ctrl
            ctrl.ID = "divToolHead"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "height: 25px; box-shadow: 1px 1px 1px 0px #d6d2d2;")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(364, 364, True))
            Return ctrl
        End Function

        ''' <summary>
        ''' The three patient labels start with only a whitespace literal and get their look from
        ''' the patienttable class and bold weight.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControllblPatientNo() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("label")
            Me.lblPatientNo = ctrl
            ctrl.ID = "lblPatientNo"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "patienttable")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight: bold;")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblPatName() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("label")
            Me.lblPatName = ctrl
            ctrl.ID = "lblPatName"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "patienttable")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight: bold;width:95%;")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblAgeGender() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("label")
            Me.lblAgeGender = ctrl
            ctrl.ID = "lblAgeGender"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "patienttable")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight: bold;")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Built like the other labels, but display:none keeps it out of the layout while it is
        ''' still rendered and reachable by id.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControllblDocName() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("label")
            Me.lblDocName = ctrl
            ctrl.ID = "lblDocName"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "patienttable")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight: bold;display:none;")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Return ctrl
        End Function

        ''' <summary>
        ''' The table markup is split across resource slices at offsets 728, 1147 and 1480, each
        ''' starting where the previous one ends (728 + 419 = 1147, 1147 + 333 = 1480), with the
        ''' three labels placed between them. The trailing literals close the cells, the row and the
        ''' table, so the slices and the literals must change together.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivpatdetails() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            Me.divpatdetails = ctrl
            ctrl.ID = "divpatdetails"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-top: 2px;")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(728, 419, True))
            parser.AddParsedSubObject(Me.__BuildControllblPatientNo())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1147, 333, True))
            parser.AddParsedSubObject(Me.__BuildControllblPatName())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1480, 333, True))
            parser.AddParsedSubObject(Me.__BuildControllblAgeGender())
            ' Closes the age/gender cell, then writes an empty styled cell before the cell that
            ' holds lblDocName.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                    <td  class=""patienttable"" style=""color: rgb(45, 120, 221); font-size: 15px;" & vbCrLf & "                        font-weight: bold;"">" & vbCrLf & "                    </td>" & vbCrLf & "                    <td>" & vbCrLf & "                        "))
            parser.AddParsedSubObject(Me.__BuildControllblDocName())
            ' Closes the table that the first resource slice of this div opened.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                </tr>" & vbCrLf & "            </table>" & vbCrLf & "        "))
            Return ctrl
        End Function

        ''' <summary>
        ''' A separate top-level hidden field, added last to the page; the render method writes it
        ''' as Controls(4), after the final resource slice.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnShowSignificantData() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            Me.hdnShowSignificantData = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnShowSignificantData"
            Return ctrl
        End Function

        ''' <summary>
        ''' Runs InitializeCulture first, so the culture is set before any control is created, then
        ''' adds the five top-level controls to the page. Their order becomes indexes 0 to 4 of the
        ''' page's Controls, which __Render__control1 renders by position; reordering or inserting
        ''' here changes what those indexes point to.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As emr_nursesassessment_aspx)
            Me.InitializeCulture()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(Me.__BuildControlDivRightCloseButton())
            parser.AddParsedSubObject(Me.__BuildControltopbar())
            parser.AddParsedSubObject(Me.__BuildControldivToolHead())
            parser.AddParsedSubObject(Me.__BuildControldivpatdetails())
            parser.AddParsedSubObject(Me.__BuildControlhdnShowSignificantData())
            ' Replaces the page's default child rendering with __Render__control1, so the five
            ' children appear only where that method renders them.
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control1))
        End Sub

        ''' <summary>
        ''' Writes the whole page: resource slices for the static markup and script, request values
        ''' spliced into single-quoted script string literals, and the five children by index. The
        ''' resource offsets run back to back, each starting where the previous one ended (1813 =
        ''' 1480 + 333, 1813 + 4269 = 6082, 6082 + 4183 = 10265). Any edit to the static markup
        ''' therefore shifts every later offset.
        ''' </summary>
        Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            Me.WriteUTF8ResourceString(__w, 1813, 4269, True)
            ' Each request value is written right after an opening quote left open by the previous
            ' output, and the next literal begins with the closing quote. The encoding stops a
            ' quote or backslash in the value from ending the literal early.
            __w.Write(JsRequestValue("pt_no"))
            __w.Write("' + ""&EntryDate="" + '")
            __w.Write(JsRequestValue("visitdate"))
            __w.Write("' + ""&DoCode="" + '")
            __w.Write(JsRequestValue("docode"))
            __w.Write("' + ""&VisitDate="" + '")
            __w.Write(JsRequestValue("visitdate"))
            __w.Write("' + ""&VisitNo="" + '")
            __w.Write(JsRequestValue("visitno"))
            __w.Write("' + ""&Mhcode="" + $(""#hdnMhCode"").val() + ""&EntryFrom="" + '")
            __w.Write(JsRequestValue("EntryFrom"))
            Me.WriteUTF8ResourceString(__w, 6082, 4183, True)
            ' The ER value is compared with "Y" in browser script. When it matches, the request
            ' URL uses ReqType=ER-NursesAssessment and adds the ER and CModule parameters;
            ' otherwise it uses EMR-NursesAssessment. The choice is made in the browser, so both
            ' URL forms are written into the page.
            __w.Write(JsRequestValue("ER"))
            __w.Write("' == ""Y"") {" & vbCrLf & "                        RequestUrl = ""../AjaxRequest.aspx?ReqType=ER-NursesAssessment&pt_no="" + '")
            __w.Write(JsRequestValue("pt_no"))
            ' visitdate, DoCode and VisitNo appear here as bare script identifiers outside any
            ' quotes, so their values come from the script at run time, not from the server.
            __w.Write("' + ""&EntryDate="" + visitdate + ""&DoCode="" + DoCode + ""&VisitDate="" + '")
            __w.Write(JsRequestValue("visitdate"))
            __w.Write("' + ""&SelDoCode="" + $(""#hdnSelDocode"").val() + ""&Mhcode="" + $(""#hdnMhCode"").val() + ""&VisitNo="" + VisitNo + ""&ER="" + '")
            __w.Write(JsRequestValue("ER"))
            __w.Write("' + ""&EntryFrom="" + '")
            __w.Write(JsRequestValue("EntryFrom"))
            __w.Write("' + ""&CModule="" + '")
            __w.Write(JsRequestValue("CModule"))
            __w.Write("';" & vbCrLf & "                    }" & vbCrLf & "                    else {" & vbCrLf & "                        RequestUrl = ""../AjaxRequest.aspx?ReqType=EMR-NursesAssessment&pt_no="" + '")
            __w.Write(JsRequestValue("pt_no"))
            __w.Write("' + ""&EntryDate="" + visitdate + ""&DoCode="" + DoCode + ""&VisitDate="" + '")
            __w.Write(JsRequestValue("visitdate"))
            __w.Write("' + ""&SelDoCode="" + $(""#hdnSelDocode"").val() + ""&Mhcode="" + $(""#hdnMhCode"").val() + ""&VisitNo="" + VisitNo + ""&EntryFrom="" + '")
            __w.Write(JsRequestValue("EntryFrom"))
            __w.Write("' + ""&CModule="" + '")
            __w.Write(JsRequestValue("CModule"))
            Me.WriteUTF8ResourceString(__w, 10265, 1193, True)
            ' Request lookups ignore key case, so "docode" and "DoCode", and "visitno" and
            ' "VisitNo", read the same value.
            __w.Write(JsRequestValue("docode"))
            __w.Write("' + '&VisitNo=' + '")
            __w.Write(JsRequestValue("VisitNo"))
            __w.Write("' + '&VisitDate=' + '")
            __w.Write(JsRequestValue("VisitDate"))
            __w.Write("' + '&VisitStatus=' + '")
            __w.Write(JsRequestValue("VisitStatus"))
            Me.WriteUTF8ResourceString(__w, 11458, 1482, True)
            __w.Write(JsRequestValue("visitno"))
            Me.WriteUTF8ResourceString(__w, 12940, 880, True)
            __w.Write(JsRequestValue("EntryFrom"))
            __w.Write("' + '&Pt_No=' + '")
            __w.Write(JsRequestValue("pt_no"))
            __w.Write("' + '&VisitNo=' + VisitNo + '&Mhcode=' + $(""#hdnMhCode"").val() + '&DoCode=' + '")
            __w.Write(JsRequestValue("DoCode"))
            ' Both the VisitDate and Tdate parameters come from hidTreatmentTDate, and Fdate comes
            ' from hidTreatmentFDate. These are read when the script runs, so any value placed in
            ' those fields after rendering is the one sent.
            __w.Write("' + '&AssDoCode=' + $(""#hdnAssessDocode"").val() + '&VisitDate=' + $(""#hidTreatmentTDate"").val() + '&Tdate=' + $(""#hidTreatmentTDate"").val() + '&Fdate=' + $(""#hidTreatmentFDate"").val() + '&CModule=' + '")
            __w.Write(JsRequestValue("CModule"))
            Me.WriteUTF8ResourceString(__w, 13820, 2871, True)
            __w.Write(JsRequestValue("pt_no"))
            Me.WriteUTF8ResourceString(__w, 16691, 815, True)
            ' A second ER test with the same split as above, but it uses the script's EntryDate
            ' instead of visitdate and places EntryFrom before SelDoCode.
            __w.Write(JsRequestValue("ER"))
            __w.Write("' == ""Y"") {" & vbCrLf & "                    RequestUrl = ""../AjaxRequest.aspx?ReqType=ER-NursesAssessment&pt_no="" + '")
            __w.Write(JsRequestValue("pt_no"))
            __w.Write("' + ""&EntryDate="" + EntryDate + ""&DoCode="" + DoCode + ""&EntryFrom="" + '")
            __w.Write(JsRequestValue("EntryFrom"))
            __w.Write("' + ""&SelDoCode="" + $(""#hdnSelDocode"").val() + ""&Mhcode="" + $(""#hdnMhCode"").val() + ""&ER="" + '")
            __w.Write(JsRequestValue("ER"))
            __w.Write("' + ""&VisitNo="" + VisitNo + ""&CModule="" + '")
            __w.Write(JsRequestValue("CModule"))
            __w.Write("';" & vbCrLf & "                }" & vbCrLf & "                else {" & vbCrLf & "                    RequestUrl = ""../AjaxRequest.aspx?ReqType=EMR-NursesAssessment&pt_no="" + '")
            __w.Write(JsRequestValue("pt_no"))
            __w.Write("' + ""&EntryDate="" + EntryDate + ""&DoCode="" + DoCode + ""&EntryFrom="" + '")
            __w.Write(JsRequestValue("EntryFrom"))
            __w.Write("' + ""&SelDoCode="" + $(""#hdnSelDocode"").val() + ""&Mhcode="" + $(""#hdnMhCode"").val() + ""&VisitNo="" + VisitNo + ""&CModule="" + '")
            __w.Write(JsRequestValue("CModule"))
            __w.Write("';" & vbCrLf & "                }" & vbCrLf & vbCrLf & vbCrLf & "             " & vbCrLf & "                // RequestUrl = ""../AjaxRequest.aspx?ReqType=EMR-NursesAssessment&pt_no="" + '")
            __w.Write(JsRequestValue("pt_no"))
            __w.Write("' + ""&EntryDate="" + EntryDate + ""&DoCode="" + '")
            __w.Write(JsRequestValue("docode"))
            __w.Write("' + ""&VisitDate="" + '")
            __w.Write(JsRequestValue("visitdate"))
            __w.Write("' + ""&VisitNo="" + ")
            __w.Write(JsRequestValue("VisitNo"))
            Me.WriteUTF8ResourceString(__w, 17506, 763, True)
            __w.Write(JsRequestValue("pt_no"))
            __w.Write("' + ""&Cmodule="" + '")
            __w.Write(JsRequestValue("EntryFrom"))
            Me.WriteUTF8ResourceString(__w, 18269, 2061, True)
            ' Controls(0) through (4) are DivRightCloseButton, topbar, divToolHead, divpatdetails
            ' and hdnShowSignificantData, in the order __BuildControlTree added them.
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & "        ")
            parameterContainer.Controls(1).RenderControl(__w)
            __w.Write(vbCrLf & vbCrLf & "        " & vbCrLf & "         ")
            parameterContainer.Controls(2).RenderControl(__w)
            __w.Write(vbCrLf & "         ")
            parameterContainer.Controls(3).RenderControl(__w)
            ' Resource slice at 20330, right after the previous one (18269 + 2061), placed between
            ' divpatdetails and the hidden field.
            Me.WriteUTF8ResourceString(__w, 20330, 321, True)
            parameterContainer.Controls(4).RenderControl(__w)
            ' The closing form, body and html tags are written here as plain text.
            __w.Write("  " & vbCrLf & "    <!-- End Dashboard -->" & vbCrLf & "    </form>" & vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Sub

        ''' <summary>
        ''' Reads a request value by name (from the query string, form, cookies or server variables)
        ''' and escapes it for use inside a JavaScript string literal. The result adds no quotes of
        ''' its own, so callers must write it inside quotes.
        ''' </summary>
        Private Function JsRequestValue(ByVal name As String) As String
            Return HttpUtility.JavaScriptStringEncode(Request(name))
        End Function

        ''' <summary>
        ''' The order matters. The string resource pointer must be set before __BuildControlTree,
        ''' because its resource-based literals read from it. File dependencies are added afterward,
        ''' and ValidateInput comes last.
        ''' </summary>
        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(emr_nursesassessment_aspx.__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(emr_nursesassessment_aspx.__fileDependencies)
            ' Turns on validation of the request collections, so later reads, including the
            ' JsRequestValue calls made during rendering, throw if a value looks like markup.
            Me.Request.ValidateInput()
        End Sub

        ''' <summary>
        ''' Returns a fixed constant, so every instance reports the same type hash.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 1523765305
        End Function

        ''' <summary>
        ''' Passes the request straight to the base page's processing.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
