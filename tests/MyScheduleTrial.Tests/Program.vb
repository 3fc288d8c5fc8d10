''' <summary>
''' Opens the program's forms as the program joins them (My.Forms, the trial window's OK), on the
''' scratch data folder that tests/run sets. Run as a program, it is the child process of
''' TrialTermTests.Expired_AsksForPurchaseAndOkEndsTheProgram.
''' </summary>
Public Module Program
    Friend ReadOnly Property Forms As Global.MyScheduleTrial.My.MyProject.MyForms
        Get
            Return Global.MyScheduleTrial.My.MyProject.Forms
        End Get
    End Property

    Public Function DataFile(name As String) As String
        Return Path.Combine(Application.LocalUserAppDataPath, name)
    End Function

    ''' <summary>
    ''' Writes the end date into TrialTerm.txt (none: first run) and opens the trial window; the
    ''' window manager's activation is raised here, since Xvfb has none.
    ''' </summary>
    Public Function OpenTrial(endDate As Date?) As TrialTerm
        File.Delete(DataFile("TrialTerm.txt"))
        If endDate.HasValue Then
            File.WriteAllText(DataFile("TrialTerm.txt"), endDate.Value.ToShortDateString & vbCrLf, Encoding.GetEncoding("shift_jis"))
        End If
        Dim t As TrialTerm = Forms.TrialTerm
        t.Show()
        Raise(t, "OnActivated")
        Return t
    End Function

    ''' <summary>Writes diary.txt, then opens the calendar with the trial window's OK.</summary>
    Public Function OpenCalendar(ParamArray diaryLines() As String) As Calendar
        File.WriteAllLines(DataFile("diary.txt"), diaryLines)
        OpenTrial(Date.Today).Button1.PerformClick()
        Return Forms.Calendar
    End Function

    Public Sub CloseAll()
        Forms.WorkingTableDialog1 = Nothing
        Forms.Calendar = Nothing
        Forms.TrialTerm = Nothing
        File.Delete(DataFile("diary.txt"))
    End Sub

    ''' <summary>Raises an event as Windows Forms does, through its protected On… method.</summary>
    Public Sub Raise(target As Object, method As String)
        target.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {EventArgs.Empty})
    End Sub

    Public Function Field(target As Object, name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(target)
    End Function

    ' The child process: OK on an expired trial must end the program (End exits with 0).
    Public Function Main() As Integer
        OpenTrial(Date.Today.AddDays(-1)).Button1.PerformClick()
        Return 1
    End Function
End Module
