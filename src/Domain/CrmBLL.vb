Imports System.Configuration
Imports System.Globalization
Imports Mono.Data.Sqlite

Namespace Cylaza.Sysatro.CAS.Domain
    ''' <summary>The CRM's data behind the analysis pages: complaints counted by department, day, issue and group.</summary>
    Public Class CrmBLL
        ''' <summary>
        ''' Each CASE has no ELSE, so it yields NULL for any other status, and COUNT skips NULLs;
        ''' each column therefore counts only its own status. A status other than these three is
        ''' counted in none of them. On a left-joined department with no complaints, c.STATUS is
        ''' NULL and all three columns come out 0.
        ''' </summary>
        Private Const StatusCounts As String =
            "COUNT(CASE WHEN c.STATUS = 'OPEN' THEN 1 END) AS CNTOPN, " &
            "COUNT(CASE WHEN c.STATUS = 'PENDING' THEN 1 END) AS CNTPEND, " &
            "COUNT(CASE WHEN c.STATUS = 'CLOSED' THEN 1 END) AS CNTCLOSE "
        ''' <summary>
        ''' date() drops any time of day, so a complaint at 2026-12-15 10:00 still meets a ToDt of
        ''' 2026-12-15. BETWEEN includes both ends. The comparison is between texts, which holds
        ''' because Query binds both bounds as yyyy-MM-dd.
        ''' </summary>
        Private Const InRange As String = "date(c.TSDATE) BETWEEN @FromDt AND @ToDt"

        Public Function GetDeptGraphAll(ByVal FromDt As Date, ByVal ToDt As Date) As DataTable
            ' The range test sits in the ON clause, not in WHERE, so a department with no
            ' complaints in range keeps one row of zeros. In WHERE, that department would drop out
            ' of the chart.
            Return Query("SELECT d.GRDESC, " & StatusCounts &
                         "FROM DEPT d LEFT JOIN COMPLAINT c ON c.GRCODE = d.GRCODE AND " & InRange &
                         " GROUP BY d.GRCODE, d.GRDESC ORDER BY d.GRDESC", FromDt, ToDt)
        End Function

        Public Function GetDeptStatusReport(ByVal FromDt As Date, ByVal ToDt As Date, ByVal Dept As String) As DataTable
            ' There is one row for each day that has at least one complaint; days without any are
            ' not listed. The yyyy-MM-dd text sorts in date order.
            Return Query("SELECT date(c.TSDATE) AS TSDATE, " & StatusCounts &
                         "FROM COMPLAINT c WHERE c.GRCODE = @Dept AND " & InRange &
                         " GROUP BY date(c.TSDATE) ORDER BY date(c.TSDATE)", FromDt, ToDt, Dept)
        End Function

        Public Function GetDeptIssueDetl(ByVal FromDt As Date, ByVal ToDt As Date, ByVal Dept As String) As DataTable
            ' COUNT(*) counts every complaint of the issue, whatever its status.
            Return Query("SELECT c.ISSUE, COUNT(*) AS CNT FROM COMPLAINT c WHERE c.GRCODE = @Dept AND " & InRange &
                         " GROUP BY c.ISSUE ORDER BY c.ISSUE", FromDt, ToDt, Dept)
        End Function

        Public Function GetDeptGroupDetl(ByVal FromDt As Date, ByVal ToDt As Date, ByVal Dept As String) As DataTable
            Return Query("SELECT c.SGDESC, COUNT(*) AS CNT FROM COMPLAINT c WHERE c.GRCODE = @Dept AND " & InRange &
                         " GROUP BY c.SGDESC ORDER BY c.SGDESC", FromDt, ToDt, Dept)
        End Function

        ''' <summary>The choices of a drop-down list: ddlcode and ddlvalue; "Dept" lists the departments.</summary>
        Public Function Getddl(ByVal type As String) As DataTable
            ' Any other type returns a table with no columns, without opening the database.
            If type <> "Dept" Then Return New DataTable
            ' No dates or Dept are passed here, so Query binds their defaults, which this
            ' statement does not reference.
            Return Query("SELECT GRCODE AS ddlcode, GRDESC AS ddlvalue FROM DEPT ORDER BY GRDESC")
        End Function

        ''' <summary>
        ''' Each call opens its own connection from the "CRM" connection string. It binds all three
        ''' parameters whatever the SQL names.
        ''' </summary>
        Private Function Query(ByVal sql As String, Optional ByVal FromDt As Date = Nothing, Optional ByVal ToDt As Date = Nothing, Optional ByVal Dept As String = Nothing) As DataTable
            Dim table As New DataTable
            Using con As New SqliteConnection(ConfigurationManager.ConnectionStrings("CRM").ConnectionString),
                  cmd As New SqliteCommand(sql, con)
                ' Invariant culture keeps the hyphens and the digit order that date() produces;
                ' otherwise the BETWEEN text comparison would fail.
                cmd.Parameters.AddWithValue("@FromDt", FromDt.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture))
                cmd.Parameters.AddWithValue("@ToDt", ToDt.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture))
                cmd.Parameters.AddWithValue("@Dept", Dept)
                con.Open()
                Using reader = cmd.ExecuteReader()
                    ' Load takes its column names from the SQL aliases, such as CNTOPN or ddlcode.
                    table.Load(reader)
                End Using
            End Using
            Return table
        End Function
    End Class
End Namespace
