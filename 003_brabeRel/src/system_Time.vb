''' <summary>
''' Declares the Win32 SYSTEMTIME layout and the CoreDll imports that read and set the device clock.
''' </summary>
Module system_Time
    ''' <summary>
    ''' Eight 16-bit fields in this exact order, matching the native structure passed by reference.
    ''' </summary>
    Public Structure SYSTEMTIME
        Public wYear As UInt16
        Public wMonth As UInt16
        Public wDayOfWeek As UInt16
        Public wDay As UInt16
        Public wHour As UInt16
        Public wMinute As UInt16
        Public wSecond As UInt16
        Public wMilliseconds As UInt16
    End Structure

    Public Declare Function GetSystemTime Lib "CoreDll.dll" (ByRef lpSystemTime As SYSTEMTIME) As UInteger
    ''' <summary>
    ''' Expects UTC values.
    ''' </summary>
    Public Declare Function SetSystemTime Lib "CoreDll.dll" (ByRef lpSystemTime As SYSTEMTIME) As UInteger
End Module
