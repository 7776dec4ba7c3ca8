''' <summary>
''' What a COM port is used for (g_Com1Option … g_Com4Option); 0 leaves the port unused.
''' </summary>
Public Enum EnumComDeviceOption
    Unused = 0
End Enum
