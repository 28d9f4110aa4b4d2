Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite
Imports Xunit

''' <summary>The site's database made anew from the schema: two departments, and complaints of IT on
''' the two edges of 01/12/2026..15/12/2026 and one day outside each edge.</summary>
Public Class CrmDatabase
    ''' <summary>
    ''' As a class fixture, this runs once before the class's tests. Deleting the file first means
    ''' each run builds the schema and data afresh.
    ''' </summary>
    Public Sub New()
        File.Delete(AppData("crm.db"))
        Using con As New SqliteConnection("Data Source=" & AppData("crm.db"))
            con.Open()
            ' Inside 01/12..15/12, IT has five complaints, with OPEN 2, PENDING 2 and CLOSED 1.
            ' The rows on 30/11 and 16/12 test that both edges stop the range. HR has no
            ' complaints.
            Dim sql = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "crm.sql")) &
                "INSERT INTO DEPT VALUES ('IT', 'Information Technology'), ('HR', 'Human Resources');" &
                "INSERT INTO COMPLAINT (TSDATE, GRCODE, SGDESC, ISSUE, STATUS) VALUES " &
                "('2026-11-30', 'IT', 'Network', 'No internet', 'OPEN'), " &
                "('2026-12-01', 'IT', 'Network', 'No internet', 'OPEN'), " &
                "('2026-12-01', 'IT', 'Hardware', 'Broken screen', 'PENDING'), " &
                "('2026-12-15', 'IT', 'Network', 'No internet', 'CLOSED'), " &
                "('2026-12-15', 'IT', 'Hardware', 'No internet', 'OPEN'), " &
                "('2026-12-15', 'IT', 'Network', 'Broken screen', 'PENDING'), " &
                "('2026-12-16', 'IT', 'Hardware', 'Broken screen', 'CLOSED');"
            Using cmd As New SqliteCommand(sql, con)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub
End Class

Public Class PageMethodTests
    Implements IClassFixture(Of CrmDatabase)

    Private Shared Function ITRange() As Object
        Return New With {.FromDt = "01/12/2026", .ToDt = "15/12/2026", .Dept = "IT"}
    End Function

    ''' <summary>A chart's categories, then each series with its values.</summary>
    Private Shared Function Chart(xml As Object) As String
        ' Labels of every category are joined by ";", then each dataset's series name with its
        ' values joined by ",".
        Dim graph = XElement.Parse(CStr(xml))
        Return String.Join(";", graph.Descendants("category").Select(Function(c) c.@label)) & " | " &
            String.Join(" | ", graph.Elements("dataset").Select(Function(d) d.@seriesname & " " & String.Join(",", d.Elements("set").Select(Function(s) s.@value))))
    End Function

    <Fact>
    Public Sub LoadDDLListsTheDepartmentsWithTheChosenOneSelected()
        Dim html = CStr(CallPageMethod("LoadDDL", New With {.type = "Dept", .selval = "IT"}))
        ' ALL comes first, then departments ordered by description, so Human Resources comes
        ' before Information Technology. Only the chosen code carries selected.
        Assert.Contains("<option value='ALL'>ALL</option><option value='HR' >Human Resources</option>" &
                        "<option value='IT' selected='selected'>Information Technology</option></select>", html)
    End Sub

    <Fact>
    Public Sub LoadDeptGraphAllCountsEachDepartmentsComplaintsInTheRangeEdgesIncluded()
        Dim xml = CallPageMethod("LoadDeptGraphAll", New With {.FromDt = "01/12/2026", .ToDt = "15/12/2026"})
        ' HR still appears, with 0 in every series; IT gets 2, 2 and 1 from the five in-range
        ' rows.
        Assert.Equal("Human Resources;Information Technology | Open 0,2 | Pending 0,2 | Closed 0,1", Chart(xml))
    End Sub

    <Fact>
    Public Sub LoadDeptStatusCountsTheDepartmentsComplaintsByDay()
        ' On 01/12, OPEN 1, PENDING 1 and CLOSED 0; on 15/12, one of each. Day labels come back as
        ' dd/MM/yyyy.
        Assert.Equal("01/12/2026;15/12/2026 | Open 1,1 | Pending 1,1 | Closed 0,1", Chart(CallPageMethod("LoadDeptStatus", ITRange())))
    End Sub

    <Fact>
    Public Sub LoadIssueDeptAndLoadDeptGroupCountTheRangeOfTheGivenDates()
        Dim issues = XElement.Parse(CStr(CallPageMethod("LoadIssueDept", ITRange())))
        ' Broken screen has the two PENDING rows, while No internet has two OPEN and one CLOSED.
        Assert.Equal("Broken screen 2;No internet 3", String.Join(";", issues.Elements("set").Select(Function(s) s.@name & " " & s.@value)))
        Dim group = CType(CallPageMethod("LoadDeptGroup", ITRange()), Dictionary(Of String, Object))
        Dim rows = Regex.Matches(CStr(group("Table")), "<td ><p>(.*?) </p></td> <td style='text-align:center;'><p>(.*?) </p>").Cast(Of Match)()
        ' Hardware has rows on 01/12 and 15/12, and Network has one on 01/12 and two on 15/12.
        Assert.Equal("Hardware 2;Network 3", String.Join(";", rows.Select(Function(m) m.Groups(1).Value & " " & m.Groups(2).Value)))
        ' RowsCount is expected as the text "2", one for each group.
        Assert.Equal("2", group("RowsCount"))
    End Sub

    <Fact>
    Public Sub AFailingPageMethodAnswersNullAndLeavesAnEntryInTheLog()
        ' The log may hold entries from earlier runs, so only the text after its present length is
        ' checked. A missing file counts as length 0.
        Dim before = If(File.Exists(AppData("crm.log")), File.ReadAllText(AppData("crm.log")).Length, 0)
        ' 31 February cannot parse, and the method answers null.
        Assert.Null(CallPageMethod("LoadDeptStatus", New With {.FromDt = "31/02/2026", .ToDt = "15/12/2026", .Dept = "IT"}))
        Dim entry = File.ReadAllText(AppData("crm.log")).Substring(before)
        Assert.Contains("Method : LoadDeptStatus", entry)
        Assert.Contains("System.FormatException", entry)
    End Sub
End Class
