Imports System.Management

''' <summary>
''' Reads the operating system's values through WMI (Win32_OperatingSystem).
''' </summary>
Public Class clsWMI
    Public ReadOnly Property WindowsDirectory() As String
        Get
            For Each os As ManagementObject In New ManagementObjectSearcher("SELECT WindowsDirectory FROM Win32_OperatingSystem").Get()
                Return CStr(os("WindowsDirectory"))
            Next
            Return ""
        End Get
    End Property
End Class
