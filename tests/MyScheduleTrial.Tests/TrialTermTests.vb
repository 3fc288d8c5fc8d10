''' <summary>
''' Tests the trial window that OpenTrial opens after writing the end date into TrialTerm.txt. On
''' the first run, the test checks that an end date one month ahead is written and shown in era
''' form. OK on the end date must hide the window and show the calendar. An expired date must show
''' the purchase text and link. Because OK then ends the program, that test runs the test assembly
''' under mono as a child process and expects exit code 0 within 60 seconds.
''' </summary>
Public Class TrialTermTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    <Fact>
    Public Sub FirstRun_WritesEndDateAndShowsIt()
        Dim t = OpenTrial(Nothing)
        Dim endDate = Date.Today.AddMonths(1)
        Assert.Equal(endDate.ToShortDateString, File.ReadAllLines(DataFile("TrialTerm.txt"), Encoding.GetEncoding("shift_jis")).Last())
        Assert.Equal("試行期間は、" & VB6.Format(endDate, "ge.m.d") & "迄です。", t.Label2.Text & t.TextBox1.Text & t.Label1.Text)
        Assert.False(t.LinkLabel1.Visible)
    End Sub

    <Fact>
    Public Sub Ok_OnTheEndDate_ShowsCalendar()
        Dim t = OpenTrial(Date.Today)
        t.Button1.PerformClick()
        Assert.False(t.Visible)
        Assert.True(Forms.Calendar.Visible)
    End Sub

    <Fact>
    Public Sub Expired_AsksForPurchaseAndOkEndsTheProgram()
        Dim t = OpenTrial(Date.Today.AddDays(-1))
        Assert.Equal("試行期間を過ぎました。" & vbCrLf & "継続して使用される場合は、", t.Label2.Text)
        Assert.Equal("購入手続してください。", t.LinkLabel1.Text & t.Label1.Text)
        Assert.True(t.LinkLabel1.Visible)
        Assert.False(t.TextBox1.Visible)

        Using child = Process.Start(New ProcessStartInfo("mono", """" & GetType(Program).Assembly.Location & """") With {.UseShellExecute = False})
            Assert.True(child.WaitForExit(60000))
            Assert.Equal(0, child.ExitCode)
        End Using
    End Sub
End Class
