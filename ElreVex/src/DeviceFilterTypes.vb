Imports DAEIOBoard

''' <summary>
''' Values start at 1. An unassigned variable holds 0, which matches no filter type.
''' </summary>
Public Enum DeviceFilterTypes
    ''' <summary>
    ''' Restrict the Staff List of a Guest Questionnaire that has the Form Field of "To See Person"
    ''' </summary>
    GuestToSeeStaffList = 1
    ''' <summary>
    ''' Restrict the Group Staff List of a Guest Questionnaire that has the Form Field of "To See Person"
    ''' </summary>
    GuestToSeeGroupList = 2
    ''' <summary>
    ''' Restrict the User List of a Guest Questionnaire that has
    ''' </summary>
    GuestToSeeAlertOverrideStaffList = 3
End Enum
