Imports System.IO

''' <summary>
''' The running program as VB6's App object gave it: its folder, its name and the date of its file.
''' A class with shared members rather than a module, so that a bare Path still means System.IO.Path.
''' </summary>
Public NotInheritable Class App

    Private Sub New()
    End Sub

    ' The program file: VELROREN.exe.
    Private Shared ReadOnly Property ExeFile As String
        Get
            Return GetType(App).Assembly.Location
        End Get
    End Property

    ''' <summary>Folder of the running program, without a closing separator.</summary>
    Public Shared ReadOnly Property Path As String
        Get
            Return System.IO.Path.GetDirectoryName(ExeFile)
        End Get
    End Property

    ''' <summary>The program's file name without its extension.</summary>
    Public Shared ReadOnly Property EXEName As String
        Get
            Return System.IO.Path.GetFileNameWithoutExtension(ExeFile)
        End Get
    End Property

    ''' <summary>The program file's last write time as text (yyyy/MM/dd HH:mm:ss).</summary>
    Public Shared ReadOnly Property UpdateDate As String
        Get
            Return Format(File.GetLastWriteTime(ExeFile), "yyyy/MM/dd HH:mm:ss")
        End Get
    End Property

End Class
