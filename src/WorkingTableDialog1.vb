''' <summary>
''' 勤務表ダイアログ。選んだ勤務（出勤／休）をカレンダーのノートに追加する。
''' </summary>
Public Class WorkingTableDialog1

    '閉じるたびに選択を消す
    Private Sub WorkingTableDialog1_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Both choices are cleared on every close, whether by OK or Cancel, so the next opening
        ' starts with nothing picked.
        RadioButton1.Checked = False
        RadioButton2.Checked = False
    End Sub

    'OKボタンで選んだ勤務をノートの末尾に追加する（選択がなければそのまま）
    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click
        ' Each checked entry is added after a space, so a note "05/03" becomes "05/03 出勤".
        If RadioButton1.Checked Then Calendar.TextBox1.Text &= " " & RadioButton1.Text
        If RadioButton2.Checked Then Calendar.TextBox1.Text &= " " & RadioButton2.Text
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

End Class
