' Stand-in for the disk-number component VBHDisk.dll (a COM component that reads the hard
' disk's serial number on Windows). It is a device stand-in: it returns this machine's own
' identifier, read from /etc/machine-id.
Imports System.IO

Public Class HardDiskNumberClass
    Public Function getHardDiskNumber() As String
        Return File.ReadAllText("/etc/machine-id").Trim()
    End Function
End Class
