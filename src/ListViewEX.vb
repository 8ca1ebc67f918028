''' <summary>
''' The file list in Details view. Its columns are the file name, the check flag (header "1" is the
''' select-all state), the new name, then the columns that Settings shows. lvFile_ColumnClick matches
''' the header texts, and ListViewItemEX adds its sub-items in the same order.
''' </summary>
Public Class ListViewEX
    Inherits ListView

    Public Sub New()
        Me.View = System.Windows.Forms.View.Details
        Me.FullRowSelect = True

        Me.Columns.Add("名前", 200)
        Me.Columns.Add("1", 24)
        Me.Columns.Add("リネーム後の名前", 200)
        If Settings.Instance.ShowSize Then Me.Columns.Add("サイズ", 80, HorizontalAlignment.Right)
        If Settings.Instance.ShowType Then Me.Columns.Add("種類", 120)
        If Settings.Instance.ShowImageSize Then Me.Columns.Add("画像サイズ", 90)
        If Settings.Instance.ShowTakeTime Then Me.Columns.Add("撮影日時", 130)
        If Settings.Instance.ShowUpdateTime Then Me.Columns.Add("更新日時", 130)
        If Settings.Instance.ShowCreateTime Then Me.Columns.Add("作成日時", 130)
    End Sub

End Class
