Imports System.IO

''' <summary>
''' A folder of the file system, kept in the Tag of a folder tree node.
''' </summary>
Public Class ShellItem

    Private _Path As String

    Public Sub New(ByVal strPath As String)
        _Path = strPath
    End Sub

    Public Property Path() As String
        Get
            Return _Path
        End Get
        Set(ByVal Value As String)
            _Path = Value
        End Set
    End Property

    ''' <summary>
    ''' The folder's name. A drive root has no name and shows its path.
    ''' </summary>
    Public ReadOnly Property DisplayName() As String
        Get
            Dim strName As String = System.IO.Path.GetFileName(_Path)
            If strName = "" Then
                Return _Path
            End If
            Return strName
        End Get
    End Property

    ''' <summary>
    ''' The tree has no image list, so every folder gets the first index.
    ''' </summary>
    Public ReadOnly Property IconIndex() As Integer
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property IsFolder() As Boolean
        Get
            Return Directory.Exists(_Path)
        End Get
    End Property

    ''' <summary>
    ''' An unreadable folder has no subfolders.
    ''' </summary>
    Public ReadOnly Property HasSubFolder() As Boolean
        Get
            Try
                Return Directory.EnumerateDirectories(_Path).Any()
            Catch ex As Exception
                Return False
            End Try
        End Get
    End Property

    ''' <summary>
    ''' The subfolders sorted by name. An unreadable folder gives an empty list.
    ''' </summary>
    Public Function GetSubFolders() As ArrayList
        Dim colFolders As New ArrayList
        Dim strFolders() As String

        Try
            strFolders = Directory.GetDirectories(_Path)
        Catch ex As Exception
            Return colFolders
        End Try

        Array.Sort(strFolders, StringComparer.OrdinalIgnoreCase)
        For Each strFolder As String In strFolders
            colFolders.Add(New ShellItem(strFolder))
        Next
        Return colFolders
    End Function

End Class
