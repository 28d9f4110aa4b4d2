Imports System.Data
Imports System.Text
Imports System.Web
Imports Cylaza.Sysatro.CAS.Domain
Imports System.Web.Services
Partial Class CRM_CRMAnalysisReportDept
    Inherits System.Web.UI.Page
    Private objGenFun As New GenFunction
    ''' <summary>
    ''' Runs only for direct requests and hdnbtnsearch postbacks. On the first load it reads the
    ''' query string into hidden fields, fills the default date range and picks one of two layouts.
    ''' Each layout's chart markup is then filled on the client through the shared web methods
    ''' below.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        objGenFun.CheckCRMSession()
        If Not IsPostBack Then
            ' The query-string values go into hidden fields so client script and later postbacks
            ' can read the requested range and selection. The date textboxes are filled separately
            ' with defaults.
            Dim FrmDt As String = Request.QueryString("FrmDt")
            Dim ToDt As String = Request.QueryString("ToDt")
            Dim type As String = Request.QueryString("Type")
            Dim ddlval As String = Request.QueryString("ddlValue")
            hdnFromDt.Value = FrmDt.ToString()
            hdnToDt.Value = ToDt.ToString()
            hdnddlvalue.Value = ddlval.ToString()


            ' The default range runs from one month before today to today, both written day-first.
            ' For example, on the 15th of a month the From box shows the 15th of the previous
            ' month.
            txtDtFrom.Value = objGenFun.GetDateString(Today.AddMonths(-1), "dd/MM/yyyy")
            txtDtTo.Value = objGenFun.GetDateString(Today, "dd/MM/yyyy")

            ' Only the "DeptWise" type builds any layout. Any other value leaves DivHome as the
            ' markup file defines it, and no script is queued.
            If type = "DeptWise" Then

                ' A single department gets three panels (status, issue, group). The value "ALL"
                ' gets one combined chart of all departments.
                If ddlval <> "ALL" Then
                    LoadGraph()
                    ' LoadGraph has already put the three empty containers into DivHome. The
                    ' queued script runs in the browser after this markup is rendered, so the
                    ' containers exist when it looks for them.
                    objGenFun.RunScript(Me, "LoadDeptGraph();", True)
                    objGenFun.RunScript(Me, "loadddl('Dept');", True)
                Else

                    LoadMainGraphDept()
                    objGenFun.RunScript(Me, "loadDeptGraphAll();", True)
                    objGenFun.RunScript(Me, "loadddl('Dept');", True)
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Replaces the whole DivHome content with one empty container, DivDeptAll, for the
    ''' all-departments chart. Any panels built by LoadGraph are discarded, so only one layout is on
    ''' the page at a time.
    ''' </summary>
    Public Sub LoadMainGraphDept()
        Dim objSbMain As New StringBuilder
        objSbMain.Append("<div id='DivMainGraph' class='LGShadow DivDisplay' style='height:500px; margin-top:20px;'>")
        objSbMain.Append("<h3 style='color:#546C90; background-color:#ccc; padding:5px;'>Department wise Graph</h3>")
        objSbMain.Append("<div id='DivDeptAll' data-dim='3D'>")
        objSbMain.Append("</div>")
        objSbMain.Append("</div>")
        DivHome.InnerHtml = objSbMain.ToString()
    End Sub

    ''' <summary>
    ''' Builds three empty containers, DivStatus, DivIssue and DivGroup. Their contents come later
    ''' from LoadDeptStatus, LoadIssueDept and LoadDeptGroup. Setting InnerHtml overwrites anything
    ''' LoadMainGraphDept wrote.
    ''' </summary>
    Public Sub LoadGraph()
        Dim objSb As New StringBuilder
        objSb.Append("<div id='DivGraph1' class='LGShadow AddDivCRM DivDisplay MRTLATM' style='width:95.5% !important;'>")
        objSb.Append("<h3 style='color:#546C90; background-color:#ccc;'>Status Wise Graph </h3>")
        objSb.Append("<div id='DivStatus' data-dim='3D'>")
        objSb.Append("</div>")
        objSb.Append("</div>")
        objSb.Append("<div id='DivGraph2' class='LGShadow AddDivCRM DivDisplay MRTLATM'>")
        objSb.Append("<h3 style='color:#546C90;'>Issue Wise Graph </h3>")
        objSb.Append("<div id='DivIssue' data-dim='3D'>")
        objSb.Append("</div>")
        objSb.Append("</div>")
        objSb.Append("<div id='DivGraph4' class='LGShadow AddDivCRM DivDisplay MRTLATM'>")
        objSb.Append("<h3 style='color:#546C90;'>Group List</h3>")
        objSb.Append("<div id='DivGroup' data-dim='3D'>")
        objSb.Append("</div>")
        objSb.Append("</div>")

        DivHome.InnerHtml = objSb.ToString()
    End Sub

    ''' <summary>
    ''' Returns chart XML for every department in the date range. It gives one category per row and
    ''' three datasets (Open, Pending, Closed). Categories and the three set lists are appended in
    ''' the same loop, so the nth set of each series lines up with the nth category. For example,
    ''' two rows give two categories and two sets in each dataset.
    ''' </summary>
    <WebMethod()>
    Public Shared Function LoadDeptGraphAll(FromDt As String, ToDt As String) As String
        Dim DT As New DataTable
        Dim sb As New StringBuilder
        Dim sbCat As New StringBuilder
        Dim sbdtOpen As New StringBuilder
        Dim sbdtPend As New StringBuilder
        Dim sbdtClose As New StringBuilder
        Dim dtfrom As New Date
        Dim dtstrFrm As String
        Dim dttoo As New Date
        Dim dtstrto As String
        Dim Rtnval As String
        Dim objgen As New GenFunction

        'convert dates
        Dim stringFormat = Globalization.CultureInfo.CreateSpecificCulture("en-GB").DateTimeFormat
        dtstrFrm = String.Format("{0}", FromDt)
        ' Exactly one of these two lines runs, because the conditions are complementary. Non-blank
        ' text is parsed with the en-GB format. Blank text is passed to objgen.ConvertToDate
        ' instead.
        If dtstrFrm.Trim.Length > 0 Then dtfrom = Convert.ToDateTime(dtstrFrm, stringFormat)
        If dtstrFrm.Trim.Length <= 0 Then objgen.ConvertToDate(FromDt, dtfrom, "dd/MM/yyyy")

        dtstrto = String.Format("{0}", ToDt)
        If dtstrto.Trim.Length > 0 Then dttoo = Convert.ToDateTime(dtstrto, stringFormat)
        If dtstrto.Trim.Length <= 0 Then objgen.ConvertToDate(ToDt, dttoo, "dd/MM/yyyy")

        ' The returned table must provide the GRDESC, CNTOPN, CNTPEND and CNTCLOSE columns read in
        ' the loop below.
        DT = New CrmBLL().GetDeptGraphAll(dtfrom, dttoo)

        If Not IsNothing(DT) Then
            If DT.Rows.Count > 0 Then
                For Each row As DataRow In DT.Rows
                    ' Only the department label is attribute-encoded. The three counts are
                    ' inserted as their raw string values.
                    sbCat.AppendLine("<category label='" & HttpUtility.HtmlAttributeEncode(row("GRDESC").ToString) & "'/> ")
                    sbdtOpen.AppendLine("<set value='" & row("CNTOPN").ToString & "' />")
                    sbdtPend.AppendLine("<set value='" & row("CNTPEND").ToString & "'/>")
                    sbdtClose.AppendLine("<set value='" & row("CNTCLOSE").ToString & "' />")
                Next
                sb.Append("<graph  labelDisplay='auto' maxLabelWidthPercent='100' slantLabels='1' rotatevalues='1' placevaluesinside='0'  ")
                sb.Append("xAxisName='Date' yAxisName='Count'")
                sb.Append(" decimals='1' useEllipsesWhenOverflow='auto' showLabel='0'  legendshadow='0' legendborderalpha='0' legendbgcolor='FFFFFF'  pieSliceDepth='30'>")
                sb.Append("<categories>")
                sb.Append(sbCat.ToString)
                sb.Append("</categories>")
                sb.Append("<dataset seriesname='Open' color='2E38AB' showvalues='1'>")
                sb.Append(sbdtOpen.ToString)
                sb.Append("</dataset>")
                sb.Append("<dataset seriesname='Pending' color='AF1E1E' showvalues='1'>")
                sb.Append(sbdtPend.ToString)
                sb.Append(" </dataset>")
                sb.Append("<dataset seriesname='Closed' color='91C728' showvalues='1'>")
                sb.Append(sbdtClose.ToString)
                sb.Append(" </dataset>")
                sb.Append(" </graph>")
            End If
            ' A table with no rows gives an empty string. If the table is Nothing, Rtnval is never
            ' assigned and the function returns Nothing.
            Rtnval = sb.ToString
        End If
        Return Rtnval
    End Function

    ''' <summary>
    ''' Builds the same three-series XML as LoadDeptGraphAll, limited to one department, with one
    ''' category per TSDATE value. Any exception is logged and swallowed. Rtnval keeps whatever it
    ''' held when the exception was thrown.
    ''' </summary>
    <WebMethod()>
    Public Shared Function LoadDeptStatus(FromDt As String, ToDt As String, Dept As String) As String
        Dim DT As New DataTable
        Dim sb As New StringBuilder
        Dim sbCat As New StringBuilder
        Dim sbdtOpen As New StringBuilder
        Dim sbdtPend As New StringBuilder
        Dim sbdtClose As New StringBuilder
        Dim Rtnval As String
        Dim dtfrom As New Date
        Dim dttoo As New Date
        Dim objgen As New GenFunction
        Try

            Dim dtstring As String
            Dim dtstringto As String
            'convert dates
            Dim stringFormat = Globalization.CultureInfo.CreateSpecificCulture("en-GB").DateTimeFormat
            dtstring = String.Format("{0}", FromDt)
            If dtstring.Trim.Length > 0 Then dtfrom = Convert.ToDateTime(dtstring, stringFormat)
            If dtstring.Trim.Length <= 0 Then objgen.ConvertToDate(FromDt, dtfrom, "dd/MM/yyyy")

            dtstringto = String.Format("{0}", ToDt)
            If dtstringto.Trim.Length > 0 Then dttoo = Convert.ToDateTime(dtstringto, stringFormat)
            If dtstringto.Trim.Length <= 0 Then objgen.ConvertToDate(ToDt, dttoo, "dd/MM/yyyy")

            DT = New CrmBLL().GetDeptStatusReport(dtfrom, dttoo, Dept)
            If Not IsNothing(DT) Then
                If DT.Rows.Count > 0 Then
                    For Each row As DataRow In DT.Rows
                        ' TSDATE goes through its string form, then CDate, then is re-formatted as
                        ' dd/MM/yyyy. The label therefore drops any time part and always reads
                        ' day-first.
                        sbCat.AppendLine("<category label='" & objgen.GetDateString(CDate(row("TSDATE").ToString), "dd/MM/yyyy") & "'/> ")
                        sbdtOpen.AppendLine("<set value='" & row("CNTOPN").ToString & "'/>")
                        sbdtPend.AppendLine("<set value='" & row("CNTPEND").ToString & "'/> ")
                        sbdtClose.AppendLine("<set value='" & row("CNTCLOSE").ToString & "'/>")
                    Next
                    sb.Append("<graph  labelDisplay='auto' maxLabelWidthPercent='100' slantLabels='1' rotatevalues='1' placevaluesinside='0'  ")
                    sb.Append("xAxisName='Date' yAxisName='Count'")
                    sb.Append(" decimals='1' useEllipsesWhenOverflow='auto' showLabel='0'  legendshadow='0' legendborderalpha='0' legendbgcolor='FFFFFF'  pieSliceDepth='30'>")
                    sb.Append("<categories>")
                    sb.Append(sbCat.ToString)
                    sb.Append("</categories>")
                    sb.Append("<dataset seriesname='Open' color='2E38AB' showvalues='1'>")
                    sb.Append(sbdtOpen.ToString)
                    sb.Append("</dataset>")
                    sb.Append("<dataset seriesname='Pending' color='AF1E1E' showvalues='1'>")
                    sb.Append(sbdtPend.ToString)
                    sb.Append(" </dataset>")
                    sb.Append("<dataset seriesname='Closed' color='91C728' showvalues='1'>")
                    sb.Append(sbdtClose.ToString)
                    sb.Append(" </dataset>")
                    sb.Append(" </graph>")
                End If
                Rtnval = sb.ToString
            End If
        Catch ex As Exception
            ' The log entry records the method name, the exception message and the request's raw
            ' URL, and it also passes the exception object itself.
            objgen.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " , Exception: " + ex.Message() + " Exception Path : " _
           + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

        Return Rtnval
    End Function
    ''' <summary>
    ''' Returns single-series chart XML with one set per issue row for the department. Rows whose
    ''' ISSUE is blank after trimming are skipped, so the set count can be lower than the row count.
    ''' Names and values are trimmed and attribute-encoded.
    ''' </summary>
    <WebMethod()>
    Public Shared Function LoadIssueDept(FromDt As String, ToDt As String, Dept As String) As String
        Dim DT As New DataTable
        Dim sb As New StringBuilder
        Dim objBLL As New CrmBLL
        Dim Rtnval As String
        Dim dtfrom As Date
        Dim dtto As Date

        Dim objgen As New GenFunction

        Try

            'convert dates
            Dim stringFormat = Globalization.CultureInfo.CreateSpecificCulture("en-GB").DateTimeFormat
            Dim dtstring, dtstringto As String
            dtstring = String.Format("{0}", FromDt)
            If dtstring.Trim.Length > 0 Then dtfrom = Convert.ToDateTime(dtstring, stringFormat)
            If dtstring.Trim.Length <= 0 Then objgen.ConvertToDate(FromDt, dtfrom, "dd/MM/yyyy")

            dtstringto = String.Format("{0}", ToDt)
            If dtstringto.Trim.Length > 0 Then dtto = Convert.ToDateTime(dtstringto, stringFormat)
            If dtstringto.Trim.Length <= 0 Then objgen.ConvertToDate(ToDt, dtto, "dd/MM/yyyy")

            DT = objBLL.GetDeptIssueDetl(dtfrom, dtto, Dept)

            If Not IsNothing(DT) Then
                If DT.Rows.Count > 0 Then
                    ' The graph element is opened and closed only when rows exist. Because Rtnval
                    ' is assigned outside the If blocks, both an empty table and a Nothing table
                    ' produce an empty string here.
                    sb.Append("<graph xAxisName='Issue' yAxisName='Count' >")
                    For Each row As DataRow In DT.Rows
                        If row("ISSUE").ToString.Trim.Length > 0 Then
                            sb.Append("<set name='" & HttpUtility.HtmlAttributeEncode(row("ISSUE").ToString.Trim) & "' " _
                                                    & "value='" & HttpUtility.HtmlAttributeEncode(row("CNT").ToString.Trim) & "' " _
                                                    & "toolText='" & HttpUtility.HtmlAttributeEncode(StrConv(row("ISSUE").ToString, VbStrConv.ProperCase)) & "' showName='0' /> ")
                        End If
                    Next



                    sb.Append("</graph>")

                End If
            End If
            Rtnval = sb.ToString

        Catch ex As Exception
            objgen.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " , Exception: " + ex.Message() + " Exception Path : " _
            + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
        Return Rtnval
    End Function
    ''' <summary>
    ''' Returns a dictionary rather than plain markup. "Table" holds an HTML table of groups with a
    ''' serial number and count. "RowsCount" holds the row count as text.
    ''' </summary>
    <WebMethod()>
    Public Shared Function LoadDeptGroup(FromDt As String, ToDt As String, Dept As String) As Dictionary(Of String, String)
        Dim DT As New DataTable
        Dim sb As New StringBuilder
        Dim objBLL As New CrmBLL
        Dim dtfrom As Date
        Dim dtto As Date
        Dim objgen As New GenFunction
        Dim rtn As Dictionary(Of String, String)
        Dim cnt As Integer



        Try
            ' cnt supplies the SL# column and starts at 1 for the first data row.
            cnt = 1
            Dim stringFormat = Globalization.CultureInfo.CreateSpecificCulture("en-GB").DateTimeFormat
            Dim dtstring, dtstringto As String
            dtstring = String.Format("{0}", FromDt)
            If dtstring.Trim.Length > 0 Then dtfrom = Convert.ToDateTime(dtstring, stringFormat)
            If dtstring.Trim.Length <= 0 Then objgen.ConvertToDate(FromDt, dtfrom, "dd/MM/yyyy")

            dtstringto = String.Format("{0}", ToDt)
            If dtstringto.Trim.Length > 0 Then dtto = Convert.ToDateTime(dtstringto, stringFormat)
            If dtstringto.Trim.Length <= 0 Then objgen.ConvertToDate(ToDt, dtto, "dd/MM/yyyy")

            DT = objBLL.GetDeptGroupDetl(dtfrom, dtto, Dept)

            If Not IsNothing(DT) Then
                If DT.Rows.Count > 0 Then
                    sb.Append("<div><table id='tblgroup' class='gradienttable' width='100%' border='0' cellpadding='0' cellspacing='1' style='color:black !important;'>")
                    sb.Append("<thead><tr bgcolor='#e3e3e3' style='height:25px;'>")
                    sb.Append("<th>SL# </th>")
                    sb.Append("<th align='left'>Group</th>")
                    sb.Append("<th >Count</th></tr>")
                    sb.Append("</thead>")
                    For Each row As DataRow In DT.Rows
                        sb.Append("<tr>")
                        sb.Append("<td align='center'><p>" & cnt & "</p> </td>")
                        ' Group description and count are HTML-encoded because they are placed as
                        ' element text, not inside attributes.
                        sb.Append("<td ><p>" & HttpUtility.HtmlEncode(row("SGDESC").ToString) & " </p></td> ")
                        sb.Append("<td style='text-align:center;'><p>" & HttpUtility.HtmlEncode(row("CNT").ToString) & " </p></td>")
                        sb.Append("</tr>")
                        ' Exits after the row whose serial equals the table's row count. With
                        ' three rows, cnt takes the values 1, 2 and 3, and the loop leaves after
                        ' the third row without incrementing.
                        If cnt >= DT.Rows.Count Then
                            Exit For
                        End If
                        cnt = cnt + 1
                    Next
                    sb.Append("</table></div>")
                End If
            End If


            ' When no exception occurs, both keys are added. With an empty table, Table is "" and
            ' RowsCount is "0".
            rtn = New Dictionary(Of String, String)
            rtn.Add("Table", sb.ToString)
            rtn.Add("RowsCount", CStr(DT.Rows.Count))


        Catch ex As Exception
            objgen.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " , Exception: " + ex.Message() + " Exception Path : " _
           + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' Handles the postback from the hidden search button using the selection stored in
    ''' hdnddlvalue. It makes the same layout choice as Page_Load but without checking the Type
    ''' query value. It also queues loadddl before the graph script rather than after it.
    ''' </summary>
    Protected Sub hdnbtnsearch_ServerClick(sender As Object, e As EventArgs) Handles hdnbtnsearch.ServerClick
        Dim ddlval As String
        ddlval = hdnddlvalue.Value


        If ddlval <> "ALL" Then
            objGenFun.RunScript(Me, "loadddl('Dept');", True)
            LoadGraph()
            objGenFun.RunScript(Me, "LoadDeptGraph();", True)
        Else
            objGenFun.RunScript(Me, "loadddl('Dept');", True)
            LoadMainGraphDept()
            objGenFun.RunScript(Me, "loadDeptGraphAll();", True)
        End If
    End Sub

    ''' <summary>
    ''' Returns an HTML select containing a leading ALL option followed by one option per row from
    ''' Getddl. The option whose ddlcode equals selval is marked selected. If none matches, the
    ''' browser shows ALL. An empty table returns an empty string, with no select at all.
    ''' </summary>
    <WebMethod()>
    Public Shared Function LoadDDL(type As String, selval As String) As String
        Dim sb As New System.Text.StringBuilder
        Dim objBLL As New CrmBLL
        Dim DT As New DataTable
        Dim rtn As String
        Dim objgen As New GenFunction
        Try
            DT = objBLL.Getddl(type)
            If DT.Rows.Count > 0 Then
                sb.Append("<select id='ddlPopup' runat='server' style='width:100%;'>")
                sb.Append("<option value='ALL'>ALL</option>")
                For Each row As DataRow In DT.Rows
                    ' The code is attribute-encoded for the value. The display text is
                    ' HTML-encoded as element content. The selected comparison uses the raw,
                    ' unencoded code.
                    sb.Append("<option value='" & HttpUtility.HtmlAttributeEncode(row("ddlcode").ToString) & "' " & If(row("ddlcode").ToString = selval, "selected='selected'", "") & ">" & HttpUtility.HtmlEncode(row("ddlvalue").ToString) & "</option>")
                Next
                sb.Append("</select>")
            End If
            rtn = sb.ToString
        Catch ex As Exception
            ' The same logging pattern is used by the other methods. On failure the error is
            ' recorded and the method returns rtn unassigned.
            objgen.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " , Exception: " + ex.Message() + " Exception Path : " _
            + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
        Return rtn
    End Function
End Class
