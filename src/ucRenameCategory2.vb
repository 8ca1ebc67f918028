' User control for choosing one rename operation and entering its parameters. Load fills the three
' combo boxes. Choosing an operation shows or hides, relabels and repositions the sub-kind inputs
' by its index, then resets every input to its default. The operation box is drawn gray while （なし）
' is selected and black otherwise, and turns black whenever its list drops down.
Imports System

Imports System.ComponentModel
Imports System.Drawing
Imports System.Data
Imports System.Windows.Forms


Public Class ucRenameCategory2
    ''' <summary>
    ''' Position of （なし）, which Load adds first to cbRenameKind; all the gray-text checks compare
    ''' against it.
    ''' </summary>
    Const NothingIndex As Integer = 0  'RENAME_PATTERN.vbの中身と一致すること

    ''' <summary>
    ''' The sub-kind lists must be filled before cbRenameKind.SelectedIndex is set. That assignment
    ''' raises SelectedIndexChanged, whose ResetSubKind sets both sub-kind SelectedIndex values to 0
    ''' and would throw on empty lists.
    ''' </summary>
    Private Sub ucRenameCategory2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '第一分類コンボボックスの設定
        cbSubKind1.Items.Add("前から")
        cbSubKind1.Items.Add("後から")
        cbSubKind1.SelectedIndex = 0

        '第二分類コンボボックスの設定
        cbSubKind2.Items.Add("大文字 → 小文字")
        cbSubKind2.Items.Add("小文字 → 大文字")
        cbSubKind2.Items.Add("半角 → 全角")
        cbSubKind2.Items.Add("全角 → 半角")
        cbSubKind2.Items.Add("ひらがな → カタカナ")
        cbSubKind2.Items.Add("カタカナ → ひらがな")
        cbSubKind2.SelectedIndex = 0

        '変換種類コンボボックスの設定（親フォームで呼んでもよいが）
        cbRenameKind.Items.Add("（なし）")
        cbRenameKind.Items.Add("挿入")
        cbRenameKind.Items.Add("削除")
        cbRenameKind.Items.Add("置換")
        cbRenameKind.Items.Add("変換")
        cbRenameKind.SelectedIndex = 0
    End Sub


    Private Sub cbRenameKind_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbRenameKind.DropDown
        cbRenameKind.ForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' Puts the gray back when focus leaves with （なし） still chosen, since opening the list turned
    ''' the text black.
    ''' </summary>
    Private Sub cbRenameKind_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cbRenameKind.Validating
        If cbRenameKind.SelectedIndex = NothingIndex Then
            cbRenameKind.ForeColor = Color.Gray
        Else
            cbRenameKind.ForeColor = Color.Black
        End If
    End Sub


    '変換種類コンボボックス
    Private Sub cbRenameKind_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbRenameKind.SelectedIndexChanged
        ' Operation index: 0 none, 1 insert, 2 delete, 3 replace, 4 convert. For example, index 2
        ' shows lblSubKind1, lblSubKind2, cbSubKind1, udSubKind1 and udSubKind2 and hides both
        ' text boxes, while index 3 shows only lblSubKind1 and the two text boxes.
        lblSubKind1.Visible = (cbRenameKind.SelectedIndex >= 1) And _
                              (cbRenameKind.SelectedIndex <= 4)
        lblSubKind2.Visible = (cbRenameKind.SelectedIndex = 2)
        cbSubKind1.Visible = (cbRenameKind.SelectedIndex >= 1) And _
                             (cbRenameKind.SelectedIndex <= 2)
        cbSubKind2.Visible = (cbRenameKind.SelectedIndex = 4)
        udSubKind1.Visible = (cbRenameKind.SelectedIndex >= 1) And _
                             (cbRenameKind.SelectedIndex <= 2)
        udSubKind2.Visible = (cbRenameKind.SelectedIndex = 2)
        txtSubKind1.Visible = (cbRenameKind.SelectedIndex = 3)
        txtSubKind2.Visible = (cbRenameKind.SelectedIndex = 1) Or _
                              (cbRenameKind.SelectedIndex = 3)
        ' lblSubKind1's text is set only for indexes 1 to 3; for index 4 it keeps whatever text it
        ' already had.
        If cbRenameKind.SelectedIndex = 1 Then
            lblSubKind1.Text = "文字目に"
        ElseIf cbRenameKind.SelectedIndex = 2 Then
            lblSubKind1.Text = "文字目の"
        ElseIf cbRenameKind.SelectedIndex = 3 Then
            lblSubKind1.Text = "→"
        End If
        ' Indexes 1 and 2 make txtSubKind2 a 72 by 19 box at (272, 8); replace gives it
        ' txtSubKind1's size at (240, 8).
        If cbRenameKind.SelectedIndex = 1 Or cbRenameKind.SelectedIndex = 2 Then
            txtSubKind2.Size = New Size(72, 19)
            txtSubKind2.Location = New Point(272, 8)
        ElseIf cbRenameKind.SelectedIndex = 3 Then
            txtSubKind2.Size = txtSubKind1.Size
            txtSubKind2.Location = New Point(240, 8)
        End If

        If cbRenameKind.SelectedIndex = NothingIndex Then
            cbRenameKind.ForeColor = Color.Gray
        Else
            cbRenameKind.ForeColor = Color.Black
        End If

        '前の選択が引き継がれるのを防ぐ
        ResetSubKind()
    End Sub

    ''' <summary>
    ''' Selects the whole displayed number so typing replaces it; the length comes from Value, so a
    ''' value of 12 selects 2 characters.
    ''' </summary>
    Private Sub udSubKind_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles udSubKind1.Enter, udSubKind2.Enter
        CType(sender, System.Windows.Forms.NumericUpDown).Select(0, _
            CType(sender, System.Windows.Forms.NumericUpDown).Value.ToString.Length)
    End Sub

    Private Sub txtSubKind_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSubKind1.Enter, txtSubKind2.Enter
        CType(sender, System.Windows.Forms.TextBox).Select(0, CType(sender, System.Windows.Forms.TextBox).Text.Length)
    End Sub

    ''' <summary>
    ''' Public, so a parent can also clear the inputs. Setting the up-downs to 1 requires 1 to lie
    ''' within their Minimum and Maximum.
    ''' </summary>
    Public Sub ResetSubKind()
        cbSubKind1.SelectedIndex = 0
        cbSubKind2.SelectedIndex = 0
        udSubKind1.Value = 1
        udSubKind2.Value = 1
        txtSubKind1.Text = ""
        txtSubKind2.Text = ""
    End Sub

End Class
