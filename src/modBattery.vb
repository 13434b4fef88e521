Imports Microsoft.WindowsCE.Forms
Imports System.Runtime.InteropServices

Module modBattery

    ''' <summary>
    ''' fUpdate True requests fresh driver data instead of cached values.
    ''' </summary>
    <DllImport("CoreDll.dll")> Public Function GetSystemPowerStatusEx(ByVal lpSystemPowerStatus As SYSTEM_POWER_STATUS_EX, ByVal fUpdate As Boolean) As Integer
    End Function

    ''' <summary>
    ''' dwLen must be the structure's size in bytes; a zero return means failure.
    ''' </summary>
    <DllImport("CoreDll.dll")> Public Function GetSystemPowerStatusEx2(ByVal lpSystemPowerStatus As SYSTEM_POWER_STATUS_EX2, ByVal dwLen As Integer, ByVal fUpdate As Boolean) As Integer
    End Function

End Module
