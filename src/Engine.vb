Imports OpenNETCF.Tapi
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Public Class Engine

    Public Declare Function lineGetGeneralInfo Lib "cellcore.dll" (ByVal hLine As IntPtr, _
    ByVal lpLineGeneralInfo As Byte()) As Integer

    Public Structure GeneralInfo
        Public Model As String
        Public SerialNumber As String
    End Structure

    Public Function getGeneralInfo() As GeneralInfo

        Dim sysInfo As New Tapi()
        sysInfo.Initialize()

        Dim line As Line = Nothing
        Try
            line = sysInfo.CreateLine(0, _
            LINEMEDIAMODE.INTERACTIVEVOICE, LINECALLPRIVILEGE.MONITOR)
            Return getGeneralInfo(line)
        Catch ex As Exception
            ' Any failure, including the overload's Win32Exception, is replaced here, so its error
            ' code is lost.
            Throw New Exception("could not get device id")
        Finally
            If line IsNot Nothing Then line.Dispose()
            sysInfo.Shutdown()
        End Try

    End Function

    Private Function getGeneralInfo(ByVal l As Line) As GeneralInfo
        Dim gi As New GeneralInfo()
        ' buffer(512) declares 513 bytes; the first four tell the call its size is 512.
        Dim buffer(512) As Byte
        System.BitConverter.GetBytes(512).CopyTo(buffer, 0)
        If lineGetGeneralInfo(l.hLine, buffer) <> 0 Then
            Throw New Win32Exception(Marshal.GetLastWin32Error(), _
            "TAPI Error: " & Marshal.GetLastWin32Error().ToString("X"))
        End If

        ' Each string is located by a byte length and an offset from the buffer start, read as
        ' 32-bit integers at bytes 20/24, and 36/40 for the serial below.
        Dim modelLen As Integer = _
        System.BitConverter.ToInt32(buffer, 20)
        Dim modelOffset As Integer = _
        System.BitConverter.ToInt32(buffer, 24)
        gi.Model = Text.Encoding.Unicode.GetString(buffer, _
        modelOffset, modelLen)
        gi.Model = gi.Model.Substring(0, gi.Model.IndexOf(ChrW(0)))


        Dim serialLen As Integer = _
        System.BitConverter.ToInt32(buffer, 36)
        Dim serialOffset As Integer = _
        System.BitConverter.ToInt32(buffer, 40)
        gi.SerialNumber = Text.Encoding.Unicode.GetString(buffer, _
        serialOffset, serialLen)
        gi.SerialNumber = gi.SerialNumber.Substring(0, _
        gi.SerialNumber.IndexOf(ChrW(0)))

        Return gi
    End Function

End Class
