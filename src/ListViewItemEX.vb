Imports System.Runtime.InteropServices

''' <summary>
''' One file of the file list. The sub-items follow the columns of ListViewEX: the check flag, the
''' new name (filled by SetRenameFileName), then the columns that Settings shows.
''' </summary>
Public Class ListViewItemEX
    Inherits ListViewItem

    Private _Path As String

    Public Sub New(ByVal strFolder As String, ByVal strFileName As String, ByVal strCheck As String)
        MyBase.New(strFileName)
        _Path = System.IO.Path.Combine(strFolder, strFileName)

        ' SetRenameFileName colours the new name alone.
        Me.UseItemStyleForSubItems = False
        Me.SubItems.Add(strCheck)
        Me.SubItems.Add("")
        If Settings.Instance.ShowSize Then Me.SubItems.Add(GetFileSize(_Path))
        If Settings.Instance.ShowType Then Me.SubItems.Add(GetTypeName(_Path))
        If Settings.Instance.ShowImageSize Then Me.SubItems.Add(GetImageSize(_Path))
        If Settings.Instance.ShowTakeTime Then
            Dim dtTake As Date = GetFileTakeTime(_Path)
            If dtTake = Date.MinValue Then
                Me.SubItems.Add("")
            Else
                Me.SubItems.Add(dtTake.ToString())
            End If
        End If
        If Settings.Instance.ShowUpdateTime Then Me.SubItems.Add(GetFileLastWriteTime(_Path).ToString())
        If Settings.Instance.ShowCreateTime Then Me.SubItems.Add(GetFileCreationTime(_Path).ToString())
    End Sub

    Public ReadOnly Property Path() As String
        Get
            Return _Path
        End Get
    End Property

    Private Shared Function GetTypeName(ByVal strPath As String) As String
        Dim shellinfo As New SHFILEINFO
        SHGetFileInfo(strPath, FILE_ATTRIBUTE_NORMAL, shellinfo, Marshal.SizeOf(shellinfo), SHGFI_TYPENAME Or SHGFI_USEFILEATTRIBUTES)
        Return shellinfo.szTypeName
    End Function

End Class
