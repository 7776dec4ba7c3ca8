' Presents the organization's locations as options of a list-style guest question, under the
' location-name caption, and mirrors the selection onto the current user's status location.
' LoadOptionsList fills the inherited options collection. OnLoadingInitialAnswer prefers the
' user's stored location over the answer row. OnSavingSelectedAnswer runs the base save before
' updating the user's location id and name.
Imports HelperLibrary

Public Class frmGuestQuestionLocationList
    Inherits frmGuestQuestionOptionList

    Protected Overrides ReadOnly Property OptionRequiredLabelMessage As GlobalMessages.LabelMessages
        Get
            Return GlobalMessages.LabelMessages.SelectLocationBeforeContinuing
        End Get
    End Property

    Protected Overrides Sub LoadOptionsList()
        Dim lConditions = DataSetEx.ToList(Of DAEIOBoard.BasicData.BDLocation)(Main.daBoard.GetOrganizationLocations(CInt(Main.g_OrganizationSys), Nothing))

        ' Clearing first keeps a repeated load from duplicating entries.
        options.Clear()
        For Each bdOption As DAEIOBoard.BasicData.IBasicData In lConditions
            options.Add(bdOption)
        Next
    End Sub
    Protected Overrides Sub OnSavingSelectedAnswer(drAnswer As DataRow, bdOption As DAEIOBoard.BasicData.IBasicData)
        'customer status master
        MyBase.OnSavingSelectedAnswer(drAnswer, bdOption)

        ' If there is no current user, nothing is touched. A null option clears the user's
        ' location to 0 and an empty name, and 0 reads as no location on the next load.
        If bdOption IsNot Nothing AndAlso Main.o.CurrentUser IsNot Nothing Then
            Main.o.CurrentUser.StatusLocationSys = bdOption.Sys
            Main.o.CurrentUser.StatusLocation = bdOption.Name
        ElseIf Main.o.CurrentUser IsNot Nothing Then
            Main.o.CurrentUser.StatusLocationSys = 0
            Main.o.CurrentUser.StatusLocation = ""
        End If
    End Sub
    Protected Overrides Sub OnLoadingInitialAnswer(drAnswer As DataRow)
        ' The user's stored location takes precedence over the answer row. StatusLocationSys 3
        ' selects option 3, while 0 or no user defers to the base class reading drAnswer.
        If Main.o.CurrentUser IsNot Nothing AndAlso Main.o.CurrentUser.StatusLocationSys > 0 Then
            SelectOption(CInt(Main.o.CurrentUser.StatusLocationSys))
        Else
            MyBase.OnLoadingInitialAnswer(drAnswer)
        End If
    End Sub

    ''' <summary>
    ''' Supplies the localized location-name text as the header for the option list.
    ''' </summary>
    Public Overrides ReadOnly Property QuestionOptionsCaption As String
        Get
            Return GlobalMessages.GetText(GlobalMessages.LabelMessages.LocationName)
        End Get
    End Property
End Class
