' Offers the organization's locations as the options of a guest question and keeps the chosen
' location in step with the current user's status location. LoadOptionsList fills the inherited
' options collection. OnLoadingInitialAnswer preselects the user's stored location before falling
' back to the saved answer row. OnSavingSelectedAnswer lets the base class save the row first,
' then copies the choice onto the user.
Imports HelperLibrary

Public Class frmGuestQuestionLocationButton
    Inherits frmGuestQuestionOptionButton

    Protected Overrides ReadOnly Property OptionRequiredLabelMessage As GlobalMessages.LabelMessages
        Get
            Return GlobalMessages.LabelMessages.SelectLocationBeforeContinuing
        End Get
    End Property

    Protected Overrides Sub LoadOptionsList()
        Dim lConditions = DataSetEx.ToList(Of DAEIOBoard.BasicData.BDLocation)(Main.daBoard.GetOrganizationLocations(CInt(Main.g_OrganizationSys), Nothing))

        ' Clearing first keeps a repeated load from adding the same locations twice.
        options.Clear()
        For Each bdOption As DAEIOBoard.BasicData.IBasicData In lConditions
            options.Add(bdOption)
        Next
    End Sub
    Protected Overrides Sub OnSavingSelectedAnswer(drAnswer As DataRow, bdOption As DAEIOBoard.BasicData.IBasicData)
        'customer status master
        MyBase.OnSavingSelectedAnswer(drAnswer, bdOption)

        ' With no current user nothing changes. A null option resets the user to 0 and an empty
        ' name, and 0 is the value OnLoadingInitialAnswer treats as no stored location.
        If bdOption IsNot Nothing AndAlso Main.o.CurrentUser IsNot Nothing Then
            Main.o.CurrentUser.StatusLocationSys = bdOption.Sys
            Main.o.CurrentUser.StatusLocation = bdOption.Name
        ElseIf Main.o.CurrentUser IsNot Nothing Then
            Main.o.CurrentUser.StatusLocationSys = 0
            Main.o.CurrentUser.StatusLocation = ""
        End If
    End Sub
    Protected Overrides Sub OnLoadingInitialAnswer(drAnswer As DataRow)
        ' A stored location wins over the answer row. For example, StatusLocationSys 7 calls
        ' SelectOption(7) and drAnswer is ignored, while 0 lets the base class read drAnswer.
        If Main.o.CurrentUser IsNot Nothing AndAlso Main.o.CurrentUser.StatusLocationSys > 0 Then
            SelectOption(CInt(Main.o.CurrentUser.StatusLocationSys))
        Else
            MyBase.OnLoadingInitialAnswer(drAnswer)
        End If
    End Sub
End Class
