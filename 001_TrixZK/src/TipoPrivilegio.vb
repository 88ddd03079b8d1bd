''' <summary>
''' Integer-backed, unlike the Byte enums beside it, with values CommomUser 0 through
''' SuperAdministrator 3.
''' </summary>
Public Enum TipoPrivilegio
    CommomUser
    Enroller
    Administrator
    SuperAdministrator
End Enum
