''' <summary>
''' Drives the Calendar form end to end. Each test opens it through OpenCalendar with diary lines of
''' the form yyyyMMdd,note, where the note may end in two timer digits. It then clicks labels and
''' buttons by raising their protected On methods and checks the form's text, colours and width, or
''' the saved diary.txt. The days used are worked out from today's month through firstSunday.
''' Dispose runs CloseAll after each test, dropping the forms and deleting diary.txt so that no test
''' sees another's state.
''' </summary>
Public Class CalendarTests
    Implements IDisposable

    Private ReadOnly today As Date = Date.Today
    ''' <summary>
    ''' Day of the month of the first Sunday, because Mod binds tighter than +: a month starting on
    ''' Wednesday (DayOfWeek 3) gives 1 + 4 = 5, and one starting on Sunday gives 1 + 0 = 1, so the
    ''' value is always 1 to 7.
    ''' </summary>
    Private ReadOnly firstSunday As Integer = 1 + (7 - New Date(Date.Today.Year, Date.Today.Month, 1).DayOfWeek) Mod 7

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    Private Function Key(d As Date) As String
        Return d.ToString("yyyyMMdd")
    End Function

    Private Function ThisMonth(n As Integer) As Date
        Return New Date(today.Year, today.Month, n)
    End Function

    Private Function Day(cal As Calendar, n As Integer) As Label
        ' Only visible labels with a Tag count as day cells; Single throws unless exactly one of
        ' them shows the number.
        Return cal.Controls.OfType(Of Label)().Single(Function(l) l.Tag IsNot Nothing AndAlso l.Visible AndAlso l.Text = n.ToString())
    End Function

    Private Function Header(cal As Calendar) As Label
        ' The month header is taken to be the only label whose text holds a dot, as in "H37.05" or
        ' "2025.05".
        Return cal.Controls.OfType(Of Label)().Single(Function(l) l.Text.Contains("."))
    End Function

    Private Sub ClickDay(cal As Calendar, n As Integer)
        Raise(Day(cal, n), "OnClick")
    End Sub

    ''' <summary>Clicks the day, then 入力.</summary>
    Private Sub EditDay(cal As Calendar, n As Integer)
        ClickDay(cal, n)
        cal.cmd保存.PerformClick()
    End Sub

    Private Function Diary() As String()
        Return File.ReadAllLines(DataFile("diary.txt"))
    End Function

    ''' <summary>Clicks the note box, picks an entry in the work-table dialog and closes it with OK or Cancel.</summary>
    Private Sub ChooseWork(cal As Calendar, pick As Func(Of WorkingTableDialog1, RadioButton), ok As Boolean)
        ' The Shown handler does the picking and closes the dialog with OK or Cancel, because the
        ' dialog opens during the click on the note box.
        Dim dialog = Forms.WorkingTableDialog1, shown = False
        AddHandler dialog.Shown, Sub()
                                     shown = True
                                     pick(dialog).Checked = True
                                     If ok Then dialog.OK_Button.PerformClick() Else dialog.Cancel_Button.PerformClick()
                                 End Sub
        ' Clicking the note box is what opens the work-table dialog.
        Raise(cal.TextBox1, "OnClick")
        ' The default instance is cleared so that the next call gets a fresh dialog without this
        ' handler still attached.
        Forms.WorkingTableDialog1 = Nothing
        ' Fails if the click never showed the dialog, since then no entry was picked.
        Assert.True(shown)
    End Sub

    <Fact>
    Public Sub Opening_ShowsTodaysMonthAndNote()
        ' The trailing "10" is read as the timer, so the note box shows only "会議 14:30".
        Dim cal = OpenCalendar(Key(today) & ",会議 14:3010")
        ' In era form the header is H plus the year less 1988, so 2025 in May gives "H37.05".
        Assert.Equal("H" & (today.Year - 1988) & "." & today.ToString("MM"), Header(cal).Text)
        Assert.Equal(BorderStyle.FixedSingle, Day(cal, today.Day).BorderStyle)
        Assert.Contains(Day(cal, today.Day).ForeColor, {Color.Red, Color.Tomato})
        ' When today is the first Sunday, today's own colour is checked above instead.
        If today.Day <> firstSunday Then Assert.Equal(Color.Tomato, Day(cal, firstSunday).ForeColor)
        Assert.Equal("会議 14:30", cal.TextBox1.Text)
        Assert.Equal("10", cal.cboタイマー.Text)
    End Sub

    <Fact>
    Public Sub MonthButtons_SaveTheNoteAndColourTheNewMonth()
        Dim jan As New Date(today.Year + 1, 1, 1)
        Dim janSunday = 1 + (7 - jan.DayOfWeek) Mod 7
        ' Next January gets 出勤 on its first Sunday and 有給休暇 on the 20th (1 January plus 19 days).
        Dim cal = OpenCalendar(Key(jan.AddDays(janSunday - 1)) & ",出勤", Key(jan.AddDays(19)) & ",有給休暇")
        EditDay(cal, 1)
        cal.TextBox1.Text = "メモ"
        ' Clicks ">>" once per month left in the year, counting this one: from May that is 8
        ' clicks, landing on next January.
        For i = today.Month To 12
            Raise(cal.Controls.OfType(Of Label)().Single(Function(l) l.Text = ">>"), "OnClick")
        Next
        ' Leaving the month saved the note being edited for day 1.
        Assert.Contains(Key(ThisMonth(1)) & ",メモ", Diary())
        Assert.Equal("H" & (jan.Year - 1988) & ".01", Header(cal).Text)
        Assert.Equal(Color.Tomato, Day(cal, 1).ForeColor)
        Assert.Equal(Color.SteelBlue, Day(cal, janSunday).ForeColor)
        Assert.Equal(Color.Tomato, Day(cal, 20).ForeColor)
        ' One "<<" goes back from January to December of this year.
        Raise(cal.Controls.OfType(Of Label)().Single(Function(l) l.Text = "<<"), "OnClick")
        Assert.Equal("H" & (today.Year - 1988) & ".12", Header(cal).Text)
    End Sub

    <Fact>
    Public Sub DoubleClick_TogglesEraAndWesternYear()
        Dim cal = OpenCalendar()
        Raise(cal, "OnDoubleClick")
        Assert.Equal(today.ToString("yyyy.MM"), Header(cal).Text)
        Raise(cal, "OnDoubleClick")
        Assert.Equal("H" & (today.Year - 1988) & "." & today.ToString("MM"), Header(cal).Text)
    End Sub

    <Fact>
    Public Sub ClickingADay_ShowsItsNoteAndSavesTheOneLeft()
        ' The first week's Tuesday and Wednesday are at most day 10, so they exist in every month.
        Dim tuesday = firstSunday + 2, wednesday = firstSunday + 3
        Dim cal = OpenCalendar(Key(ThisMonth(wednesday)) & ",会議 14:3010")
        ClickDay(cal, wednesday)
        Assert.Equal(298, cal.Width)
        Assert.Equal("会議 14:30", cal.TextBox1.Text)
        Assert.Equal("10", cal.cboタイマー.Text)
        ' The first press of cmd保存 starts editing the shown note.
        cal.cmd保存.PerformClick()
        cal.TextBox1.Text = "休"
        ' Clicking another day saves "休" for Wednesday; Tuesday has no note, so the box shows only
        ' its "MM/dd".
        ClickDay(cal, tuesday)
        Assert.Equal(ThisMonth(tuesday).ToString("MM/dd"), cal.TextBox1.Text)
        Assert.Equal(Color.Tomato, Day(cal, wednesday).ForeColor)
    End Sub

    <Fact>
    Public Sub InputThenSave_WritesTheNoteAndEmptyRemovesIt()
        Dim wednesday = firstSunday + 3
        Dim cal = OpenCalendar()
        EditDay(cal, wednesday)
        Assert.False(cal.TextBox1.ReadOnly)
        Assert.Equal(298, cal.Width)
        ' The line break is saved as a tab, and the timer "15" follows the note with nothing
        ' between them.
        cal.TextBox1.Text = "春分" & vbLf & "旅行"
        cal.cboタイマー.Text = "15"
        cal.cmd保存.PerformClick()
        Assert.Contains(Key(ThisMonth(wednesday)) & ",春分" & vbTab & "旅行15", Diary())
        Assert.Equal(Color.Tomato, Day(cal, wednesday).ForeColor)
        Assert.Equal(186, cal.Width)

        EditDay(cal, wednesday)
        cal.TextBox1.Text = "会議 14:30"
        ' With an empty timer, nothing is appended after the note.
        cal.cboタイマー.Text = ""
        cal.cmd保存.PerformClick()
        EditDay(cal, wednesday)
        Assert.Equal("会議 14:30", cal.TextBox1.Text)
        ' Saving an empty note removes the day's line from diary.txt.
        cal.TextBox1.Text = ""
        cal.cmd保存.PerformClick()
        Assert.DoesNotContain(Diary(), Function(l) l.StartsWith(Key(ThisMonth(wednesday))))
    End Sub

    <Fact>
    Public Sub DeleteCutsTheSelectionAndCloseShrinks()
        Dim cal = OpenCalendar()
        EditDay(cal, firstSunday)
        ' A new note starts as "MM/dd", so cutting the first three characters ("MM/") leaves only
        ' the two-digit day.
        cal.TextBox1.Select(0, 3)
        cal.cmd削除.PerformClick()
        Assert.Equal(firstSunday.ToString("00"), cal.TextBox1.Text)
        cal.cmd閉じる.PerformClick()
        Assert.Equal(186, cal.Width)
    End Sub

    <Fact>
    Public Sub Alarm_BeepsOnceAtTheTimerMinuteEachTimeItIsDue()
        ' After second 40, the test sleeps past the next minute so the clock cannot change minute
        ' during the test; at second 45 it sleeps 16 seconds.
        If Date.Now.Second > 40 Then Thread.Sleep((61 - Date.Now.Second) * 1000)
        Dim now = Date.Now
        ' A note at the next full hour, so the timer's minute lies in the hour before (in the
        ' day's last hour, a note at 23:59).
        Dim minutes = If(now.Hour < 23, 60 - now.Minute, 59 - now.Minute)
        Dim cal = OpenCalendar()
        EditDay(cal, today.Day)
        cal.cboタイマー.Text = minutes.ToString("00")
        Dim due = today.ToString("MM/dd") & " 会議 " & now.AddMinutes(minutes).ToString("HH:mm")
        cal.TextBox1.Text = due
        Dim watch = Stopwatch.StartNew()
        ' The first due tick beeps, which takes at least four seconds.
        Raise(cal.Timer1, "OnTick")
        Assert.True(watch.ElapsedMilliseconds >= 4000)
        watch.Restart()
        ' A second tick in the same minute returns at once without beeping again.
        Raise(cal.Timer1, "OnTick")
        Assert.True(watch.ElapsedMilliseconds < 1000)

        ' A note one hour away is not due, and the tick clears isBeep, so the same due note beeps
        ' again below.
        cal.TextBox1.Text = today.ToString("MM/dd") & " 会議 " & now.AddHours(If(now.Hour < 23, 1, -1)).AddMinutes(minutes).ToString("HH:mm")
        Raise(cal.Timer1, "OnTick")
        Assert.False(Field(cal, "isBeep"))
        cal.TextBox1.Text = due
        watch.Restart()
        Raise(cal.Timer1, "OnTick")
        Assert.True(watch.ElapsedMilliseconds >= 4000)

        ' A ":" that is the note's second character, or one with no time after it as while
        ' typing, stops no tick.
        For Each note In {"9:30 " & today.ToString("MM/dd") & " 会議", today.ToString("MM/dd") & " 会議 14:"}
            cal.TextBox1.Text = note
            Raise(cal.Timer1, "OnTick")
        Next
    End Sub

    <Fact>
    Public Sub Closing_SavesTheNoteBeingEdited()
        Dim cal = OpenCalendar()
        EditDay(cal, firstSunday)
        cal.TextBox1.Text = "買い物"
        ' Closing the form writes the note being edited into diary.txt.
        cal.Close()
        Assert.Contains(Key(ThisMonth(firstSunday)) & ",買い物", Diary())
    End Sub

    <Fact>
    Public Sub WorkTable_AppendsTheEntryThatSaveColours()
        Dim cal = OpenCalendar()
        ClickDay(cal, firstSunday)
        ' OK appends the first entry to the day's "MM/dd" text, and saving stores it and colours
        ' the day SteelBlue.
        ChooseWork(cal, Function(d) d.RadioButton1, True)
        cal.cmd保存.PerformClick()
        Assert.Contains(Key(ThisMonth(firstSunday)) & "," & ThisMonth(firstSunday).ToString("MM/dd") & " 出勤", Diary())
        Assert.Equal(Color.SteelBlue, Day(cal, firstSunday).ForeColor)

        ClickDay(cal, firstSunday + 2)
        ' With the second entry, the saved day turns Tomato instead.
        ChooseWork(cal, Function(d) d.RadioButton2, True)
        cal.cmd保存.PerformClick()
        Assert.Equal(Color.Tomato, Day(cal, firstSunday + 2).ForeColor)

        ClickDay(cal, firstSunday + 1)
        ' Cancel leaves the day's text unchanged.
        ChooseWork(cal, Function(d) d.RadioButton1, False)
        Assert.Equal(ThisMonth(firstSunday + 1).ToString("MM/dd"), cal.TextBox1.Text)
    End Sub
End Class
