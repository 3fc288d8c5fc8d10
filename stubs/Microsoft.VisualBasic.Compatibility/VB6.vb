' Stand-in for Microsoft.VisualBasic.Compatibility (the VB6 compatibility library), which is not to
' be had here. It holds only the member that MyScheduleTrial calls, VB6.Format, for the Japanese
' era date style "ge.m.d" that TrialTerm uses.
Namespace Microsoft.VisualBasic.Compatibility
    Public Module VB6
        ''' <summary>
        ''' Formats a Date or a date string. In Style, g is the era initial (M, T, S, H, R), e the
        ''' era year, m the month and d the day, without leading zeros; other characters stay as
        ''' they are. "ge.m.d" gives "R9.1.15" for 2027-01-15.
        ''' </summary>
        Public Function Format(ByVal Expression As Object, ByVal Style As String) As String
            Dim d As Date = CDate(Expression)
            Dim jc As New Globalization.JapaneseCalendar
            Dim sb As New Text.StringBuilder
            For Each c As Char In Style
                Select Case c
                    Case "g"c
                        sb.Append("MTSHR"(jc.GetEra(d) - 1))
                    Case "e"c
                        sb.Append(jc.GetYear(d))
                    Case "m"c
                        sb.Append(d.Month)
                    Case "d"c
                        sb.Append(d.Day)
                    Case Else
                        sb.Append(c)
                End Select
            Next
            Return sb.ToString()
        End Function
    End Module
End Namespace
