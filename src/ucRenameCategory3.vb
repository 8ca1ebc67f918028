' User control whose one combo box offers （なし） followed by the names of the saved rename pattern
' files, showing its text in gray while （なし） is chosen.
Imports System

Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms


Public Class ucRenameCategory3
    Const NothingIndex As Integer = 0  'RENAME_PATTERN.vbの中身と一致すること


    Private Sub ucRenameCategory3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cbRenameKind.Items.Add("（なし）")
        ' An empty name makes GetRenamePatternPath return the RenamePattern folder itself, and
        ' GetFiles throws if that folder does not exist. Names are listed without their .dat
        ' extension, so index n above 0 is the nth file found.
        Dim strFilePathList() As String = IO.Directory.GetFiles(RenamePattern.GetRenamePatternPath(""), "*.dat")
        For Each strFilePath As String In strFilePathList
            cbRenameKind.Items.Add(IO.Path.GetFileNameWithoutExtension(strFilePath))
        Next
        cbRenameKind.SelectedIndex = 0
    End Sub

    '変換種類コンボボックス
    Private Sub cbRenameKind_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbRenameKind.DropDown
        cbRenameKind.ForeColor = Color.Black
    End Sub

    Private Sub cbRenameKind_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cbRenameKind.Validating
        If cbRenameKind.SelectedIndex = NothingIndex Then
            cbRenameKind.ForeColor = Color.Gray
        Else
            cbRenameKind.ForeColor = Color.Black
        End If
    End Sub


    ''' <summary>
    ''' Applies the same coloring rule as Validating, but immediately on every selection, including
    ''' the initial one that Load sets.
    ''' </summary>
    Private Sub cbRenameKind_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbRenameKind.SelectedIndexChanged
        If cbRenameKind.SelectedIndex = NothingIndex Then
            cbRenameKind.ForeColor = Color.Gray
        Else
            cbRenameKind.ForeColor = Color.Black
        End If
    End Sub

End Class
