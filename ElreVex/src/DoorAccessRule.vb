''' <summary>
''' Four access rules, valued 0 through 3; zero, the unset value, is AccessRuleA.
''' </summary>
Public Enum DoorAccessRule
    AccessRuleA = 0
    AccessRuleB = 1
    AccessRuleC = 2
    AccessRuleD = 3
End Enum
