Imports System.Globalization
Imports System.Threading
Imports Cylaza.Sysatro.CAS.Domain
Imports Xunit

Public Class GenFunctionTests
    <Fact>
    Public Sub DatesKeepTheirExactFormatWhateverTheCulture()
        Dim gen As New GenFunction
        Dim saved = Thread.CurrentThread.CurrentCulture
        ' Under de-DE, the "/" in a format is replaced by ".", giving 15.12.2026. The assertions
        ' therefore prove that the invariant culture is applied.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
        Try
            Assert.Equal("15/12/2026", gen.GetDateString(New Date(2026, 12, 15), "dd/MM/yyyy"))
            Dim dt As New Date(2026, 1, 1)
            gen.ConvertToDate("05/12/2026", dt, "dd/MM/yyyy")
            Assert.Equal(New Date(2026, 12, 5), dt)
            ' An impossible day, another field order, a missing leading zero and empty text must
            ' each leave dt at 5 December.
            For Each bad In {"31/02/2026", "2026-12-06", "6/12/2026", ""}
                gen.ConvertToDate(bad, dt, "dd/MM/yyyy")
                Assert.Equal(New Date(2026, 12, 5), dt)
            Next
        Finally
            ' The culture is restored even if an assertion fails, so later tests on this thread
            ' are unaffected.
            Thread.CurrentThread.CurrentCulture = saved
        End Try
    End Sub
End Class
