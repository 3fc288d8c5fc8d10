' Keeps a trial end date in a per-user text file and shows it on this form. Load makes sure the
' file exists, so that Activated can open it for reading. Activated takes the file's last line as
' the end date; if that line is empty, it sets the end date to one month from today and writes it
' back to the file. TextBox1 shows the date in Japanese-era form, and Button1 later parses it to
' decide whether to end the program or go on to the Calendar form. LinkLabel1 appears only after
' the trial has expired and opens an order page.
Imports System.IO
Imports System.Text
Imports Microsoft.VisualBasic.Compatibility
Public Class TrialTerm
    Dim TrialTermPath As String = Application.LocalUserAppDataPath & "\TrialTerm.txt"

    Private Sub TrialTerm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Dim sr As StreamReader = Nothing
        Try
            Dim FileN As String = TrialTermPath
            sr = New StreamReader(FileN, Encoding.GetEncoding("shift_jis"))
            Dim readLine As String = ""
            ' Only the last line survives the loop, so an empty file leaves readLine empty and
            ' starts a new trial.
            Do Until sr.EndOfStream
                readLine = sr.ReadLine()
            Loop
            If readLine <> "" Then
                TextBox1.Text = VB6.Format(readLine, "ge.m.d")
                ' CDate reads the text in the current culture, the same culture ToShortDateString
                ' used when it wrote the date, and the end day itself still counts as inside the
                ' trial.
                If Date.Today > CDate(readLine) Then
                    Label2.Text = "試行期間を過ぎました。" & vbCrLf & "継続して使用される場合は、"
                    TextBox1.Visible = False
                    Label1.Text = "してください。"
                    Label1.Location = New Point(197, 32)
                    Label2.Location = New Point(12, 20)
                    LinkLabel1.Visible = True
                    LinkLabel1.Location = New Point(146, 32)
                    ' Returning here keeps the expired layout, because the trial-active settings
                    ' below are never reached.
                    Exit Sub
                Else
                    Label2.Text = "試行期間は、"
                    TextBox1.Visible = True
                    Label1.Text = "迄です。"
                    LinkLabel1.Visible = False
                End If
            Else
                ' AddMonths clamps to the end of the month, so starting on the 31st before a
                ' 30-day month gives that month's 30th as the end date.
                Dim dat As Date = Date.Today.AddMonths(1)
                If TextBox1.Text = "" Then
                    TextBox1.Text = VB6.Format(dat, "ge.m.d")
                End If

                Label2.Text = "試行期間は、"
                TextBox1.Visible = True
                Label1.Text = "迄です。"
                LinkLabel1.Visible = False

                ' The reader is closed first so the file is no longer held open when StreamWriter
                ' overwrites it.
                sr.Close()
                sr.Dispose()
                Dim sw As StreamWriter = Nothing
                Try
                    sw = New StreamWriter(Application.LocalUserAppDataPath & "\TrialTerm.txt", False, Encoding.GetEncoding("shift_jis"))
                    sw.WriteLine(dat.ToShortDateString)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                Finally
                    If Not sw Is Nothing Then
                        sw.Close()
                        sw.Dispose()
                    End If
                End Try
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    Private Sub TrialTerm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' OpenOrCreate creates an empty file when none exists, and Activated then treats it as
            ' a first run.
            Dim fs As New System.IO.FileStream(TrialTermPath, _
            System.IO.FileMode.OpenOrCreate)
            fs.Close()
        Catch ex As Exception
            MessageBox.Show("ファイルが作成できません", "注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Close()
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim dat As Date = Date.Today
        ' TextBox1 holds the end date as VB6.Format wrote it, such as "R9.1.15": the era initial
        ' (M, T, S, H, R are eras 1 to 5), then the era year, month and day.
        Dim str() As String = Mid(TextBox1.Text, 2).Split("."c)
        Dim dat2 As Date = New System.Globalization.JapaneseCalendar().ToDateTime(CInt(str(0)), CInt(str(1)), _
            CInt(str(2)), 0, 0, 0, 0, InStr("MTSHR", Strings.Left(TextBox1.Text, 1)))
        ' Any day after the end day stops the whole process at once with End, the same rule
        ' Activated uses for the expired case.
        If dat > dat2 Then
            End
        Else
            Me.Hide()
            Calendar.Show()
        End If

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            Process.Start("http://shop.example/NewHomePage/Order.htm")
            ' The link is marked as visited only if starting the browser did not throw.
            LinkLabel1.LinkVisited = True
        Catch ex As Exception
            MsgBox("ブラウザが起動できませんでした。" & vbCrLf & "エラー内容： " & ex.Message)
        End Try
    End Sub
End Class
