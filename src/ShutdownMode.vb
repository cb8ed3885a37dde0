' Lists shutdown actions: each forced member is its base value Or 4 (Reboot 2 gives RebootForced
' 6), while Nothing, Standby and Hibernate sit apart at 50 to 52.
Imports Teldelix.ComponentModel

Public Enum ShutdownMode
    [Nothing] = 50
    Standby = 51
    Shutdown = 1
    <DisplayInfo("Forced Shutdown")>
    ShutdownForced = 5
    <DisplayInfo("Power Off")>
    PowerOff = 8
    <DisplayInfo("Forced Power Off")>
    PowerOffForced = 12
    Hibernate = 52
    <DisplayInfo("Log Off")>
    LogOff = 0
    <DisplayInfo("Forced Log Off")>
    LogOffForced = 4
    Reboot = 2
    <DisplayInfo("Forced Reboot")>
    RebootForced = 6
End Enum
