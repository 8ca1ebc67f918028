' Shows a fixed-size modal window describing one path. The constructor only lays out a label and
' an OK button. ShowDialog(path) fills the label first and then opens the window. Name and
' attributes come from a FileSystemInfo, while size and times come from helpers that are given the
' path itself.
Imports System.IO

''' <summary>
''' A small modal window listing a file's or folder's name, folder, size, times and attributes.
''' </summary>
Public Class PropertiesDialog
    Inherits Form

    Private lblProperty As New Label
    Private btnOK As New Button

    Public Sub New()
        Me.Text = "プロパティ"
        Me.ClientSize = New Size(400, 170)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent

        lblProperty.Location = New Point(16, 16)
        lblProperty.Size = New Size(368, 112)
        btnOK.Text = "OK"
        btnOK.DialogResult = DialogResult.OK
        btnOK.Location = New Point(296, 136)
        btnOK.Size = New Size(88, 24)
        ' Enter presses OK, and OK's DialogResult closes the dialog with OK.
        Me.AcceptButton = btnOK
        Me.Controls.Add(lblProperty)
        Me.Controls.Add(btnOK)
    End Sub

    Public Overloads Function ShowDialog(ByVal strPath As String) As DialogResult
        Dim fsiItem As FileSystemInfo

        ' Any path that is not an existing folder goes to FileInfo, so both kinds share
        ' FileSystemInfo's Name and Attributes below.
        If Directory.Exists(strPath) Then
            fsiItem = New DirectoryInfo(strPath)
        Else
            fsiItem = New FileInfo(strPath)
        End If

        lblProperty.Text = "名前 : " & fsiItem.Name & vbCrLf & _
                           "場所 : " & Path.GetDirectoryName(strPath) & vbCrLf & _
                           "サイズ : " & GetFileSize(strPath) & vbCrLf & _
                           "作成日時 : " & GetFileCreationTime(strPath).ToString() & vbCrLf & _
                           "更新日時 : " & GetFileLastWriteTime(strPath).ToString() & vbCrLf & _
                           "属性 : " & fsiItem.Attributes.ToString()
        ' The label text is set before the base ShowDialog, which blocks until the window closes.
        Return Me.ShowDialog()
    End Function

End Class
