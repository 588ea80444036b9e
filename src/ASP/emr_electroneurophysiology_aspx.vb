Imports System.Web.UI
Imports System.Web.UI.HtmlControls

Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class emr_electroneurophysiology_aspx
        Inherits Global.EMR_ElectroNeurophysiology

        ''' <summary>
        ''' Set by the first constructor to run and read by every later one, so the resource text
        ''' and the dependency list are loaded once and then shared by all instances of this page.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the page's shared text resource; FrameworkInitialize points each instance at it,
        ''' and the WriteUTF8ResourceString and CreateResourceBasedLiteralControl calls copy slices
        ''' of it out by offset and length.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped list of the markup and code-behind paths; FrameworkInitialize adds it to each
        ''' instance, so a change to either file is tracked as a change to this page.
        ''' </summary>
        Private Shared __fileDependencies As Object

        ''' <summary>
        ''' Sets the virtual path on every instance, but fills the shared resource and dependency
        ''' fields only while __initialized is still False.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/EMR/ElectroNeurophysiology.aspx"
            ' The check and the set of __initialized have no lock, so two first requests arriving
            ' together may both load the resource; each load gives the same values.
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' The bound 1 gives a two-element array: the .aspx path and its .vb code-behind.
                Dim dependencies(1) As String
                dependencies(0) = "~/EMR/ElectroNeurophysiology.aspx"
                dependencies(1) = "~/EMR/ElectroNeurophysiology.aspx.vb"
                __fileDependencies = GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' ScriptTimeout is in seconds, so 30000000 allows about 347 days. It is set on every
            ' construction, not just the first.
            Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False turns off name-based wiring, so methods such as Page_Load run only when
        ''' a handler is attached to the event explicitly.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As HtmlMeta
            Dim meta As New HtmlMeta()
            CType(meta, IAttributeAccessor).SetAttribute("http-equiv", "Content-Type")
            meta.Content = "text/html; charset=utf-8"
            Return meta
        End Function

        ''' <summary>
        ''' The title text is added as a parsed child, so it renders as the body of the title
        ''' element.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As HtmlTitle
            Dim headTitle As New HtmlTitle()
            Dim parser As IParserAccessor = headTitle
            parser.AddParsedSubObject(New LiteralControl("Electro Neurophysiology"))
            Return headTitle
        End Function

        ''' <summary>
        ''' Two jQuery UI stylesheets are linked: this one and the .min file in
        ''' __BuildControl__control8. Both end up in the head, with this one rendered earlier.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            Return link
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../css/EMRStyle.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../css/EMRPatientRecord.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control8() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.min.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control9() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../CSS/jquery.datetimepicker.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        ''' <summary>
        ''' Adds the meta tag, the title and five links in a fixed order. __Render__control2 refers
        ''' to them only by index 0 to 6, so adding, removing or moving a child here changes what
        ''' each index renders.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As HtmlHead
            Dim head As New HtmlHead("head")
            Dim meta As HtmlMeta = __BuildControl__control3()
            Dim headTitle As HtmlTitle
            Dim link1, link2, link3, link4, link5 As HtmlLink
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(meta)
            headTitle = __BuildControl__control4()
            parser.AddParsedSubObject(headTitle)
            link1 = __BuildControl__control5()
            parser.AddParsedSubObject(link1)
            link2 = __BuildControl__control6()
            parser.AddParsedSubObject(link2)
            link3 = __BuildControl__control7()
            parser.AddParsedSubObject(link3)
            link4 = __BuildControl__control8()
            parser.AddParsedSubObject(link4)
            link5 = __BuildControl__control9()
            parser.AddParsedSubObject(link5)
            ' With a render delegate set, the head writes only what __Render__control2 emits, not
            ' its children in default order.
            head.SetRenderMethodDelegate(New RenderMethod(AddressOf __Render__control2))
            Return head
        End Function

        ''' <summary>
        ''' Interleaves the head's child controls with consecutive slices of the shared resource and
        ''' with request values written into the page's script. The slices are contiguous:
        ''' 0+614=614, 614+2485=3099, 3099+2390=5489, 5489+3727=9216, 9216+2411=11627, and
        ''' 11627+4916 ends at 16543, where the form's first resource slice begins.
        ''' </summary>
        Private Sub __Render__control2(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            parameterContainer.Controls(0).RenderControl(__w)
            parameterContainer.Controls(1).RenderControl(__w)
            parameterContainer.Controls(2).RenderControl(__w)
            parameterContainer.Controls(3).RenderControl(__w)
            parameterContainer.Controls(4).RenderControl(__w)
            ' Controls 0 to 4 are the meta tag, the title and the first three links. This slice is
            ' written before indexes 5 and 6, the jQuery UI .min stylesheet and the datetimepicker
            ' stylesheet.
            Me.WriteUTF8ResourceString(__w, 0, 614, True)
            parameterContainer.Controls(5).RenderControl(__w)
            parameterContainer.Controls(6).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 614, 2485, True)
            ' Each request value is passed through JavaScriptStringEncode so that quotes,
            ' backslashes and line breaks stay inside the single-quoted script literal the
            ' surrounding text opens. A missing parameter writes an empty string.
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("DoCode")))
            Me.WriteUTF8ResourceString(__w, 3099, 2390, True)
            ' Request looks across query string, form, cookies and server variables without regard
            ' to case, so "Pt_No", "PT_NO" and "pt_no" below all read the same value.
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("Pt_No")))
            __w.Write("';" & vbCrLf & "                paramData.docode = '")
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("DoCode")))
            __w.Write("';" & vbCrLf & "                if ('")
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("OPIP")))
            ' The OPIP comparison runs in the browser. A value of "IP" takes the IpNo branch. Any
            ' other value, including an empty one, takes the VisitNo and Visitdate branch.
            __w.Write("' == ""IP"") {" & vbCrLf & "                    paramData.visitNo = '")
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("IpNo")))
            __w.Write("';" & vbCrLf & "                    paramData.date = '")
            ' For in-patients the date is the server's current day, not a request value. The
            ' invariant culture keeps the day/month order fixed: the fifth of March renders as
            ' 05/03 followed by the four-digit year, whatever the thread culture.
            __w.Write(Date.Today.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture))
            __w.Write("';" & vbCrLf & "                } else {" & vbCrLf & "                    paramData.visitNo = '")
            ' Out-patient visits take both the visit number and the visit date from the request
            ' instead.
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("VisitNo")))
            __w.Write("';" & vbCrLf & "                    paramData.date = '")
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("Visitdate")))
            __w.Write("';" & vbCrLf & "                }" & vbCrLf & vbCrLf & "                paramData.opip = '")
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("OPIP")))
            Me.WriteUTF8ResourceString(__w, 5489, 3727, True)
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("OPIP")))
            ' Builds the print-preview address in script. PT_NO, DoCode, VisitNo and IpNo are
            ' fixed into the page when it renders, while the encode value is read from #hdnencode
            ' when the script runs.
            __w.Write("';" & vbCrLf & "                var url = """";" & vbCrLf & "                url = ""../EMR/PrintPreview.aspx?Page=ELECTRONEURO&PT_NO="" + '")
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("PT_NO")))
            __w.Write("' + ""&DoCode="" + '")
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("DoCode")))
            __w.Write("' + ""&Popup=Y&VisitNo="" + '")
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("VisitNo")))
            ' "#hdnencode" matches the hidden server input built in __BuildControlhdnencode.
            ' HtmlForm is not a naming container, so that input's client id stays "hdnencode".
            __w.Write("' + ""&encode="" + $(""#hdnencode"").val() + ""&IpNo="" + '")
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("IpNo")))
            Me.WriteUTF8ResourceString(__w, 9216, 2411, True)
            ' A second script block fills paramData again. Here the key is the lower-case visitno,
            ' set from IpNo or VisitNo depending on the same OPIP test.
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("pt_no")))
            __w.Write("';" & vbCrLf & "            if ('")
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("OPIP")))
            __w.Write("' == ""IP"") {" & vbCrLf & "                paramData.visitno = '")
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("IpNo")))
            __w.Write("';" & vbCrLf & "            } else {" & vbCrLf & "                paramData.visitno = '")
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("VisitNo")))
            __w.Write("';" & vbCrLf & "            }" & vbCrLf & "            paramData.docode = '")
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("DoCode")))
            ' This last slice ends at offset 16543. __BuildControlform1 continues from that
            ' offset, so the head and body slices together cover one unbroken range of the
            ' resource.
            Me.WriteUTF8ResourceString(__w, 11627, 4916, True)
        End Sub

        ''' <summary>
        ''' The manager is added to the form ahead of the UpdateProgress, which needs a
        ''' ScriptManager on the page.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlScriptManager1() As ScriptManager
            Dim manager As New ScriptManager()
            ScriptManager1 = manager
            manager.ID = "ScriptManager1"
            Return manager
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control10(ByVal container As Control)
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <div class=""divLoadStatus"" style=""top: 40px"">" & vbCrLf & "                Working...Please Wait..." & vbCrLf & "            </div>" & vbCrLf & "        "))
        End Sub

        ''' <summary>
        ''' The progress template is not built here. CompiledTemplateBuilder calls
        ''' __BuildControl__control10 each time the template is instantiated into a container,
        ''' adding the "Working...Please Wait..." block.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlupdateProgress1() As UpdateProgress
            Dim progress As New UpdateProgress()
            updateProgress1 = progress
            progress.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control10))
            progress.ID = "updateProgress1"
            Return progress
        End Function

        ''' <summary>
        ''' Storing the label in lblTitle before returning lets the page's other code reach this
        ''' instance by that field.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllblTitle() As HtmlGenericControl
            Dim label As New HtmlGenericControl("label")
            lblTitle = label
            label.ID = "lblTitle"
            Dim parser As IParserAccessor = label
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                Electro Neurophysiology" & vbCrLf & "            "))
            Return label
        End Function

        ''' <summary>
        ''' The "Mandatory" class and the placeholder are plain attributes written to the browser;
        ''' nothing in this method enforces a value.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtDoctor() As HtmlInputText
            Dim input As New HtmlInputText()
            txtDoctor = input
            CType(input, IAttributeAccessor).SetAttribute("type", "text")
            input.ID = "txtDoctor"
            CType(input, IAttributeAccessor).SetAttribute("style", "width: 220px;")
            CType(input, IAttributeAccessor).SetAttribute("placeholder", "Select Consultant")
            CType(input, IAttributeAccessor).SetAttribute("class", "Mandatory")
            Return input
        End Function

        ''' <summary>
        ''' Rendered with id hdnencode, the id the print-preview script reads.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdnencode() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hdnencode = hidden
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnencode"
            Return hidden
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtDiagnosis() As HtmlTextArea
            Dim area As New HtmlTextArea()
            txtDiagnosis = area
            area.ID = "txtDiagnosis"
            ' maxlength on a textarea is a browser-side limit of 500 characters. The server
            ' receives whatever is posted.
            CType(area, IAttributeAccessor).SetAttribute("maxlength", "500")
            CType(area, IAttributeAccessor).SetAttribute("style", "width: 100%; height: 75px;")
            Return area
        End Function

        ''' <summary>
        ''' Same as txtDiagnosis except for the "Mandatory" class, so only the medication box
        ''' carries that marker.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtMedication() As HtmlTextArea
            Dim area As New HtmlTextArea()
            txtMedication = area
            area.ID = "txtMedication"
            CType(area, IAttributeAccessor).SetAttribute("maxlength", "500")
            CType(area, IAttributeAccessor).SetAttribute("style", "width: 100%; height: 75px;")
            CType(area, IAttributeAccessor).SetAttribute("class", "Mandatory")
            Return area
        End Function

        ''' <summary>
        ''' The button starts hidden with an empty value, so it can only be seen or triggered once
        ''' something changes its style or clicks it.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnLoad() As HtmlInputButton
            Dim button As New HtmlInputButton()
            btnLoad = button
            CType(button, IAttributeAccessor).SetAttribute("type", "button")
            button.ID = "btnLoad"
            CType(button, IAttributeAccessor).SetAttribute("class", "NewButton")
            button.Value = ""
            CType(button, IAttributeAccessor).SetAttribute("style", "min-width: 90px;" & vbCrLf & "            height: 30px; display: none;")
            Return button
        End Function

        ''' <summary>
        ''' The form's children are built in document order, alternating literal markup with server
        ''' controls. The first resource slice starts at 16543, where the head's last slice ended.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlform1() As HtmlForm
            Dim htmlForm As New HtmlForm()
            form1 = htmlForm
            htmlForm.ID = "form1"
            Dim manager As ScriptManager
            Dim progress As UpdateProgress
            Dim label As HtmlGenericControl
            Dim doctor As HtmlInputText
            Dim hidden As HtmlInputHidden
            Dim diagnosis, medication As HtmlTextArea
            Dim button As HtmlInputButton
            Dim parser As IParserAccessor = htmlForm
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            manager = __BuildControlScriptManager1()
            parser.AddParsedSubObject(manager)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            progress = __BuildControlupdateProgress1()
            parser.AddParsedSubObject(progress)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <div id=""SummaryDiv"" style=""width: 100%; padding: 3px !important; box-sizing: border-box;"">" & vbCrLf & "        <div class=""TitleDisplay"">" & vbCrLf & "            "))
            label = __BuildControllblTitle()
            parser.AddParsedSubObject(label)
            ' Slice 16543 to 16543+684=17227 carries the markup between the title label and the
            ' doctor input.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(16543, 684, True))
            doctor = __BuildControltxtDoctor()
            parser.AddParsedSubObject(doctor)
            ' hdnConsultantDocode is literal markup, not a server control, so it exists only in
            ' the browser and has no field on the page.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <input type=""hidden"" id=""hdnConsultantDocode"" />" & vbCrLf & "                "))
            hidden = __BuildControlhdnencode()
            parser.AddParsedSubObject(hidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </div>" & vbCrLf & "            <div style=""width: 47%; float: left; padding: 10px;"">" & vbCrLf & "                <label class=""SubText"">" & vbCrLf & "                    Diagnosis/Clinical Data</label>" & vbCrLf & "                "))
            diagnosis = __BuildControltxtDiagnosis()
            parser.AddParsedSubObject(diagnosis)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </div>" & vbCrLf & "            <div style=""width: 47%; float: left; padding: 10px;"">" & vbCrLf & "                <label class=""SubText"">" & vbCrLf & "                    Medication taken/Notes</label>" & vbCrLf & "                "))
            medication = __BuildControltxtMedication()
            parser.AddParsedSubObject(medication)
            ' Slice 17227 to 17227+5642 holds the markup between the medication box and the hidden
            ' button.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(17227, 5642, True))
            button = __BuildControlbtnLoad()
            parser.AddParsedSubObject(button)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    </div>" & vbCrLf & "    "))
            Return htmlForm
        End Function

        ''' <summary>
        ''' Writes the doctype and html tags as literals around the head and the form, adding them
        ''' to the page in order.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal page As emr_electroneurophysiology_aspx)
            ' Culture is set before any control is created.
            InitializeCulture()
            Dim head As HtmlHead
            Dim htmlForm As HtmlForm
            Dim parser As IParserAccessor = page
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html>" & vbCrLf & "<html>" & vbCrLf))
            head = __BuildControl__control2()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            htmlForm = __BuildControlform1()
            parser.AddParsedSubObject(htmlForm)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        ''' <summary>
        ''' The order matters: the resource pointer must be set before __BuildControlTree, because
        ''' the resource-based literals and the head's render delegate read from it.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            AddWrappedFileDependencies(__fileDependencies)
            ' Called after the tree is built, this turns on request validation, so later reads of
            ' the form, query string and cookie collections, such as the Request calls in
            ' __Render__control2, are checked then.
            Request.ValidateInput()
        End Sub

        ''' <summary>
        ''' Returns a fixed integer, so every instance reports the same type hash.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -810221393
        End Function

        ''' <summary>
        ''' Hands the whole request to the base page's processing unchanged.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
