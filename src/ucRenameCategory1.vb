Public Class ucRenameCategory1

    ''' <summary>
    ''' Position of the "none" item in cbRenameKind. That item is shown in grey while it is
    ''' selected.
    ''' </summary>
    Private Const NothingIndex As Integer = 0

    Private Sub ucRenameCategory1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '********************************************************************************
        '*　機能　：初期化処理
        '*　戻り値：
        '*引き数　：ByVal sender As System.Object：発生元
        '*　　　　：ByVal e As System.EventArgs　：イベント情報
        '*特記事項：
        '********************************************************************************
        Dim newItemWord As String = "年月日時分秒"

        'DateTime型の項目を選択した時のフォーマット形式を設定
        cbSubKind.Items.Add(newItemWord) 'フォーマットの一つ目
        newItemWord = "年月日時分"
        cbSubKind.Items.Add(newItemWord) 'フォーマットの二つ目
        newItemWord = "年月日時"
        cbSubKind.Items.Add(newItemWord) 'フォーマットの三つ目
        newItemWord = "年月日"
        cbSubKind.Items.Add(newItemWord) 'フォーマットの四つ目
        newItemWord = "年月"
        cbSubKind.Items.Add(newItemWord) 'フォーマットの五つ目
        newItemWord = "年"
        cbSubKind.Items.Add(newItemWord) 'フォーマットの六つ目
        cbSubKind.SelectedIndex = 0

        'リネーム分類のコンボボックスに内容を設定
        newItemWord = "（なし）"
        ' The order of these items is fixed by the index checks in SelectedIndexChanged: 0 none, 1
        ' counter, 2 to 4 dates, 5 text. Inserting or moving an item shifts every check after it.
        cbRenameKind.Items.Add(newItemWord)
        newItemWord = "連番"
        cbRenameKind.Items.Add(newItemWord)
        newItemWord = "作成日時"
        cbRenameKind.Items.Add(newItemWord)
        newItemWord = "更新日時"
        cbRenameKind.Items.Add(newItemWord)
        newItemWord = "撮影日時"
        cbRenameKind.Items.Add(newItemWord)
        newItemWord = "文字列"
        cbRenameKind.Items.Add(newItemWord)
        newItemWord = "ファイル名"
        cbRenameKind.Items.Add(newItemWord)
        newItemWord = "フォルダ名"
        cbRenameKind.Items.Add(newItemWord)
        ' Setting the index raises SelectedIndexChanged, which hides the overlapping sub-controls
        ' and calls ResetSubKind. cbSubKind must already hold its formats here, or ResetSubKind's
        ' SelectedIndex = 0 would throw on an empty list.
        cbRenameKind.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' ForeColor also colours the open list, so every item shows black while it is dropped down.
    ''' Validating turns it grey again if none is still chosen when focus leaves.
    ''' </summary>
    Private Sub cbRenameKind_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbRenameKind.DropDown
        '********************************************************************************
        '*　機能　：分類名一覧が表示された時の処理
        '*　戻り値：
        '*引き数　：ByVal sender As System.Object：発生元
        '*　　　　：ByVal e As System.EventArgs　：イベント情報
        '*特記事項：
        '********************************************************************************
        cbRenameKind.ForeColor = Color.Black
    End Sub

    Private Sub cbRenameKind_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cbRenameKind.Validating
        '********************************************************************************
        '*　機能　：分類名の一覧で選択された時の処理
        '*　戻り値：
        '*引き数　：ByVal sender As System.Object：発生元
        '*　　　　：ByVal e As System.EventArgs　：イベント情報
        '*特記事項：
        '********************************************************************************
        If cbRenameKind.SelectedIndex = NothingIndex Then
            cbRenameKind.ForeColor = Color.Gray
        Else
            cbRenameKind.ForeColor = Color.Black
        End If
    End Sub

    Private Sub cbRenameKind_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbRenameKind.SelectedIndexChanged
        '********************************************************************************
        '*　機能　：分類名の一覧で選択された時の処理
        '*　戻り値：
        '*引き数　：ByVal sender As System.Object：発生元
        '*　　　　：ByVal e As System.EventArgs　：イベント情報
        '*特記事項：
        '********************************************************************************

        '上位区分によってコントロールを表示、非表示に設定する
        Me.lblSubKind1.Visible = (Me.cbRenameKind.SelectedIndex = 1)        '連番の時のみ表示
        ' cbSubKind, txtSubKind and the counter controls sit on the same spot, so at most one
        ' group may be visible. For file name and folder name (6, 7) all stay hidden.
        Me.udSubKind1.Visible = (Me.cbRenameKind.SelectedIndex = 1)
        Me.lblSubKind2.Visible = (Me.cbRenameKind.SelectedIndex = 1)
        Me.udSubKind2.Visible = (Me.cbRenameKind.SelectedIndex = 1)
        Me.cbSubKind.Visible = (Me.cbRenameKind.SelectedIndex >= 2) _
                                                     And (Me.cbRenameKind.SelectedIndex <= 4) '日付の時のみ表示
        Me.txtSubKind.Visible = (Me.cbRenameKind.SelectedIndex = 5)     '文字列の時のみ表示

        'ハイライト演出
        If cbRenameKind.SelectedIndex = NothingIndex Then
            cbRenameKind.ForeColor = Color.Gray
        Else
            cbRenameKind.ForeColor = Color.Black
        End If

        '下位メニューのコントロールを初期化
        ResetSubKind()
    End Sub

    ''' <summary>
    ''' This handles udSubKind1 only. Selecting the whole value lets typing replace it; a value of
    ''' 12 selects 2 characters.
    ''' </summary>
    Private Sub udSubKind_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udSubKind1.Enter
        '********************************************************************************
        '*　機能　：フォーカスがある時の処理
        '*　戻り値：
        '*引き数　：ByVal sender As System.Object：発生元
        '*　　　　：ByVal e As System.EventArgs　：イベント情報
        '*特記事項：
        '********************************************************************************
        udSubKind1.Select(0, udSubKind1.Value.ToString.Length)     '文字列を選択状態にする
    End Sub

    Private Sub udSubKind2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udSubKind2.Enter
        '********************************************************************************
        '*　機能　：フォーカスがある時の処理
        '*　戻り値：
        '*引き数　：ByVal sender As System.Object：発生元
        '*　　　　：ByVal e As System.EventArgs　：イベント情報
        '*特記事項：
        '********************************************************************************
        udSubKind2.Select(0, udSubKind2.Value.ToString.Length)     '文字列を選択状態にする
    End Sub

    Private Sub txtSubKind_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSubKind.Enter
        '********************************************************************************
        '*　機能　：フォーカスがある時の処理
        '*　戻り値：
        '*引き数　：ByVal sender As System.Object：発生元
        '*　　　　：ByVal e As System.EventArgs　：イベント情報
        '*特記事項：
        '********************************************************************************
        txtSubKind.Select(0, txtSubKind.Text.Length)     '文字列を選択状態にする
    End Sub

    ''' <summary>
    ''' This runs on every kind change, so switching kind drops the earlier digits, start, format
    ''' and text. The value 1 is the minimum of both spinners.
    ''' </summary>
    Public Sub ResetSubKind()
        '********************************************************************************
        '*　機能　：下位分類を初期化する
        '*　戻り値：
        '*引き数　：なし
        '*特記事項：
        '********************************************************************************
        udSubKind1.Value = 1
        udSubKind2.Value = 1
        cbSubKind.SelectedIndex = 0
        txtSubKind.Text = ""
    End Sub

End Class
