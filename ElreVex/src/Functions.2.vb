''' <summary>
''' Provides shared display helpers: a short date string built from the long system date, a 12-hour
''' clock string, alternating row colors for a ListView with its selected row highlighted, and word
''' capitalization. Each method works on its own input, and none keeps state between calls.
''' </summary>
Public Class Functions


    Public Function GetDateString() As String

        Dim strDateString As String
        ' get system date
        Dim strTempDate As String

        Dim lngFirstComma As Integer
        Dim lngSecondComma As Integer
        Dim lngThirdComma As Integer

        Dim strDayString As String = ""
        Dim strMonthString As String = ""
        Dim strYearString As String = ""

        ' The long date format follows the current culture, so the comma-based slicing below only
        ' lines up with a form like weekday, month day, year.
        strTempDate = FormatDateTime(Now, vbLongDate)

        lngFirstComma = InStr(1, strTempDate, ",")
        strDayString = Left(strTempDate, 3)

        If lngFirstComma <> 0 Then
            lngSecondComma = InStr(lngFirstComma + 1, strTempDate, ",")
            ' The search starts two characters past the first comma so it finds the space after
            ' the month name, not the one after the comma.
            lngThirdComma = InStr(lngFirstComma + 2, strTempDate, " ")

            strMonthString = Mid(strTempDate, lngFirstComma + 2, 3)
            ' This takes the text between that space and the second comma, so with the form above
            ' it holds the day number.
            strYearString = Mid(strTempDate, lngThirdComma + 1, (lngSecondComma - lngThirdComma) - 1)
        End If

        If lngSecondComma <> 0 Then
            Call Mid(strTempDate, lngSecondComma + 2)
        End If

        strDateString = strDayString & " " & strMonthString & " " & strYearString

        Return strDateString
    End Function

    Public Function FormatTime(ByVal strDateTime As String) As String

        ' DatePart returns integers, and they are stored as strings; the comparisons and
        ' subtraction below rely on implicit conversion.
        Dim strHoursString As String = DatePart("h", strDateTime)
        Dim strMinutesString As String = DatePart("n", strDateTime)
        Dim strFormattedTime As String
        Dim strMeridianString As String

        ' Hour 0 becomes 12 AM, 12 stays 12 PM, and 13 to 23 lose 12, so hour 15 with minute 5
        ' gives "3:05 PM".
        If strHoursString = 0 Then
            strHoursString = "12"
            strMeridianString = "AM"
        ElseIf strHoursString > 12 Then
            strHoursString = strHoursString - 12
            strMeridianString = "PM"
        ElseIf strHoursString = 12 Then
            strMeridianString = "PM"
        Else
            strMeridianString = "AM"
        End If

        If Len(strMinutesString) < 2 Then
            strMinutesString = "0" & strMinutesString
        End If

        strFormattedTime = strHoursString & ":" & strMinutesString & " " & strMeridianString

        Return strFormattedTime
    End Function

    Public Sub ManageListViewSelectionColors(ByVal lsvTemp As ListView)
        Dim lngOwner As Integer = -1
        'this is the index of the currently selected item
        Try
            If lsvTemp.SelectedIndices.Count > 0 Then
                ' Only the first selected index is tracked, so just one row gets the highlight
                ' even when several are selected.
                lngOwner = lsvTemp.SelectedIndices(0)
            End If
        Catch ex As Exception
            Main.Log.WriteLine(ex)
            lngOwner = -1
        End Try

        Dim itmCurrent As ListViewItem
        Try
            For Each itmCurrent In lsvTemp.Items
                If Val(lngOwner) >= 0 AndAlso itmCurrent.Index = Val(lngOwner) Then
                    'this is the currently selected item so highlight it...
                    itmCurrent.BackColor = Color.Blue
                    itmCurrent.ForeColor = Color.White
                ElseIf (itmCurrent.Index Mod 2) Then
                    itmCurrent.BackColor = Color.LightGray
                    itmCurrent.ForeColor = Color.Black
                Else
                    itmCurrent.BackColor = Color.White
                    itmCurrent.ForeColor = Color.Black
                End If


            Next
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try

    End Sub


    Public Function FormatProperCase(ByVal strUnformatedString As String) As String
        Dim intLen As Long = Len(strUnformatedString)
        Dim strFormatedString As String
        Dim i As Integer

        ' Leading blanks are dropped before the first character is capitalized, so "  hello world"
        ' becomes "Hello World".
        strUnformatedString = strUnformatedString.TrimStart()

        If strUnformatedString.Length > 0 Then
            Dim chrTemp = UCase(strUnformatedString(0))
            strUnformatedString = strUnformatedString.Remove(0, 1)
            strUnformatedString = strUnformatedString.Insert(0, chrTemp)

            For i = 0 To strUnformatedString.Length - 1
                ' Only the character after a space is uppercased and nothing is lowercased; the
                ' length check keeps a trailing space from indexing past the end.
                If strUnformatedString(i) = " " AndAlso i + 1 < strUnformatedString.Length Then
                    chrTemp = UCase(strUnformatedString(i + 1))

                    strUnformatedString = strUnformatedString.Remove(i + 1, 1)
                    strUnformatedString = strUnformatedString.Insert(i + 1, chrTemp)
                End If
            Next

            strFormatedString = strUnformatedString
        Else
            strFormatedString = strUnformatedString
        End If

        Return strFormatedString
    End Function



End Class
