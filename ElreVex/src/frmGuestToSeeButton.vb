Imports DAEIOBoard.BasicData

''' <summary>
''' "Here to see" question shown as buttons (here-to-see profiles of the Buttons display type):
''' one button a contact or group of the profile's list, g_GuestHereToSeeList.
''' </summary>
Public Class frmGuestToSeeButton
    Inherits frmGuestQuestionOptionButton

    ''' <summary>
    ''' One contact or group of the here-to-see list as a button option.
    ''' </summary>
    Private Class ToSeeOption
        Implements IBasicData

        Public Property IsGroup As Boolean
        Private ReadOnly m_sys As Integer
        Private ReadOnly m_name As String

        Public Sub New(ByVal sys As Integer, ByVal name As String, ByVal group As Boolean)
            m_sys = sys
            m_name = name
            IsGroup = group
        End Sub

        Public ReadOnly Property Sys As Integer Implements IBasicData.Sys
            Get
                Return m_sys
            End Get
        End Property

        Public ReadOnly Property Name As String Implements IBasicData.Name
            Get
                Return m_name
            End Get
        End Property
    End Class

    Protected Overrides ReadOnly Property OptionRequiredLabelMessage As GlobalMessages.LabelMessages
        Get
            Return GlobalMessages.LabelMessages.SelectNameBeforeContinuing
        End Get
    End Property

    Protected Overrides Sub LoadOptionsList()
        ' Cleared first so that reloading does not add the list twice.
        options.Clear()

        If g_GuestHereToSeeList Is Nothing Then Exit Sub

        For Each row As DataRow In g_GuestHereToSeeList.Rows
            ' A row with both IDs is a contact, as in the list form.
            If g_GuestHereToSeeList.Columns.Contains("ContactSys") AndAlso Not IsDBNull(row("ContactSys")) Then
                Dim name As String = Trim(Main.o.DataAccess.DBOStr(row("FirstName")) & " " & Main.o.DataAccess.DBOStr(row("LastName")))
                options.Add(New ToSeeOption(Convert.ToInt32(row("ContactSys")), name, False))
            ElseIf g_GuestHereToSeeList.Columns.Contains("GroupSys") AndAlso Not IsDBNull(row("GroupSys")) Then
                options.Add(New ToSeeOption(Convert.ToInt32(row("GroupSys")), Main.o.DataAccess.DBOStr(row("GroupName")), True))
            End If
        Next
    End Sub

    Protected Overrides Sub OnSavingSelectedAnswer(drAnswer As DataRow, bdOption As IBasicData)
        MyBase.OnSavingSelectedAnswer(drAnswer, bdOption)

        If Main.o.CurrentUser Is Nothing Then Exit Sub

        Main.o.CurrentUser.GuestToSeeContactSys = 0
        Main.o.CurrentUser.GuestToSeeName = ""
        Main.o.CurrentUser.GuestToSeeGroupSys = 0
        Main.o.CurrentUser.GuestToSeeGroupName = ""

        Dim selected As ToSeeOption = TryCast(bdOption, ToSeeOption)
        If selected Is Nothing OrElse selected.Sys <= 0 Then Exit Sub

        If selected.IsGroup Then
            Main.o.CurrentUser.GuestToSeeGroupSys = selected.Sys
            Main.o.CurrentUser.GuestToSeeGroupName = selected.Name + GlobalMessages.GetText(GlobalMessages.LabelMessages.GuestToSeeGroupNameDescriptor)
        Else
            Main.o.CurrentUser.GuestToSeeContactSys = selected.Sys
            Main.o.CurrentUser.GuestToSeeName = selected.Name
        End If
    End Sub

    Protected Overrides Sub OnLoadingInitialAnswer(drAnswer As DataRow)
        ' An earlier choice of this visit (or of the visitor's last visit) is preselected.
        If Main.o.CurrentUser IsNot Nothing AndAlso CanAutoPopulate AndAlso Main.o.CurrentUser.GuestToSeeContactSys > 0 Then
            SelectOption(CInt(Main.o.CurrentUser.GuestToSeeContactSys))
        ElseIf Main.o.CurrentUser IsNot Nothing AndAlso Main.o.CurrentUser.GuestToSeeGroupSys > 0 Then
            SelectOption(CInt(Main.o.CurrentUser.GuestToSeeGroupSys))
        Else
            MyBase.OnLoadingInitialAnswer(drAnswer)
        End If
    End Sub

    Private Sub frmGuestToSeeButton_Activated(sender As Object, e As System.EventArgs) Handles MyBase.Activated
        Try
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestToSeeButtonOptionBack, cmdBack, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestToSeeButtonOptionNext, cmdNext, True)
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try
    End Sub

End Class
