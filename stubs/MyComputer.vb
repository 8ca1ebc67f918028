Imports VbFileSystem = Microsoft.VisualBasic.FileIO.FileSystem

Namespace My

    ''' <summary>
    ''' Stand-in for the Visual Basic runtime's My.Computer.FileSystem. Under Mono the runtime's proxy
    ''' sends CopyFile and DeleteFile with dialog options to the directory methods, which fail for a
    ''' file. This FileSystem shadows the proxy with just the members the program calls, each handing
    ''' on to the shared method of the same form in Microsoft.VisualBasic.FileIO.FileSystem.
    ''' </summary>
    Partial Friend Class MyComputer

        Private ReadOnly _FileSystem As New FileSystemStandIn()

        Public Shadows ReadOnly Property FileSystem() As FileSystemStandIn
            Get
                Return _FileSystem
            End Get
        End Property

        Friend NotInheritable Class FileSystemStandIn

            Public Sub CopyFile(ByVal sourceFileName As String, ByVal destinationFileName As String, ByVal showUI As FileIO.UIOption, ByVal onUserCancel As FileIO.UICancelOption)
                VbFileSystem.CopyFile(sourceFileName, destinationFileName, showUI, onUserCancel)
            End Sub

            Public Sub MoveFile(ByVal sourceFileName As String, ByVal destinationFileName As String)
                VbFileSystem.MoveFile(sourceFileName, destinationFileName)
            End Sub

            Public Sub MoveFile(ByVal sourceFileName As String, ByVal destinationFileName As String, ByVal overwrite As Boolean)
                VbFileSystem.MoveFile(sourceFileName, destinationFileName, overwrite)
            End Sub

            Public Sub MoveFile(ByVal sourceFileName As String, ByVal destinationFileName As String, ByVal showUI As FileIO.UIOption, ByVal onUserCancel As FileIO.UICancelOption)
                VbFileSystem.MoveFile(sourceFileName, destinationFileName, showUI, onUserCancel)
            End Sub

            Public Sub DeleteFile(ByVal file As String)
                VbFileSystem.DeleteFile(file)
            End Sub

            Public Sub DeleteFile(ByVal file As String, ByVal showUI As FileIO.UIOption, ByVal recycle As FileIO.RecycleOption)
                VbFileSystem.DeleteFile(file, showUI, recycle)
            End Sub

            Public Sub MoveDirectory(ByVal sourceDirectoryName As String, ByVal destinationDirectoryName As String)
                VbFileSystem.MoveDirectory(sourceDirectoryName, destinationDirectoryName)
            End Sub

            Public Sub DeleteDirectory(ByVal directory As String, ByVal onDirectoryNotEmpty As FileIO.DeleteDirectoryOption)
                VbFileSystem.DeleteDirectory(directory, onDirectoryNotEmpty)
            End Sub

        End Class

    End Class

End Namespace
