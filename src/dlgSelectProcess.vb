' Shows a file's folder, current name and proposed new name next to its shell icon, and asks the
' user to pick one of four processing options by radio button. The constructor fills the text
' boxes and preselects an option. The Load handler fetches the icon for the combined path, and OK
' closes the dialog only once an option is checked.
Imports System.Runtime.InteropServices

Public Class dlgSelectProcess
    Private Declare Function SHGetFileInfo Lib "shell32.dll" Alias "SHGetFileInfo" _
    (ByVal pszPath As String, ByVal dwFileAttributes As Integer, _
    ByRef psfi As SHFILEINFO, ByVal cbFileInfo As Integer, ByVal uFlags As Integer) As IntPtr
    ''' <summary>
    ''' The field order and the fixed 260- and 80-character buffers follow the native SHFILEINFO
    ''' layout, so Marshal.SizeOf gives the cbFileInfo value the call expects.
    ''' </summary>
    Private Structure SHFILEINFO
        Public hIcon As IntPtr ' : icon
        Public iIcon As IntPtr ' : icIndex
        Public dwAttributes As Integer ' : SFGAO_ flags
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> Public szDisplayName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> Public szTypeName As String
    End Structure
    'フラグ定数
    Private Const SHGFI_ICON As Integer = &H100 ' : get icon
    Private Const SHGFI_LARGEICON As Integer = &H0 ' : get large icon
    Private Const SHGFI_SMALLICON As Integer = &H1 ' : get small icon
    Private Const SHGFI_USEFILEATTRIBUTES As Integer = &H10
    Private Const FILE_ATTRIBUTE_NORMAL As Integer = &H80
    Private Const SHGFI_TYPENAME As Integer = &H400 ' : get type name

    Public Sub New(ByVal strPath As String, ByVal strOldName As String, ByVal strNewName As String, ByVal intProcessIndex As Integer)
        InitializeComponent()
        'パラメータ設定
        Me.txtFolder.Text = strPath
        Me.txtFileName.Text = strOldName
        Me.txtRenameName.Text = strNewName
        ' Only values 1 to 4 preselect an option; any other value leaves all four unchecked, so
        ' the user must pick one before OK closes the dialog.
        If intProcessIndex = 1 Then
            Me.rbSelectProcess1.Checked = True
        ElseIf intProcessIndex = 2 Then
            Me.rbSelectProcess2.Checked = True
        ElseIf intProcessIndex = 3 Then
            Me.rbSelectProcess3.Checked = True
        ElseIf intProcessIndex = 4 Then
            Me.rbSelectProcess4.Checked = True
        End If
    End Sub

    Private Sub dlgSelectProcess_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim TypeInfo As SHFILEINFO = New SHFILEINFO()
        Dim strBuf As String
        ' Without SHGFI_USEFILEATTRIBUTES the shell looks at the actual file at this path, and
        ' without SHGFI_SMALLICON it returns the large icon.
        strBuf = System.IO.Path.Combine(txtFolder.Text, txtFileName.Text)
        SHGetFileInfo(strBuf, _
         0, _
         TypeInfo, _
         Marshal.SizeOf(TypeInfo), _
         SHGFI_ICON)

        ' A failed call leaves no icon. The bitmap is a copy, so the icon and its handle are freed.
        If TypeInfo.hIcon <> IntPtr.Zero Then
            Using icoFile As Icon = System.Drawing.Icon.FromHandle(TypeInfo.hIcon)
                Me.pbFileIcon.Image = icoFile.ToBitmap()
            End Using
            DestroyIcon(TypeInfo.hIcon.ToInt32())
        End If

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Or evaluates all four checks. When none is checked, an error message appears and the
        ' dialog stays open.
        If Not (Me.rbSelectProcess1.Checked Or Me.rbSelectProcess2.Checked Or Me.rbSelectProcess3.Checked Or Me.rbSelectProcess4.Checked) Then
            MessageBox.Show("適用する処理を選択してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Me.Close()
        End If
    End Sub

End Class
