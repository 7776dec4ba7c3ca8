' Provides date helpers for time-zone shifting. The offset properties and DateOffset pass straight
' through to Main.daBoard, which does the actual shifting, with Inverse forwarded unchanged.
' DateOffsetObj wraps DateOffset for loosely typed values such as database fields or strings. It
' normalises string forms before parsing and reformats the shifted result.
Imports System
Imports System.Windows.Forms
Imports CefSharp

Public Class HelperFunctions

    Public Shared ReadOnly Property ClientTimeZoneOffset() As TimeSpan
        Get
            Return Main.daBoard.ClientTimeZoneOffset
        End Get
    End Property

    Public Shared Property ServerTimeZoneOffset As TimeSpan
        Get
            Return Main.daBoard.ServerTimeZoneOffset
        End Get
        Set(value As TimeSpan)
            Main.daBoard.ServerTimeZoneOffset = value
        End Set
    End Property

    Public Shared Function DateOffset(dt As DateTime, Inverse As Boolean) As DateTime
        Return Main.daBoard.DateOffset(dt, Inverse)
    End Function


    Public Shared Function CorrectingDateTime(dt As String) As String
        Dim strA As String()
        Dim strRet As String

        ' Four pieces means a date and time missing seconds, so "1/2 3:4" becomes "1/2 3:4:00".
        strA = dt.Split({" "c, "/"c, "\"c, ":"c, "-"c})
        If (strA.Length = 4) Then
            strRet = dt + ":00"
        Else
            strRet = dt
        End If
        Return strRet
    End Function

    Public Shared Function DateOffsetObj(dt As Object, Inverse As Boolean) As Object
        ' Null and DBNull pass through untouched, as does an empty string below.
        If dt Is Nothing OrElse TypeOf dt Is System.DBNull Then Return dt
        If TypeOf (dt) Is String Then
            Dim dtstr As String = Convert.ToString(dt)
            If dtstr.Length = 0 Then Return dtstr
            Dim tonly As Boolean
            Dim res As DateTime
            ' A string no longer than the current short time text is read as time only. It gets
            ' today's date for parsing, and only the shifted time is returned.
            If dtstr.Length <= DateTime.Now.ToShortTimeString.Length Then
                tonly = True
                dtstr = DateTime.Now.ToShortDateString & " " & dtstr
            Else
                tonly = False
            End If
            Try
                ' Strings of 25 to 29 characters containing "T" are read as ISO-style timestamps.
                ' Keeping the first 19 characters drops the fractional seconds and zone suffix.
                If dtstr.IndexOf("T") > -1 AndAlso dtstr.Length >= 25 AndAlso dtstr.Length <= 29 Then
                    dtstr = dtstr.Substring(0, 19)
                    dtstr = dtstr.Replace("T"c, " "c)
                End If
                res = DateOffset(Convert.ToDateTime(dtstr), Inverse)
            Catch ex As Exception
                ' If parsing fails, seconds are added and parsing is tried once more. A second
                ' failure returns an empty string.
                Try
                    dtstr = CorrectingDateTime(dtstr)
                    res = DateOffset(Convert.ToDateTime(dtstr), Inverse)
                Catch ex2 As Exception
                    dtstr = ""
                    Return dtstr
                End Try
            End Try
            If tonly Then
                Return res.ToShortTimeString
            Else
                Return res.ToString
            End If
        Else
            If TypeOf dt Is Object Then
                Return DateOffset(Convert.ToDateTime(dt), Inverse)
            End If
        End If
    End Function
End Class
