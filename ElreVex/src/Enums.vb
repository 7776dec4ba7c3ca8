''' <summary>Defines a view group.</summary>
Public Enum ViewGroupingTypes
    ''' <summary>Display groups as multiple headers.</summary>
    [Header] = 1
    ''' <summary>Display groups as multiple pages.</summary>
    PerPage = 2
    ''' <summary>Display groups as multiple columns.</summary>
    SideBySide = 3
End Enum

''' <summary>Types of filters for a view.</summary>
Public Enum ViewFilterTypes
    ''' <summary>Only show employees that meet specified criteria.</summary>
    Status = 1
    ''' <summary>Only show employees that are members of the specified group.</summary>
    Group = 2
End Enum

''' <summary>
''' Numbering starts at 2, and no member has the value 1.
''' </summary>
Public Enum UserTypes
    Guest = 2
    Patient = 3
End Enum

Public Enum GuestPictureExistsOptions
    LoadIfOnFile = 1
    SkipIfOnFile = 2
    RequireEachTime = 3
End Enum

''' <summary>
''' This starts at 0, unlike the picture and signature options, so an unset value reads as
''' SkipIfAgreedOnIt.
''' </summary>
Public Enum FileAcceptedOptions
    SkipIfAgreedOnIt = 0
    RequireEachTime = 1
End Enum

Public Enum SignatureExistOptions
    LoadIfOnFile = 1
    SkipIfOnFile = 2
    RequireEachTime = 3
End Enum

#Region " New Enumerators "
Public Enum DeviceFilterTypes
    GuestToSeeStaffList = 1
    GuestToSeeGroupList = 2
    GuestToSeeAlertOverrideStaffList = 3
End Enum

Public Enum HTMLStatusBoardTypes
    Users = 1
    Resources = 2
End Enum
#End Region

''' <summary>
''' Original is 0, so an unset value reads as Original.
''' </summary>
Public Enum ResizeImageModes
    Original = 0
    Zoom = 1
    Stretch = 2
End Enum

Public Enum InputMethodTypes
    FreeformTextbox = 1
    ListOfOptions = 2
End Enum

Public Enum ViewGroupByTypes
    Location = 1
    Group = 2
    StatusLocation = 3
End Enum

''' <summary>
''' Callbacks for service start, stop and status changes. The state arrives as text.
''' </summary>
Public Interface IHandleService
    Sub ServiceStarted()
    Sub ServiceStopped()
    Sub ServiceStatusChanged(state As String)
End Interface
