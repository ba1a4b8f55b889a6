' Stand-in for the Scripting runtime (Scripting.FileSystemObject, a COM component that this
' machine cannot have). It holds only the members the library calls and does the file work
' through System.IO.
Imports System.IO

Public Class FileSystemObject
    Public Function FileExists(ByVal FileSpec As String) As Boolean
        Return File.Exists(FileSpec)
    End Function

    ''' <summary>
    ''' Creates the file and returns a stream that writes to it; an existing file is replaced
    ''' when Overwrite is True and raises an error otherwise.
    ''' </summary>
    Public Function CreateTextFile(ByVal FileName As String, Optional ByVal Overwrite As Boolean = True) As TextStream
        Return New TextStream(New StreamWriter(New FileStream(FileName, If(Overwrite, FileMode.Create, FileMode.CreateNew))))
    End Function
End Class

''' <summary>
''' The creatable class behind FileSystemObject, as the component's interop assembly names it.
''' </summary>
Public Class FileSystemObjectClass
    Inherits FileSystemObject
End Class

Public Class TextStream
    Private ReadOnly Writer As StreamWriter

    Friend Sub New(ByVal Writer As StreamWriter)
        Me.Writer = Writer
    End Sub

    Public Sub WriteLine(Optional ByVal Text As String = "")
        Writer.WriteLine(Text)
    End Sub

    Public Sub Close()
        Writer.Close()
    End Sub
End Class
