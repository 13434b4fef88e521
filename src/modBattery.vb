Imports Microsoft.WindowsCE.Forms
Imports System.Runtime.InteropServices

''' <summary>
''' Declares the native power-status calls in CoreDll.dll and the structures they fill, so callers
''' can read the state of the AC line and of the main and backup batteries. Each structure's field
''' order and types must match the native layout, since sequential marshalling copies fields in
''' declaration order.
''' </summary>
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

    ''' <summary>
    ''' Each group of four single bytes comes before a pair of Integers, so every Integer starts on
    ''' a four-byte boundary. BatteryLifeTime sits at offset 4 and BackupBatteryLifeTime at offset
    ''' 16, giving 24 bytes in all.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Public Structure SYSTEM_POWER_STATUS_EX
        Public ACLineStatus As Byte
        Public BatteryFlag As Byte
        Public BatteryLifePercent As Byte
        Public Reserved1 As Byte
        Public BatteryLifeTime As Integer
        Public BatteryFullLifeTime As Integer
        Public Reserved2 As Byte
        Public BackupBatteryFlag As Byte
        Public BackupBatteryLifePercent As Byte
        Public Reserved3 As Byte
        Public BackupBatteryLifeTime As Integer
        Public BackupBatteryFullLifeTime As Integer
    End Structure

    ''' <summary>
    ''' The first 24 bytes match SYSTEM_POWER_STATUS_EX, seven Integers follow from offset 24, and
    ''' the closing byte sits at offset 52.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Public Structure SYSTEM_POWER_STATUS_EX2
        Public ACLineStatus As Byte
        Public BatteryFlag As Byte
        Public BatteryLifePercent As Byte
        Public Reserved1 As Byte
        Public BatteryLifeTime As Integer
        Public BatteryFullLifeTime As Integer
        Public Reserved2 As Byte
        Public BackupBatteryFlag As Byte
        Public BackupBatteryLifePercent As Byte
        Public Reserved3 As Byte
        Public BackupBatteryLifeTime As Integer
        Public BackupBatteryFullLifeTime As Integer
        Public BatteryVoltage As Integer
        Public BatteryCurrent As Integer
        Public BatteryAverageCurrent As Integer
        Public BatteryAverageInterval As Integer
        Public BatterymAHourConsumed As Integer
        Public BatteryTemperature As Integer
        Public BackupBatteryVoltage As Integer
        Public BatteryChemistry As Byte
    End Structure

End Module
