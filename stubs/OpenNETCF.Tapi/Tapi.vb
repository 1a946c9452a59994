' Stand-in for OpenNETCF.Tapi, the phone's telephony API. This machine has no telephony: the
' stand-in opens no device and hands out a line with a zero handle, so the device query that
' Engine makes with it fails and settingsFile falls back to its generic device id.

Public Enum LINEMEDIAMODE
    INTERACTIVEVOICE = &H4
End Enum

Public Enum LINECALLPRIVILEGE
    MONITOR = &H2
End Enum

Public Class Tapi
    Public Sub Initialize()
    End Sub

    Public Function CreateLine(ByVal deviceID As Integer, ByVal mediaMode As LINEMEDIAMODE, ByVal privilege As LINECALLPRIVILEGE) As Line
        Return New Line()
    End Function

    Public Sub Shutdown()
    End Sub
End Class

Public Class Line
    Implements IDisposable

    Public ReadOnly hLine As IntPtr = IntPtr.Zero

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class
