' Builds the server-side control tree for a department analysis report page under ~/CRM: a head
' holding stylesheets, scripts and a title, and a form holding a script manager, an update panel
' of date and department inputs, three hidden fields and a hidden search button.
' FrameworkInitialize drives the build by pointing the page at a shared string resource and then
' calling __BuildControlTree. __BuildControlTree composes the head and form from the builder
' functions, whose static markup comes partly from literals and partly from offset/length slices
' of that resource. The first constructor call loads the resource and file dependencies into
' shared fields that later instances reuse. Clicking the hidden search button starts an
' asynchronous postback that refreshes only the update panel's content, and a small factory class
' creates the page.
Imports System.Data.SqlClient
Imports System.Web.Services
Imports CylazaFx40.Sysatro.CAS.Domain
Namespace ASP
''' <summary>
''' Inherits the code-behind class, whose fields such as txtDtFrom, form1 and hdnbtnsearch are
''' assigned by the builder functions below so that handlers can reach the controls.
''' </summary>
Public Class crm_crmanalysisreportdept_aspx
    Inherits Global.CRM_CRMAnalysisReportDept

    ''' <summary>
    ''' Shared across all instances: it is set once the first constructor has filled the two fields
    ''' below, so later instances skip reading them again.
    ''' </summary>
    Private Shared __initialized As Boolean
    ''' <summary>
    ''' Handle to the page's string resource; FrameworkInitialize must install it with
    ''' SetStringResourcePointer before any CreateResourceBasedLiteralControl call reads a slice
    ''' from it.
    ''' </summary>
    Private Shared __stringResource As Object
    ''' <summary>
    ''' Wrapped form of the markup and code file paths, built once and then attached to every
    ''' instance in FrameworkInitialize.
    ''' </summary>
    Private Shared __fileDependencies As Object

    <DebuggerNonUserCode()>
    Public Sub New()
        ' Set on every instance, not only the first. The page lives in ~/CRM/, which is why head
        ' URLs such as ../CSS/bluestyle.css climb one folder while css/style.css points into
        ' ~/CRM/css/.
        Me.AppRelativeVirtualPath = "~/CRM/CRMAnalysisReportDept.aspx"
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            ' Dim dependencies(1) declares upper bound 1, so the array holds exactly two paths:
            ' the markup file and its code file.
            Dim dependencies(1) As String
            dependencies(0) = "~/CRM/CRMAnalysisReportDept.aspx"
            dependencies(1) = "~/CRM/CRMAnalysisReportDept.aspx.vb"
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
    End Sub

    ''' <summary>
    ''' Returning False turns off automatic binding of Page_Load-style methods by name, so any page
    ''' event handler must be wired explicitly in the code-behind, for example with Handles.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
        Get
            Return False
        End Get
    End Property

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control3() As System.Web.UI.HtmlControls.HtmlLink
        ' This theme stylesheet from the jqueryui folder is the first child of the head, so
        ' stylesheets added after it can override its rules.
        Dim link As New System.Web.UI.HtmlControls.HtmlLink()
        link.Href = "../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css"
        DirectCast(link, System.Web.UI.IAttributeAccessor).SetAttribute("rel", "stylesheet")
        Return link
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control4() As System.Web.UI.HtmlControls.HtmlLink
        Dim link As New System.Web.UI.HtmlControls.HtmlLink()
        link.Href = "../CSS/bluestyle.css"
        DirectCast(link, System.Web.UI.IAttributeAccessor).SetAttribute("rel", "stylesheet")
        DirectCast(link, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text/css")
        Return link
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control5() As System.Web.UI.HtmlControls.HtmlLink
        Dim link As New System.Web.UI.HtmlControls.HtmlLink()
        link.Href = "../CSS/StyleForms.css"
        DirectCast(link, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text/css")
        DirectCast(link, System.Web.UI.IAttributeAccessor).SetAttribute("rel", "stylesheet")
        Return link
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control6() As System.Web.UI.HtmlControls.HtmlLink
        Dim link As New System.Web.UI.HtmlControls.HtmlLink()
        link.Href = "../jqueryui/css/ClockStyle.css"
        DirectCast(link, System.Web.UI.IAttributeAccessor).SetAttribute("rel", "stylesheet")
        DirectCast(link, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text/css")
        Return link
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control7() As System.Web.UI.HtmlControls.HtmlLink
        Dim link As New System.Web.UI.HtmlControls.HtmlLink()
        link.Href = "../jqueryui/css/listbox.css"
        DirectCast(link, System.Web.UI.IAttributeAccessor).SetAttribute("rel", "stylesheet")
        Return link
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control8() As System.Web.UI.HtmlControls.HtmlLink
        Dim link As New System.Web.UI.HtmlControls.HtmlLink()
        link.Href = "../css/EMRStyle.css"
        DirectCast(link, System.Web.UI.IAttributeAccessor).SetAttribute("rel", "stylesheet")
        DirectCast(link, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text/css")
        Return link
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control9() As System.Web.UI.HtmlControls.HtmlLink
        Dim link As New System.Web.UI.HtmlControls.HtmlLink()
        ' Unlike the other links, this path has no ../, so the browser looks for it beside the
        ' page, under ~/CRM/css/. Because it is added after the other stylesheets, its rules win
        ' ties of equal specificity.
        link.Href = "css/style.css"
        DirectCast(link, System.Web.UI.IAttributeAccessor).SetAttribute("rel", "stylesheet")
        DirectCast(link, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text/css")
        Return link
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control10() As System.Web.UI.HtmlControls.HtmlTitle
        Dim title As New System.Web.UI.HtmlControls.HtmlTitle()
        Dim parser As System.Web.UI.IParserAccessor = title
        ' The title is built as an HtmlTitle inside a server head, so Page.Title can replace this
        ' literal text at run time.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl("Analysis Report Department"))
        Return title
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control2() As System.Web.UI.HtmlControls.HtmlHead
        ' Children are appended in the order they render, so the sequence of calls below is the
        ' stylesheet cascade order, and moving a link changes which rules win.
        Dim head As New System.Web.UI.HtmlControls.HtmlHead("head")
        Dim jqueryUiLink As System.Web.UI.HtmlControls.HtmlLink = __BuildControl__control3()
        Dim blueStyleLink, formsStyleLink, clockStyleLink, listBoxLink, emrStyleLink, styleLink As System.Web.UI.HtmlControls.HtmlLink
        Dim title As System.Web.UI.HtmlControls.HtmlTitle
        Dim parser As System.Web.UI.IParserAccessor = head
        parser.AddParsedSubObject(jqueryUiLink)
        ' A 169-character slice of the page's string resource is placed between the first and
        ' second stylesheet. Its text exists only in the resource, so reordering these calls moves
        ' that markup too.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 169, True))
        blueStyleLink = __BuildControl__control4()
        parser.AddParsedSubObject(blueStyleLink)
        formsStyleLink = __BuildControl__control5()
        parser.AddParsedSubObject(formsStyleLink)
        clockStyleLink = __BuildControl__control6()
        parser.AddParsedSubObject(clockStyleLink)
        ' These script tags are plain literal text rather than server controls, so their src
        ' values are sent exactly as written.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    <script src=""../jqueryui/js/Clock_Plug_in.min.js"" type=""text/javascript""></script>" & vbCrLf & "    "))
        listBoxLink = __BuildControl__control7()
        parser.AddParsedSubObject(listBoxLink)
        emrStyleLink = __BuildControl__control8()
        parser.AddParsedSubObject(emrStyleLink)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    <script type=""text/javascript"" src=""../jqueryui/FusionCharts/FusionCharts.js""></script>" & vbCrLf & "    <script type=""text/javascript"" src=""../jqueryui/js/date.js""></script>" & vbCrLf & "      "))
        styleLink = __BuildControl__control9()
        parser.AddParsedSubObject(styleLink)
        title = __BuildControl__control10()
        parser.AddParsedSubObject(title)
        ' Resource literals are read by offset and length from one shared block and must stay
        ' contiguous: 0+169 = 169, 169+2289 = 2458, and the body continues at 2458+221 = 2679.
        ' Editing markup without updating these numbers renders the wrong slice.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(169, 2289, True))
        Return head
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlscrpt1() As System.Web.UI.ScriptManager
        ' An UpdatePanel needs a ScriptManager on the page, and the form adds this one ahead of
        ' the panel.
        Dim manager As New System.Web.UI.ScriptManager()
        scrpt1 = manager
        manager.ID = "scrpt1"
        Return manager
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtDtFrom() As System.Web.UI.HtmlControls.HtmlInputText
        Dim input As New System.Web.UI.HtmlControls.HtmlInputText()
        txtDtFrom = input
        input.TemplateControl = Me
        input.ID = "txtDtFrom"
        DirectCast(input, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width:75px;")
        ' MaxLength 10 fits a date made of two two-digit parts and a four-digit year joined by two
        ' slashes: 2+1+2+1+4 = 10.
        input.MaxLength = 10
        ' The handler's result is returned from onkeypress, so when numSlashOnly returns false the
        ' browser drops the key.
        DirectCast(input, System.Web.UI.IAttributeAccessor).SetAttribute("onkeypress", "return numSlashOnly(event);")
        ' An empty value is enough, because required is an HTML boolean attribute and only its
        ' presence counts for the browser's form validation.
        DirectCast(input, System.Web.UI.IAttributeAccessor).SetAttribute("required", "")
        ' On screen, the inline width of 75px overrides the width implied by Size 13, because CSS
        ' takes precedence over the size attribute.
        input.Size = 13
        DirectCast(input, System.Web.UI.IAttributeAccessor).SetAttribute("tabindex", "0")
        DirectCast(input, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        input.Value = ""
        ' Clicking the box passes the input element itself to NewCal, so the same handler serves
        ' both date boxes.
        DirectCast(input, System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "NewCal(this)")
        Return input
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtDtTo() As System.Web.UI.HtmlControls.HtmlInputText
        Dim input As New System.Web.UI.HtmlControls.HtmlInputText()
        ' Every attribute matches txtDtFrom, so the two date boxes differ only by ID and by the
        ' page field they are assigned to.
        txtDtTo = input
        input.TemplateControl = Me
        input.ID = "txtDtTo"
        DirectCast(input, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width:75px;")
        input.MaxLength = 10
        DirectCast(input, System.Web.UI.IAttributeAccessor).SetAttribute("onkeypress", "return numSlashOnly(event);")
        DirectCast(input, System.Web.UI.IAttributeAccessor).SetAttribute("required", "")
        input.Size = 13
        DirectCast(input, System.Web.UI.IAttributeAccessor).SetAttribute("tabindex", "0")
        DirectCast(input, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        input.Value = ""
        DirectCast(input, System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "NewCal(this)")
        Return input
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlDivddltop() As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim div As New System.Web.UI.HtmlControls.HtmlGenericControl("div")
        ' This div holds nothing but a whitespace literal when built, so whatever appears in the
        ' Dept cell has to be added at run time.
        Divddltop = div
        div.TemplateControl = Me
        div.ID = "Divddltop"
        Dim parser As System.Web.UI.IParserAccessor = div
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                          "))
        Return div
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlDivHome() As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim div As New System.Web.UI.HtmlControls.HtmlGenericControl("div")
        ' Like Divddltop, this div is built with only whitespace inside; it sits after the last
        ' resource slice in the panel template.
        DivHome = div
        div.TemplateControl = Me
        div.ID = "DivHome"
        Dim parser As System.Web.UI.IParserAccessor = div
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "          " & vbCrLf & vbCrLf & "        "))
        Return div
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control12(ByVal __ctrl As System.Web.UI.Control)
        Dim fromInput, toInput As System.Web.UI.HtmlControls.HtmlInputText
        Dim deptDiv, homeDiv As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim parser As System.Web.UI.IParserAccessor = __ctrl
        ' Starts at 2458, exactly where the head's last literal ends, and covers 221 characters up
        ' to 2679, where the next one begins.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2458, 221, True))
        fromInput = __BuildControltxtDtFrom()
        parser.AddParsedSubObject(fromInput)
        ' Static markup between the inputs closes the From cell and opens the To cell at 15%
        ' width, so changing column widths means editing these literals.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl("   " & vbCrLf & vbCrLf & "                      </td>" & vbCrLf & "                      <td style=""width:10%; text-align:center;"">To : </td>" & vbCrLf & "                      <td style=""width:15%;"">"))
        toInput = __BuildControltxtDtTo()
        parser.AddParsedSubObject(toInput)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "                      </td>" & vbCrLf & "                      <td style=""width:10%; text-align:center;"">Dept</td>" & vbCrLf & "                      <td style=""width:25%; padding-right:5px;""> " & vbCrLf & "                          "))
        deptDiv = __BuildControlDivddltop()
        parser.AddParsedSubObject(deptDiv)
        ' This slice runs from 2679 to 2679+280 = 2959 and lies between the Dept div and DivHome.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2679, 280, True))
        homeDiv = __BuildControlDivHome()
        parser.AddParsedSubObject(homeDiv)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "                 "))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control14() As System.Web.UI.AsyncPostBackTrigger
        Dim trigger As New System.Web.UI.AsyncPostBackTrigger()
        ' The trigger finds its control by this ID string at run time, so renaming the button's ID
        ' without updating this string breaks the asynchronous refresh.
        trigger.ControlID = "hdnbtnsearch"
        ' ServerClick is the server-side click event of HtmlInputButton, so a click posts back
        ' asynchronously and re-renders only this panel.
        trigger.EventName = "ServerClick"
        Return trigger
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control13(ByVal __ctrl As System.Web.UI.UpdatePanelTriggerCollection)
        Dim trigger As System.Web.UI.AsyncPostBackTrigger = __BuildControl__control14()
        __ctrl.Add(trigger)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control11() As System.Web.UI.UpdatePanel
        Dim panel As New System.Web.UI.UpdatePanel()
        ' The template is stored as a delegate to __BuildControl__control12, so its controls are
        ' created when the panel instantiates the template, not here.
        panel.ContentTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf __BuildControl__control12))
        __BuildControl__control13(panel.Triggers)
        Return panel
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnFromDt() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim hidden As New System.Web.UI.HtmlControls.HtmlInputHidden()
        hdnFromDt = hidden
        DirectCast(hidden, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hdnFromDt"
        Return hidden
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnToDt() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim hidden As New System.Web.UI.HtmlControls.HtmlInputHidden()
        hdnToDt = hidden
        DirectCast(hidden, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hdnToDt"
        Return hidden
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnddlvalue() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim hidden As New System.Web.UI.HtmlControls.HtmlInputHidden()
        hdnddlvalue = hidden
        DirectCast(hidden, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "hdnddlvalue"
        Return hidden
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnbtnsearch() As System.Web.UI.HtmlControls.HtmlInputButton
        Dim button As New System.Web.UI.HtmlControls.HtmlInputButton()
        hdnbtnsearch = button
        DirectCast(button, System.Web.UI.IAttributeAccessor).SetAttribute("type", "button")
        button.ID = "hdnbtnsearch"
        ' The button is hidden with display:none, so a user cannot click it directly, and the
        ' asynchronous postback starts only when script clicks it.
        DirectCast(button, System.Web.UI.IAttributeAccessor).SetAttribute("style", "display:none;")
        Return button
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlform1() As System.Web.UI.HtmlControls.HtmlForm
        Dim form As New System.Web.UI.HtmlControls.HtmlForm()
        form1 = form
        form.ID = "form1"
        Dim manager As System.Web.UI.ScriptManager
        Dim panel As System.Web.UI.UpdatePanel
        Dim fromHidden, toHidden, ddlHidden As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim searchButton As System.Web.UI.HtmlControls.HtmlInputButton
        Dim parser As System.Web.UI.IParserAccessor = form
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        "))
        ' The ScriptManager goes first inside the form, ahead of the UpdatePanel that depends on
        ' it.
        manager = __BuildControlscrpt1()
        parser.AddParsedSubObject(manager)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        "))
        panel = __BuildControl__control11()
        parser.AddParsedSubObject(panel)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & vbCrLf & "          "))
        ' The three hidden fields sit in the form outside the update panel. A panel refresh does
        ' not re-render them, yet their values are still posted with each asynchronous postback
        ' because the whole form is submitted.
        fromHidden = __BuildControlhdnFromDt()
        parser.AddParsedSubObject(fromHidden)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "            "))
        toHidden = __BuildControlhdnToDt()
        parser.AddParsedSubObject(toHidden)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "             "))
        ddlHidden = __BuildControlhdnddlvalue()
        parser.AddParsedSubObject(ddlHidden)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        "))
        searchButton = __BuildControlhdnbtnsearch()
        parser.AddParsedSubObject(searchButton)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "    "))
        Return form
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As crm_crmanalysisreportdept_aspx)
        ' InitializeCulture runs before any control is created, so its culture settings apply to
        ' everything the tree builds.
        InitializeCulture()
        Dim head As System.Web.UI.HtmlControls.HtmlHead
        Dim form As System.Web.UI.HtmlControls.HtmlForm
        Dim parser As System.Web.UI.IParserAccessor = __ctrl
        ' The top level is a flat sequence: the DOCTYPE and opening html literal, the server head,
        ' the opening body tag, the server form, then the closing tags. Head and form are the only
        ' server controls at this level.
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html>" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
        head = __BuildControl__control2()
        parser.AddParsedSubObject(head)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
        form = __BuildControlform1()
        parser.AddParsedSubObject(form)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
    End Sub

    <DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        ' This must come before __BuildControlTree, because the builder functions read their
        ' resource slices through this pointer.
        Me.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
        ' Attaches the dependencies that the constructor wrapped once to this instance.
        Me.AddWrappedFileDependencies(__fileDependencies)
        ' Turns on request validation for the form, query string and cookie collections, which are
        ' then checked when code first reads them.
        Me.Request.ValidateInput()
    End Sub

    <DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        ' Returns a fixed integer, so every instance of this page reports the same type hash.
        Return -103376819
    End Function

    <DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        ' Delegates straight to the base page, whose request processing runs the page lifecycle,
        ' including FrameworkInitialize.
        MyBase.ProcessRequest(context)
    End Sub

End Class
End Namespace

Namespace __ASP
''' <summary>
''' Holds a single shared creation method, and the private constructor keeps the factory itself from
''' being instantiated.
''' </summary>
Friend Class FastObjectFactory_app_web_crmanalysisreportdept_aspx_dd0192d6

    Private Sub New()
    End Sub

    Public Shared Function Create_ASP_crm_crmanalysisreportdept_aspx() As Object
        ' Each call returns a new page object, so the page's shared fields carry over from earlier
        ' instances while instance state starts fresh.
        Return New Global.ASP.crm_crmanalysisreportdept_aspx()
    End Function

End Class
End Namespace
