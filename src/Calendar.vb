' A desktop calendar form keeps daily notes in a text file and beeps before a time written in the
' selected day's note. On load it builds a 6-by-7 grid of day labels and fills it for the current
' month. It then loads the file into a string dictionary keyed by yyyyMMdd and starts a timer.
' Clicking a day enlarges the form, saves any note being edited under the previously selected day,
' and shows the clicked day's note. SaveDiary rewrites the whole file from the dictionary, and
' PickupFromTable recolours days whose notes hold certain words. CurrentYear, currentMonth and
' currentDay may change only after a pending edit is saved, since every key is built from them.
Imports System.Threading

Public Class Calendar
    Public StrFind As String = ""
    Dim strReplace As String = ""
    ''' <summary>
    ''' Index into lblDays of the selected day's cell, equal to day + weekday of the 1st − 1; in a
    ''' month whose 1st is a Tuesday (2), day 7 gives 8.
    ''' </summary>
    Dim curPositionCalendar As Integer
    ''' <summary>
    ''' The selected date; every dictionary key and every Date built in this form comes from these
    ''' three, so together they must always form a valid date.
    ''' </summary>
    Dim CurrentYear, currentMonth, currentDay As Integer
    ''' <summary>
    ''' Only indexes 0 to 41 are created, one per cell of a 6-row by 7-column grid with Sunday in
    ''' column 0.
    ''' </summary>
    Dim lblDays(42) As Label, lblYearMonth As Label
    ''' <summary>
    ''' Set once the alarm has beeped in its minute, so later ticks within that same minute stay
    ''' silent.
    ''' </summary>
    Dim isBeep As Boolean = False
    ''' <summary>
    ''' Lives in the per-user local application data folder; Calendar_Load creates the file if
    ''' missing before ReadFromCSV opens it.
    ''' </summary>
    Dim diaryPath As String = Application.LocalUserAppDataPath & "\diary.txt"
    ''' <summary>
    ''' Maps a yyyyMMdd key to a note whose line breaks are tabs, optionally followed by two timer
    ''' digits; ReadFromCSV fills it and SaveDiary writes it out in full.
    ''' </summary>
    Dim hashTable As New Collections.Specialized.StringDictionary
    Dim textIsDirty As Boolean

    'ダブルクリックで年月の表示方法（和暦／西暦）を切り替える
    Private Sub Calendar_DoubleClick(sender As Object, e As System.EventArgs) Handles Me.DoubleClick
        ' Months below 10 use ".0" so both styles end in a two-digit month, which lblDays_Click
        ' and the month handlers read back with Right(..., 2). Text matching neither form is set
        ' to the "H" form, and UpdateCalendar always resets the label to that form.
        If currentMonth < 10 Then
            If lblYearMonth.Text = "H" & (CurrentYear - 1988) & ".0" & currentMonth Then
                lblYearMonth.Text = CurrentYear & ".0" & currentMonth
            Else
                lblYearMonth.Text = "H" & (CurrentYear - 1988) & ".0" & currentMonth
            End If
        Else
            If lblYearMonth.Text = "H" & (CurrentYear - 1988) & "." & currentMonth Then
                lblYearMonth.Text = CurrentYear & "." & currentMonth
            Else
                lblYearMonth.Text = "H" & (CurrentYear - 1988) & "." & currentMonth
            End If
        End If
    End Sub

    'カレンダーを閉じた時の処理
    Private Sub Calendar_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If textIsDirty Then
            Dim ret As DialogResult = _
                    MessageBox.Show("編集中の作業を保存せずに閉じますか？", "ノート",
                    MessageBoxButtons.YesNo)
            ' Any answer other than Yes cancels the close and leaves the unsaved text in place.
            If ret <> Windows.Forms.DialogResult.Yes Then e.Cancel = True
        End If
        ' An open edit is saved, unless the user was asked above whether to close without saving.
        If TextBox1.ReadOnly = False And Not textIsDirty Then QuitDiary()
    End Sub

    ' Me:calendar起動時に行う処理
    Private Sub Calendar_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Dim fs As IO.FileStream

        ' The labels must exist before UpdateCalendar, which writes into lblYearMonth and lblDays.
        AddCalendarControls()
        CurrentYear = Date.Now.Year
        currentMonth = Date.Now.Month
        currentDay = Date.Now.Day
        UpdateCalendar()
        ' The compact size shows only the grid; lblDays_Click enlarges the form and cmd閉じる_Click
        ' restores this size. Left and Top pin it to the bottom-right of the primary screen, 35
        ' pixels above the bottom edge.
        Me.Width = 186
        Me.Height = 151
        Left = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Width 'Formの左上座標を取得し、それを設定
        Top = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Height - 35
        Try
            ' OpenOrCreate followed by an immediate Close only makes sure the file exists, so
            ' ReadFromCSV's StreamReader can open it on the first run.
            fs = New IO.FileStream(diaryPath, IO.FileMode.OpenOrCreate)
            fs.Close()
        Catch ex As Exception
            MessageBox.Show("ファイルが作成できません", "注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' Exit Sub keeps the file reading and the timer from starting on a form that is
            ' closing.
            Me.Close()
            Exit Sub
        End Try

        ReadFromCSV()
        ' PickupFromTable shows today's note and marks the month's days, so the dictionary has to
        ' be loaded first.
        PickupFromTable()

        ' Started last, so the first tick already sees the loaded note in the box.
        Timer1.Start()

    End Sub

    'カレンダー作成時の処理
    Private Sub AddCalendarControls()
        Dim lblPrevMonth As Label, lblNextMonth As Label
        Dim lblDow(7) As Label
        Dim DOWstr() As String = {"日", "月", "火", "水", "木", "金", "土"}
        Dim blank As Integer = 5 '曜日ラベル前の空白ピクセル
        Dim i As Integer, j As Integer
        Dim x As Integer, y As Integer
        Dim labelWidth As Integer = 23, labelHeight As Integer = 16 'ラベルの幅高さ
        Dim topHeight As Integer = 3, yearLabelWidth As Integer = 100 'ヘッダの高さ、年ラベル幅

        '描画関連の定義
        Dim fntHeader As Font = New Font("MS UI Gothic", 9)
        Dim fntYear As Font = New Font("MS UI Gothic", 10, FontStyle.Bold)
        Dim fntDayOfWeek As Font = New Font("MS UI Gothic", 8)
        Dim fntSat As Font = New Font("Arial", 8)
        Dim fntDay As Font = New Font("Arial", 9)
        Dim colHeader As Color = Color.SteelBlue
        Dim colDay As Color = Color.Gainsboro
        Dim colSun As Color = Color.MistyRose
        Dim colSat As Color = Color.Lavender

        'コントロール作成
        '見出し
        lblYearMonth = New Label
        With lblYearMonth
            .Font = fntYear
            .ForeColor = Color.DarkCyan
            .Width = yearLabelWidth
            .Height = labelHeight
            .TextAlign = ContentAlignment.MiddleCenter
            ' CInt(5 + 23 × 1.4) gives 37, placing the 100-pixel header between the "<<" label at
            ' x = 5 and the ">>" label at x = 143.
            .Location = New System.Drawing.Point(CInt(blank + labelWidth * 1.4), topHeight)
        End With
        Controls.Add(lblYearMonth)
        '前月に戻るラベル
        lblPrevMonth = New Label
        With lblPrevMonth
            .Text = "<<"
            .Font = fntHeader
            .ForeColor = colHeader
            .Width = labelWidth
            .Height = labelHeight
            .TextAlign = ContentAlignment.MiddleCenter
            .Location = New System.Drawing.Point(blank, topHeight)
            .Cursor = Cursors.PanWest
        End With
        Controls.Add(lblPrevMonth)
        ' Handlers are attached in code because these labels are created at run time rather than
        ' in the designer.
        AddHandler lblPrevMonth.Click, New System.EventHandler(AddressOf Me.lblPrevMonth_Click)
        '次月へ進むラベル
        lblNextMonth = New Label
        With lblNextMonth
            .Text = ">>"
            .Font = fntHeader
            .ForeColor = colHeader
            .Width = labelWidth
            .Height = labelHeight
            .TextAlign = ContentAlignment.MiddleCenter
            .Location = New System.Drawing.Point(blank + labelWidth * 6, topHeight)
            .Cursor = Cursors.PanEast
        End With
        Controls.Add(lblNextMonth)
        AddHandler lblNextMonth.Click, New System.EventHandler(AddressOf Me.lblNextMonth_Click)
        '曜日ラベル
        For i = 0 To 6
            lblDow(i) = New Label
            With lblDow(i)
                .Text = DOWstr(i)
                .Font = fntSat
                .ForeColor = colHeader
                .Width = labelWidth
                .Height = labelHeight
                .TextAlign = ContentAlignment.MiddleCenter
                ' The weekday names sit one row below the header, at y = 3 + 16 = 19.
                .Location = New Point(CInt(blank + labelWidth * i), CInt(topHeight + labelHeight))
            End With
            Controls.Add(lblDow(i))
        Next i
        '日付ラベル
        For j = 0 To 41
            lblDays(j) = New Label
            With lblDays(j)
                .Font = fntDay
                .ForeColor = colHeader
                .Width = labelWidth
                .Height = labelHeight
                ' Cell j sits at column j Mod 7 and row j \ 7, two label heights below the top;
                ' for j = 15 that is column 1, row 2, at x = 28 and y = 67.
                x = CInt(labelWidth * (j Mod 7) + blank)
                y = CInt(labelHeight * (j \ 7) + topHeight + labelHeight * 2)
                .Location = New Point(x, y)
                .BackColor = colDay
                ' Column 0 is Sunday and column 6 Saturday, matching DOWstr; lblDays_MouseLeave
                ' restores these same three background colours.
                If j Mod 7 = 0 Then .BackColor = colSun
                If j Mod 7 = 6 Then .BackColor = colSat
                ' Tag keeps the cell index, read by lblDays_MouseLeave for the column and by
                ' lblDays_Click as the new selected position.
                .Tag = j.ToString
                .Cursor = Cursors.Hand
            End With
            Controls.Add(lblDays(j))
            AddHandler lblDays(j).Click, New System.EventHandler(AddressOf Me.lblDays_Click)
            AddHandler lblDays(j).MouseEnter, New System.EventHandler(AddressOf Me.lblDays_MouseEnter)
            AddHandler lblDays(j).MouseLeave, New System.EventHandler(AddressOf Me.lblDays_MouseLeave)
        Next j
    End Sub

    'カレンダー更新時の処理
    Private Sub UpdateCalendar()
        Dim colHoliday As Color   'カレンダー土日祝日色定義
        Dim colSaturday As Color
        Dim colSunday As Color
        Dim i, DayCount As Integer
        Dim dtToday As Date = Date.Today
        ' DayOfWeek of the 1st, 0 for Sunday, is the grid column of day 1.
        Dim dtThisMonth As New Date(CurrentYear, currentMonth, 1)
        Dim StartDayOfWeek As Integer = CInt(dtThisMonth.DayOfWeek)
        Dim DysOfThisMonth As Integer = Date.DaysInMonth(CurrentYear, currentMonth)

        colHoliday = Color.Red
        colSaturday = Color.SteelBlue
        colSunday = Color.Gainsboro

        DayCount = 0
        lblYearMonth.Text = "H" + ((CurrentYear - 1988) & "." & currentMonth.ToString("00"))
        For i = 0 To 41
            With lblDays(i)
                ' Cell i shows day i − StartDayOfWeek + 1 until the last day is placed; DayCount
                ' is tested before it is updated, so the cell that lifts it from 30 to 31 is still
                ' shown. For a 31-day month starting on a Wednesday (3), cells 3 to 33 show 1 to
                ' 31 and all others are hidden.
                If i >= StartDayOfWeek And DayCount < DysOfThisMonth Then
                    DayCount = i - StartDayOfWeek + 1
                    .Text = DayCount.ToString()
                    .TextAlign = ContentAlignment.MiddleCenter
                    .ForeColor = colSaturday
                    ' Today's day is drawn red only when the shown month and year are today's.
                    If DayCount = dtToday.Day And CurrentYear = dtToday.Year And _
                        currentMonth = dtToday.Month Then _
                        .ForeColor = colHoliday
                    ' Every cell in the Sunday column gets Tomato, overriding the red of today.
                    If i Mod 7 = 0 Then .ForeColor = Color.Tomato
                    '土日以外の祝日
                    '1月
                    If DayCount = 1 And currentMonth = 1 Then .ForeColor = Color.Tomato
                    If DayCount = 14 And currentMonth = 1 Then .ForeColor = Color.Tomato
                    If currentMonth = 1 Then
                        Dim SEIJIN As Integer
                        ' Gives the day number of the month's second Monday: with the 1st on a
                        ' Thursday (4), (9 − 5) Mod 7 + 8 = 12, after a first Monday on 5. With
                        ' the 1st on a Monday the Mod gives 0 and the result is 8.
                        SEIJIN = (9 - (dtThisMonth.DayOfWeek + 1)) Mod 7 + 8
                        If DayCount = SEIJIN Then .ForeColor = Color.Tomato
                    End If
                    '2月
                    If DayCount = 11 And currentMonth = 2 Then .ForeColor = Color.Tomato
                    ' Weekday returns 1 for Sunday, so this marks the day after that fixed date
                    ' when the date falls on a Sunday.
                    If DayCount = 12 And currentMonth = 2 And Weekday(CDate(CurrentYear & "/2/11")) = 1 Then .ForeColor = Color.Tomato
                    '4月29日
                    If DayCount = 29 And currentMonth = 4 Then .ForeColor = Color.Tomato
                    If DayCount = 30 And currentMonth = 4 And Weekday(CDate(CurrentYear & "/4/29")) = 1 Then .ForeColor = Color.Tomato
                    '5月
                    If DayCount = 3 And currentMonth = 5 Then .ForeColor = Color.Tomato
                    If DayCount = 4 And currentMonth = 5 Then .ForeColor = Color.Tomato
                    If DayCount = 5 And currentMonth = 5 Then .ForeColor = Color.Tomato
                    If DayCount = 6 And currentMonth = 5 And Weekday(CDate(CurrentYear & "/5/5")) = 1 Then .ForeColor = Color.Tomato
                    '7月
                    If DayCount = 21 And currentMonth = 7 Then .ForeColor = Color.Tomato
                    If currentMonth = 7 Then
                        Dim UMINOHI As Integer
                        ' The same formula with + 15 gives the third Monday: with the 1st on a
                        ' Sunday, (9 − 1) Mod 7 + 15 = 16, after Mondays on 2 and 9.
                        UMINOHI = (9 - (dtThisMonth.DayOfWeek + 1)) Mod 7 + 15
                        ' The label text is compared with the integer value, so "16" matches 16.
                        If .Text = UMINOHI Then .ForeColor = Color.Tomato
                    End If
                    '9月
                    If DayCount = 15 And currentMonth = 9 Then .ForeColor = Color.Tomato
                    If currentMonth = 9 Then
                        Dim KEIROU As Integer
                        KEIROU = (9 - (dtThisMonth.DayOfWeek + 1)) Mod 7 + 15
                        If .Text = KEIROU Then .ForeColor = Color.Tomato
                    End If
                    '10月
                    If currentMonth = 10 Then
                        Dim TAIU As Integer
                        TAIU = (9 - (dtThisMonth.DayOfWeek + 1)) Mod 7 + 8
                        If .Text = TAIU Then .ForeColor = Color.Tomato
                    End If
                    '11月3日
                    If DayCount = 3 And currentMonth = 11 Then .ForeColor = Color.Tomato
                    If DayCount = 4 And currentMonth = 11 And Weekday(CDate(CurrentYear & "/11/3")) = 1 Then .ForeColor = Color.Tomato
                    '11月24日勤労感謝の日
                    If DayCount = 24 And currentMonth = 11 Then .ForeColor = Color.Tomato
                    If DayCount = 25 And currentMonth = 11 And Weekday(CDate(CurrentYear & "/11/24")) = 1 Then .ForeColor = Color.Tomato
                    '12月天皇誕生日
                    If DayCount = 23 And currentMonth = 12 Then .ForeColor = Color.Tomato
                    If DayCount = 24 And currentMonth = 12 And Weekday(CDate(CurrentYear & "/12/23")) = 1 Then .ForeColor = Color.Tomato

                    ' Every visible cell loses its border here; only the selected cell gets one
                    ' again after the loop.
                    .BorderStyle = BorderStyle.None
                    .Visible = True
                Else
                    .Visible = False
                End If
            End With
        Next i
        'カレンダーの現在の位置BorderStyleの更新
        curPositionCalendar = currentDay + StartDayOfWeek - 1
        ' Built from the stored currentDay, so after a month change that day must already exist in
        ' the new month, which the DateAdd call in each month handler ensures.
        lblDays(curPositionCalendar).BorderStyle = BorderStyle.FixedSingle
    End Sub

    '日付ラベルクリック（カレンダーを5行入力）に変更
    Private Sub lblDays_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim DayCount As Integer      'TextBox1に表示される現在の選択されている日付
        Dim DysOfThisMonth As Integer
        Dim lblClicked As Label

        ' Enlarged to reveal the note box and buttons, then moved so its bottom-right corner stays
        ' where it was.
        Me.Width = 298
        Me.Height = 240
        Left = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Width
        Top = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Height - 35

        ' Must run before currentDay is reassigned below, because SaveDiary stores the text under
        ' the key built from currentDay. Run later, the old note would be filed under the clicked
        ' day. Only a note being edited is saved, so a shown "MM/dd" is not.
        If TextBox1.ReadOnly = False Then QuitDiary() 'diaryTextBoxを非表示にする
        'カレンダーの左側の始まりの曜日は日曜
        '月初めの曜日番号、月の日数、選択された曜日ラベルコントロール、選択された部分の日付を取得
        Dim dtThisMonth As New Date(CurrentYear, currentMonth, 1)
        Dim StartDayOfWeek As Integer = CInt(dtThisMonth.DayOfWeek)
        DayCount = 0
        DysOfThisMonth = Date.DaysInMonth(CurrentYear, currentMonth)
        lblClicked = DirectCast(sender, Label)
        ' Only visible cells take clicks, and each of those holds a day number, so the conversion
        ' always gets numeric text.
        currentDay = CInt(lblClicked.Text) 'clicked Day value cast int

        'CurrentPositionの色を更新
        lblDays(curPositionCalendar).BorderStyle = BorderStyle.FixedSingle
        ' The previously selected cell is given a border and the clicked cell loses its own.
        lblClicked.BorderStyle = BorderStyle.None
        ' Tag, not the day number, is the cell index, because the grid starts at the weekday of
        ' the 1st.
        curPositionCalendar = CInt(lblClicked.Tag)

        'TextBox1にhashTable内のデータか、現在の日付をselectした月の日時を表示する
        Dim keyString As String = CurrentYear.ToString("0000") + currentMonth.ToString("00") + _
                                  currentDay.ToString("00")
        If hashTable.ContainsKey(keyString) Then   'ハッシュテーブルにkeyStringのデータがあれば表示
            ' PickupFromTable rebuilds the key from the currentDay set above, shows the note and
            ' timer, and re-marks the month's days.
            PickupFromTable()
        Else
            ' Without a note the box shows month/day taken from the header, such as "05/07" for
            ' day 7 of month 5; the header ends in the two-digit month in either display style.
            TextBox1.Text = Microsoft.VisualBasic.Right(lblYearMonth.Text, 2) + "/" + currentDay.ToString("00")
            cboタイマー.Text = ""
        End If
    End Sub

    '前月に戻るラベルクリック
    Private Sub lblPrevMonth_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim curDateCalendar As Date

        ' Saves the note being edited on the day being left before the month changes, since
        ' SaveDiary keys by CurrentYear, currentMonth and currentDay.
        If TextBox1.ReadOnly = False Then QuitDiary()
        curDateCalendar = New Date(CurrentYear, currentMonth, currentDay)
        ' DateAdd keeps the day when it exists and otherwise takes the target month's last day, so
        ' day 31 moved into a 30-day month becomes 30 and stays valid for UpdateCalendar.
        curDateCalendar = DateAdd(DateInterval.Month, -1, curDateCalendar)
        CurrentYear = curDateCalendar.Year
        currentMonth = curDateCalendar.Month
        currentDay = curDateCalendar.Day
        UpdateCalendar()
        PickupFromTable()
        '元に戻るところの色を更新
        Dim dtThisMonth As New Date(CurrentYear, currentMonth, 1)
        Dim StartDayOfWeek As Integer = CInt(dtThisMonth.DayOfWeek)
        Dim dtToday As Date = Date.Today

        ' The two-character month text is compared with today's month as a number, so "05" equals
        ' 5. In today's month today's cell keeps a border and the carried-over day's cell loses
        ' it; in any other month both lose borders, the today index being computed with the shown
        ' month's first weekday.
        If (Microsoft.VisualBasic.Right(lblYearMonth.Text, 2) = dtToday.Month) And CurrentYear = dtToday.Year Then
            lblDays(dtToday.Day + StartDayOfWeek - 1).BorderStyle = BorderStyle.FixedSingle
            lblDays(curPositionCalendar).BorderStyle = BorderStyle.None
        Else
            lblDays(dtToday.Day + StartDayOfWeek - 1).BorderStyle = BorderStyle.None
            lblDays(curPositionCalendar).BorderStyle = BorderStyle.None
        End If
    End Sub

    '次月へ進むラベルクリック
    Private Sub lblNextMonth_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim curDateCalendar As Date

        ' Same order as the previous-month handler: the pending note is saved before currentDay
        ' moves.
        If TextBox1.ReadOnly = False Then QuitDiary()
        curDateCalendar = New Date(CurrentYear, currentMonth, currentDay)
        curDateCalendar = DateAdd(DateInterval.Month, 1, curDateCalendar)
        CurrentYear = curDateCalendar.Year
        currentMonth = curDateCalendar.Month
        currentDay = curDateCalendar.Day
        UpdateCalendar()
        PickupFromTable()

        Dim dtThisMonth As New Date(CurrentYear, currentMonth, 1)
        Dim StartDayOfWeek As Integer = CInt(dtThisMonth.DayOfWeek)
        Dim dtToday As Date = Date.Today

        If Microsoft.VisualBasic.Right(lblYearMonth.Text, 2) = dtToday.Month And CurrentYear = dtToday.Year Then
            lblDays(dtToday.Day + StartDayOfWeek - 1).BorderStyle = _
                BorderStyle.FixedSingle
            lblDays(curPositionCalendar).BorderStyle = BorderStyle.None
        Else
            lblDays(dtToday.Day + StartDayOfWeek - 1).BorderStyle = _
                BorderStyle.None
            lblDays(curPositionCalendar).BorderStyle = BorderStyle.None
        End If
    End Sub

    '日付ラベルMouse Enter
    Private Sub lblDays_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim lblHover As Label = DirectCast(sender, Label)

        ' Only the hovered label turns white; lblDays_MouseLeave resets every cell afterwards.
        lblHover.BackColor = Color.White
    End Sub

    '日付ラベルを出る
    Private Sub lblDays_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim i As Integer
        Dim colDay As Color = Color.Gainsboro
        Dim colSun As Color = Color.MistyRose
        Dim colSat As Color = Color.Lavender
        ' All 42 cells are reset, not just the sender; the column from Tag, 0 for Sunday and 6 for
        ' Saturday, picks each colour.
        For i = 0 To 41
            With lblDays(i)
                Select Case CInt(.Tag) Mod 7
                    Case 0                  '日曜
                        .BackColor = colSun
                    Case 6                  '土曜
                        .BackColor = colSat
                    Case Else
                        .BackColor = colDay
                End Select
            End With
        Next i
    End Sub

    'Timerに合わせMessageBoxを出す処理
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        Dim timeNow As DateTime = System.DateTime.Now
        Dim minuteNow As Integer = timeNow.Minute

        ' Acts on each Timer1 tick, but only on the note in the box, which is the selected day's,
        ' and only when it contains a ":".
        If InStr(TextBox1.Text, ":") > 0 Then
            ' The alarm key is the shown day as yyyyMMdd plus the two characters before and after
            ' the first ":" in the note. For example, "会議 14:30" on 12 May 2012 gives
            ' "201205121430". Only the first time in a note is ever used. The two spaces put before
            ' the note keep a ":" that is its first or second character, as in "9:30", in reach.
            Dim nextKey As String = CurrentYear.ToString("0000") + currentMonth.ToString("00") + _
                                currentDay.ToString("00") + Mid("  " & TextBox1.Text, InStr(TextBox1.Text, ":"), 2) + _
                                Mid(TextBox1.Text, InStr(TextBox1.Text, ":") + 1, 2)
            If nextKey <> "" Then
                If Len(TextBox1.Text) >= 11 Then
                    ' The hour and minute come from the note but the date is today's. The check
                    ' below also requires the shown year, month and day to equal that date, so the
                    ' beep can only fire while today is the selected day. With "14:30" and a timer
                    ' of "10", prevDate is 14:20 and the beep sounds during that minute of that hour.
                    ' A ":" with no time around it, such as "メモ: x" or a "14:" still being typed,
                    ' gives no alarm.
                    Dim nextDate As Date
                    If Not Date.TryParseExact(Mid(nextKey, 9, 2) & ":" & Mid(nextKey, 11, 2), "H:m", _
                        Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AllowWhiteSpaces, nextDate) Then Exit Sub
                    ' Val of an empty or non-numeric timer gives 0, so the beep comes at the
                    ' written time itself; a timer of "10" moves it ten minutes earlier.
                    Dim minutePrevSetting As Integer = CInt(Val(cboタイマー.Text))
                    Dim prevDate As Date = nextDate.AddMinutes(-minutePrevSetting)
                    If prevDate.Year = CurrentYear And prevDate.Month = currentMonth And _
                        prevDate.Day = currentDay And prevDate.Hour = timeNow.Hour _
                        And prevDate.Minute = minuteNow Then
                        ' isBeep stops repeat beeps on later ticks of that minute. It is cleared
                        ' once the minute has passed, or when the note becomes shorter than 11
                        ' characters.
                        If Not isBeep Then
                            isBeep = True
                            ' Thread.Sleep runs on the form's thread, so the form does not respond
                            ' for about 4.5 seconds while the three beeps play.
                            For i As Integer = 1 To 3
                                Beep()
                                Thread.Sleep(1500)
                            Next i
                        End If
                    Else
                        ' Any tick outside the alarm minute re-arms the alarm for its next match.
                        isBeep = False
                    End If
                Else
                    isBeep = False
                End If
            End If
        End If
    End Sub

    '画面をSELECT前に戻す処理
    Private Sub cmd閉じる_Click(sender As System.Object, e As System.EventArgs) Handles cmd閉じる.Click

        ' Returns to the compact size without saving or ending an edit; the box keeps its
        ' read-only state.
        Me.Width = 186
        Me.Height = 151
        Left = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Width
        Top = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Height - 35

        ' UpdateCalendar redraws colours and borders but does not call PickupFromTable, so
        ' note-based marks vanish until it is called.
        UpdateCalendar()
    End Sub

    '保存ボタンが押された時の処理
    Private Sub cmd保存_Click(sender As System.Object, e As System.EventArgs) Handles cmd保存.Click

        ' The same button starts and ends editing; a read-only box means no edit is in progress.
        If TextBox1.ReadOnly Then
            EditDiary()
        Else
            QuitDiary()
            ' Saving shrinks the form back to the calendar-only size. UpdateCalendar there resets
            ' the day colours, so the month's notes colour their days again.
            cmd閉じる_Click(sender, e)
            PickupFromTable()
        End If
    End Sub

    'hashtableにファイルの読み込み
    Private Sub ReadFromCSV()
        Dim lines As String
        Dim iPos() As String = Nothing
        ' Splitting with a count of 2 cuts only at the first comma, so commas inside a note
        ' survive.
        Dim tAry As String = ","
        Dim tChar() As Char
        tChar = tAry.ToCharArray

        'ファイルを読み込む
        Using reader As New IO.StreamReader(diaryPath) 'StreamReaderの新しいインスタンスを生成

            ' The body runs once before Peek is tested, so an empty file yields a Nothing line,
            ' which VB's <> treats as equal to "" and so skips.
            Do
                lines = reader.ReadLine
                If lines <> "" Then
                    iPos = lines.Split(tChar, 2)
                    ' Item assignment overwrites, so a repeated key keeps the note from its last
                    ' line.
                    hashTable.Item(iPos(0)) = iPos(1)
                End If
            Loop While reader.Peek <> -1
        End Using
    End Sub

    'hashtableからデータピックアップ
    Private Sub PickupFromTable()
        '表示しているカレンダーの月初めの曜日を取る
        Dim StartDayOfWeek As Integer = CInt((New Date(CurrentYear, currentMonth, 1)).DayOfWeek)

        Dim tmpkeyString As String
        ' Key format yyyyMMdd: month 5, day 7 gives the four-digit year followed by "0507", the
        ' same string SaveDiary and lblDays_Click build.
        Dim tmpKey As String = CurrentYear.ToString("0000") + currentMonth.ToString("00") + _
                               currentDay.ToString("00")
        'カレンダー内のデータ切り替え
        TextBox1.Clear()
        If hashTable.ContainsKey(tmpKey) Then
            ' A value longer than 5 characters ending in two digits is split: "会議 14:3010" shows
            ' as "会議 14:30" with timer "10". Shorter values, or ones not ending in digits, are
            ' shown whole with no timer.
            If Microsoft.VisualBasic.Len(hashTable.Item(tmpKey)) > 5 And _
               IsNumeric(Microsoft.VisualBasic.Right(hashTable.Item(tmpKey), 2)) Then
                TextBox1.Text = Microsoft.VisualBasic.Left(hashTable.Item(tmpKey), _
                                            Microsoft.VisualBasic.Len(hashTable.Item(tmpKey)) - 2).Replace(vbTab, vbCrLf)
                cboタイマー.Text = Microsoft.VisualBasic.Right(hashTable.Item(tmpKey), 2)
            Else
                ' Tabs written by SaveDiary turn back into CR LF for the multi-line box.
                TextBox1.Text = hashTable.Item(tmpKey).Replace(vbTab, vbCrLf)
                cboタイマー.Text = ""
            End If
        End If

        '休の時、ラベル色を赤く表示
        Dim i As Integer
        ' Days 0 to 9 need a leading "0" in the key; a missing key returns Nothing, which matches
        ' none of the patterns. These loops only add marks and rely on UpdateCalendar for the base
        ' colours.
        For i = 0 To 9
            tmpkeyString = CurrentYear.ToString("0000") + currentMonth.ToString("00") + "0" + CStr(i)
            If hashTable.Item(tmpkeyString) Like "*休" Or hashTable.Item(tmpkeyString) Like "休*" Or _
               hashTable.Item(tmpkeyString) Like "*休*" Or _
               hashTable.Item(tmpkeyString) Like "*春分*" Or hashTable.Item(tmpkeyString) Like "*秋分*" Then
                lblDays(i + StartDayOfWeek - 1).ForeColor = Color.Tomato
            End If
        Next i
        Dim j As Integer
        ' Keys for days 10 up to 41 are tried; days past the month's end have no keys, so their
        ' cells are left alone.
        For j = 10 To 41
            tmpkeyString = CurrentYear.ToString("0000") + currentMonth.ToString("00") + CStr(j)
            If hashTable.Item(tmpkeyString) Like "*休" Or hashTable.Item(tmpkeyString) Like "休*" Or _
               hashTable.Item(tmpkeyString) Like "*休*" Or _
               hashTable.Item(tmpkeyString) Like "*春分*" Or hashTable.Item(tmpkeyString) Like "*秋分*" Then
                lblDays(j + StartDayOfWeek - 1).ForeColor = Color.Tomato
            End If
        Next j

        '出勤の時、ラベル色を青く表示
        Dim k As Integer
        ' Runs after the rest-day loops, so a note ending in 出勤 is drawn SteelBlue even when it
        ' also contains 休.
        For k = 1 To 41
            tmpkeyString = CurrentYear.ToString("0000") + currentMonth.ToString("00") + k.ToString("00")
            If hashTable.Item(tmpkeyString) Like "*出勤" Then lblDays(k + StartDayOfWeek - 1).ForeColor = Color.SteelBlue
        Next k
    End Sub

    'diaryTextBoxの編集
    Private Sub EditDiary()
        cmd保存.Text = "保　存"
        TextBox1.ReadOnly = False    'テキストボックスの読み込み専用可を解除
        ' Selecting nothing at position 0 puts the caret at the start instead of selecting the
        ' whole text.
        TextBox1.Focus()
        TextBox1.Select(0, 0)
    End Sub

    'diaryTextBoxを閉じる
    Private Sub QuitDiary()
        ' Saving comes before the box turns read-only, so the typed text is what gets stored.
        SaveDiary()
        cmd保存.Text = "入力"
        TextBox1.ReadOnly = True     'テキストボックスの読み込み専用可にする
        cmd保存.Focus()
    End Sub

    Private Sub TextBox1_Click(sender As System.Object, e As System.EventArgs) Handles TextBox1.Click

        ' A click on the read-only box starts editing; text of at most 7 characters, such as an
        ' empty box or the "MM/dd" placeholder, also opens WorkingTableDialog1 modally, which
        ' blocks until it closes.
        If TextBox1.ReadOnly Then
            EditDiary()
            If Microsoft.VisualBasic.Len(TextBox1.Text) <= 7 Then WorkingTableDialog1.ShowDialog()
        End If

    End Sub

    'SELECTか日付設定時に自動的に保存
    Private Sub SaveDiary()
        Dim j As Integer
        Dim curDateCalendar As Date

        ' The weekday of the 1st turns currentDay into its cell index, currentDay + StartDayOfWeek
        ' − 1.
        Dim todayNow As New Date(CurrentYear, currentMonth, 1)
        Dim StartDayOfWeek As Integer = CInt(todayNow.DayOfWeek)
        Dim DysOfThisMonth As Integer = Date.DaysInMonth(CurrentYear, currentMonth)

        j = 0

        'NoteDate変数
        Dim keyString As String = CurrentYear.ToString("0000") + currentMonth.ToString("00") + _
                                  currentDay.ToString("00")
        '日付の**選択されたラベル**の代入
        curDateCalendar = New Date(CurrentYear, currentMonth, currentDay)

        ' An emptied box deletes the day's entry and resets its colour, so the rewrite below drops
        ' that line from the file.
        If TextBox1.Text.Length = 0 Then
            '現在のkeyStringのハッシュテーブルを削除
            lblDays(currentDay + StartDayOfWeek - 1).ForeColor = Color.SteelBlue
            hashTable.Remove(keyString)
        Else
            Dim tempText As String
            If cboタイマー.Text <> "" Then
                ' Line breaks (CR LF, or the LF that Mono's text box gives) become tabs so the
                ' entry fits on one line of the file. The timer minutes are appended with no
                ' separator, and PickupFromTable splits them back off as the last two characters.
                tempText = TextBox1.Text.Replace(ControlChars.CrLf, vbTab).Replace(vbLf, vbTab)
                ' A note "会議 14:30" with timer "10" is stored as "会議 14:3010", which
                ' PickupFromTable splits back into text and timer.
                hashTable.Item(keyString) = tempText & cboタイマー.Text
            Else
                tempText = TextBox1.Text.Replace(ControlChars.CrLf, vbTab).Replace(vbLf, vbTab)
                ' A note that PickupFromTable would split, as it ends in two digits, gets the timer
                ' "00", so "会議 14:30" keeps its "30".
                If Len(tempText) > 5 And IsNumeric(Microsoft.VisualBasic.Right(tempText, 2)) Then tempText &= "00"
                hashTable.Item(keyString) = tempText

            End If
            '選択した日付ラベルの色を更新
            If TextBox1.Text Like "*休" Or TextBox1.Text Like "休*" Or TextBox1.Text Like "*休*" Or _
                TextBox1.Text Like "*春分*" Or TextBox1.Text Like "*秋分*" Then
                ' Rest-day words give Tomato and any other note SteelBlue; the weekday checks
                ' below can override either.
                lblDays(currentDay + StartDayOfWeek - 1).ForeColor = Color.Tomato
            Else
                lblDays(currentDay + StartDayOfWeek - 1).ForeColor = Color.SteelBlue
            End If

            ' A note ending in 出勤 on a Sunday is forced to SteelBlue; any other note on a Monday
            ' is forced to Tomato.
            If TextBox1.Text Like "*出勤" Then
                '出勤の時、日曜日は青色にする
                If curDateCalendar.DayOfWeek = DayOfWeek.Sunday Then
                    lblDays(currentDay + StartDayOfWeek - 1).ForeColor = Color.SteelBlue
                End If
            Else
                'それ以外の時、月曜日は赤色にする
                If curDateCalendar.DayOfWeek = DayOfWeek.Monday Then
                    lblDays(currentDay + StartDayOfWeek - 1).ForeColor = Color.Tomato
                End If
            End If

        End If

        '追加、削除した内容を即座にCSVファイルと同期
        Using writer As New IO.StreamWriter(diaryPath)
            ' A StreamWriter opened with only a path overwrites the file, so each save rewrites
            ' every entry as one "key,value" line, which ReadFromCSV splits at the first comma;
            ' the line order follows the dictionary's enumeration, not the dates.
            Dim entry As Collections.DictionaryEntry
            For Each entry In hashTable
                writer.WriteLine(entry.Key & "," & entry.Value)
            Next
        End Using
    End Sub

    '削除処理
    Private Sub cmd削除_Click(sender As System.Object, e As System.EventArgs) Handles cmd削除.Click
        ' Cut moves the selection to the clipboard; the shortened note is stored only when it is
        ' next saved.
        If TextBox1.SelectedText <> "" Then
            TextBox1.Cut()
        End If
    End Sub

    'マウスダブルクリック時、Vista以前のOSでは画面を閉じる
    Private Sub Calendar_MouseDoubleClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDoubleClick

        ' The first three characters of the OS version, such as "6.1", are converted to a number
        ' for this test, so only versions below 6.1 close the form; Calendar_DoubleClick also runs
        ' on the same double-click.
        If Microsoft.VisualBasic.Left(My.Computer.Info.OSVersion.ToString, 3) < 6.1 Then
            Me.Close()
        End If
    End Sub
    'ヘルプファイルを起動する
    Private Sub Calendar_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        ' MouseUp fires only for clicks on the form's own surface, not on its labels or box;
        ' Process.Start opens the help file with the program associated with its type.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Process.Start("C:\マイ・スケジュール\マイ･スケジュールヘルプ.chm")
        End If
    End Sub

End Class
