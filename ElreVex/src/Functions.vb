''' <summary>
''' Builds short display text from the current date and from a date-time string, recolors list view
''' rows to mark the selection on alternating stripes, and capitalizes words. The methods share no
''' state and can be called in any order; the list view method writes any exception to Main.Log
''' instead of raising it.
''' </summary>
Public Class Functions
    Public Function GetDateString() As String
        Dim strDateString, strLongDate As String
        Dim nameOfMonth As String = ""
        Dim dayNum As String = ""
        Dim dayName As String = ""
        Dim firstComma As Integer
        Dim secondComma As Integer
        Dim dayEnd As Integer
        ' The long date follows the current culture, so the positions found below depend on its
        ' layout; a long date such as "Tuesday, March 5, 2024" yields "Tue", "Mar" and "5", giving
        ' "Tue Mar 5".
        strLongDate = FormatDateTime(Now, DateFormat.LongDate)
        firstComma = InStr(1, strLongDate, ",")
        nameOfMonth = Left(strLongDate, 3)
        ' InStr returns 0 when there is no comma, so only the first three characters are kept,
        ' followed by two spaces.
        If firstComma Then
            secondComma = InStr(firstComma + 1, strLongDate, ",")
            dayEnd = InStr(firstComma + 2, strLongDate, " ")
            dayNum = Mid(strLongDate, firstComma + 2, 3)
            ' The text between that space and the second comma is used only when the comma comes
            ' after the space.
            If secondComma > dayEnd Then
                dayName = Mid(strLongDate, dayEnd + 1, secondComma - dayEnd - 1)
            End If
        End If
        strDateString = nameOfMonth & " " & dayNum & " " & dayName

        Return strDateString
    End Function
    Public Function FormatTime(ByVal strDateTime As String) As String
        Dim strHour As String
        Dim strMinute As String
        Dim strAMPM As String
        Dim strTime As String

        ' DatePart gives the hour as 0 to 23, so 13:05 becomes "1:05 PM" and 0:07 becomes "12:07
        ' AM", with no leading zero on the hour.
        strHour = DatePart("h", strDateTime)
        strMinute = DatePart("n", strDateTime)

        If strHour = 0 Then
            strHour = "12"
            strAMPM = "AM"
        ElseIf strHour > 12 Then
            strHour = strHour - 12
            strAMPM = "PM"
        ElseIf strHour = 12 Then
            strAMPM = "PM"
        Else
            strAMPM = "AM"
        End If

        ' Minutes below 10 gain a leading zero, so 5 becomes "05".
        If Len(strMinute) < 2 Then strMinute = "0" & strMinute

        strTime = strHour & ":" & strMinute & " " & strAMPM
        Return strTime
    End Function
    Public Sub ManageListViewSelectionColors(ByVal lsvTemp As ListView)
        ' Stays -1 when nothing is selected or reading the selection fails, which leaves every row
        ' striped.
        Dim intTempIndex As Integer = -1
        Dim lviTemp As ListViewItem

        Try
            If lsvTemp.SelectedIndices.Count > 0 Then
                intTempIndex = lsvTemp.SelectedIndices.Item(0)
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
            intTempIndex = -1
        End Try

        Try
            ' The first selected row gets a blue background with white text, other odd-indexed
            ' rows light gray and even-indexed rows white, both with black text, using system
            ' colors rather than GlobalColors.
            For Each lviTemp In lsvTemp.Items
                If Val(intTempIndex) >= 0 Then
                    If lviTemp.Index = Val(intTempIndex) Then
                        lviTemp.BackColor = Color.Blue
                        lviTemp.ForeColor = Color.White
                    ElseIf (lviTemp.Index Mod 2) <> 0 Then
                        lviTemp.BackColor = Color.LightGray
                        lviTemp.ForeColor = Color.Black
                    Else
                        lviTemp.BackColor = Color.White
                        lviTemp.ForeColor = Color.Black
                    End If
                ElseIf (lviTemp.Index Mod 2) <> 0 Then
                    lviTemp.BackColor = Color.LightGray
                    lviTemp.ForeColor = Color.Black
                Else
                    lviTemp.BackColor = Color.White
                    lviTemp.ForeColor = Color.Black
                End If
            Next
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub
    Public Function FormatProperCase(strUnformatedString As String) As String
        Dim charCurrent As Char 'stores the current character in iteration
        Dim intLen As Long 'stores the length of the string
        Dim intCount As Integer 'used to track the loop count
        intLen = Len(strUnformatedString)

        ' Leading whitespace goes first; then only the first character and each one after a space
        ' are uppercased, the rest kept, so "  hello wORLD" becomes "Hello WORLD".
        strUnformatedString = strUnformatedString.TrimStart

        If strUnformatedString.Length > 0 Then
            charCurrent = UCase(strUnformatedString.Chars(0))
            strUnformatedString = strUnformatedString.Remove(0, 1)
            strUnformatedString = strUnformatedString.Insert(0, charCurrent)
            For intCount = 0 To strUnformatedString.Length - 1
                If strUnformatedString.Chars(intCount) = " " Then
                    If intCount + 1 < strUnformatedString.Length Then
                        charCurrent = UCase(strUnformatedString.Chars(intCount + 1))
                        strUnformatedString = strUnformatedString.Remove(intCount + 1, 1)
                        strUnformatedString = strUnformatedString.Insert(intCount + 1, charCurrent)
                    End If
                End If
            Next intCount
            FormatProperCase = strUnformatedString
        Else
            FormatProperCase = strUnformatedString
        End If
    End Function
End Class
