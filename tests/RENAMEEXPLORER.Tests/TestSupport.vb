Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The main window as the tests start it: behind the licence check, whose Shown event is not raised.
''' </summary>
Friend Class TestMain
    Inherits frmMain

    Protected Overrides Sub OnShown(ByVal e As EventArgs)
    End Sub

    Friend ReadOnly Property FileList() As ListViewEX
        Get
            Return scView1.Panel2.Controls.OfType(Of ListViewEX)().First()
        End Get
    End Property
End Class

Friend Module TestSupport

    ''' <summary>
    ''' A new main window. Unless keepData, it starts from default settings with no saved patterns,
    ''' logs or test folders; setup runs before the window loads. A box that the first folder's
    ''' listing shows at load is closed.
    ''' </summary>
    Friend Function NewMain(Optional ByVal keepData As Boolean = False, Optional ByVal setup As Action = Nothing) As TestMain
        If Not keepData Then
            Settings.Instance = Nothing
            Dim strPatterns As String = RenamePattern.GetRenamePatternPath("")
            If Directory.Exists(strPatterns) Then Directory.Delete(Path.GetDirectoryName(strPatterns.TrimEnd("/"c)), True)
            Directory.CreateDirectory(strPatterns)
            For Each strFolder As String In Directory.GetDirectories(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "RETest*")
                Directory.Delete(strFolder, True)
            Next
        End If
        If setup IsNot Nothing Then setup()
        Dim f As New TestMain()
        WithDialogs(Sub() f.Show())
        Return f
    End Function

    ''' <summary>
    ''' A new folder under the home folder, where CheckEditFolder allows changes, holding files whose
    ''' text is their name.
    ''' </summary>
    Friend Function NewFolder(ParamArray files() As String) As String
        Dim strPath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "RETest" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Directory.CreateDirectory(strPath)
        For Each strFile As String In files
            File.WriteAllText(Path.Combine(strPath, strFile), strFile)
        Next
        Return strPath
    End Function

    ''' <summary>
    ''' Expands the tree from its root down to strPath and selects that folder.
    ''' </summary>
    Friend Function SelectFolder(ByVal f As frmMain, ByVal strPath As String) As TreeNode
        Dim node As TreeNode = f.tvFolder.Nodes(0)
        Do While CType(node.Tag, ShellItem).Path <> strPath
            node.Collapse()
            node.Expand()
            node = node.Nodes.Cast(Of TreeNode)().First(Function(n) strPath = CType(n.Tag, ShellItem).Path OrElse strPath.StartsWith(CType(n.Tag, ShellItem).Path & "/"))
        Loop
        f.tvFolder.SelectedNode = Nothing
        f.tvFolder.SelectedNode = node
        Return node
    End Function

    ''' <summary>
    ''' Runs act with a desktop opener (xdg-open) on the PATH that writes what it is given to
    ''' strRecord, and waits for it.
    ''' </summary>
    Friend Sub OpenWithRecorder(ByVal strRecord As String, ByVal act As Action)
        Dim strBin As String = strRecord & ".bin"
        Directory.CreateDirectory(strBin)
        File.WriteAllText(Path.Combine(strBin, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" > """ & strRecord & """" & vbLf)
        Diagnostics.Process.Start("chmod", "+x " & Path.Combine(strBin, "xdg-open")).WaitForExit()
        Dim strPath As String = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", strBin & ":" & strPath)
        Try
            act()
            For i As Integer = 1 To 100
                If File.Exists(strRecord) AndAlso File.ReadAllText(strRecord) <> "" Then Exit For
                Threading.Thread.Sleep(100)
            Next
        Finally
            Environment.SetEnvironmentVariable("PATH", strPath)
        End Try
    End Sub

    Friend Function Names(ByVal lv As ListView, Optional ByVal column As Integer = 0) As String()
        Return lv.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(column).Text).ToArray()
    End Function

    ''' <summary>
    ''' Calls a protected On... method, as a user's click or key would.
    ''' </summary>
    Friend Sub Raise(ByVal target As Object, ByVal strMethod As String, ByVal e As EventArgs)
        target.GetType().GetMethod(strMethod, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, New Type() {e.GetType()}, Nothing).Invoke(target, New Object() {e})
    End Sub

    ''' <summary>
    ''' Saves a pattern file as dlgRenameSetup does. Each step is {kind, sub-value 1, 2, 3}.
    ''' </summary>
    Friend Sub SavePattern(ByVal strName As String, ByVal category As Integer, ByVal ParamArray steps()() As String)
        RenamePattern.Instance = New RenamePattern()
        RenamePattern.Instance.RenameCategory = category
        For i As Integer = 0 To steps.Length - 1
            RenamePattern.Instance(i) = CInt(steps(i)(0))
            RenamePattern.Instance.RenameKindSubKind1(i) = steps(i).ElementAtOrDefault(1)
            RenamePattern.Instance.RenameKindSubKind2(i) = steps(i).ElementAtOrDefault(2)
            RenamePattern.Instance.RenameKindSubKind3(i) = steps(i).ElementAtOrDefault(3)
        Next
        RenamePattern.SaveToBinaryFile(strName & ".dat")
    End Sub

    ''' <summary>
    ''' The title of a dialog, or the message of a MessageBox.
    ''' </summary>
    Friend Function TextOf(ByVal f As Form) As String
        Dim fi As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
        If fi Is Nothing Then Return f.Text
        Return CStr(fi.GetValue(f))
    End Function

    ''' <summary>
    ''' Runs act. Each modal dialog that opens meanwhile is handed, in turn, to the next answer, or
    ''' closed when none is left. Returns the texts of the dialogs seen, in order; a failure inside
    ''' an answer is thrown after act.
    ''' </summary>
    Friend Function WithDialogs(ByVal act As Action, ByVal ParamArray answers() As Action(Of Form)) As List(Of String)
        Dim seen As New List(Of String)
        Dim known As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form)())
        Dim queue As New Queue(Of Action(Of Form))(answers)
        Dim failure As Exception = Nothing
        Dim t As New Timer()
        t.Interval = 50
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                   If known.Contains(f) OrElse Not f.Visible OrElse Not f.Modal Then Continue For
                                   known.Add(f)
                                   seen.Add(TextOf(f))
                                   Dim answer As Action(Of Form) = If(queue.Count > 0, queue.Dequeue(), Sub(d) d.Close())
                                   f.BeginInvoke(Sub()
                                                     Try
                                                         answer(f)
                                                     Catch ex As Exception
                                                         failure = New Exception("Answer to '" & TextOf(f) & "': " & ex.Message, ex)
                                                         f.Close()
                                                     End Try
                                                 End Sub)
                               Next
                           End Sub
        t.Start()
        Try
            act()
        Finally
            t.Dispose()
        End Try
        If failure IsNot Nothing Then Throw failure
        Return seen
    End Function

    Friend Sub ClickCheckCell(ByVal f As TestMain, ByVal row As Integer)
        Dim cell As Rectangle = f.FileList.Items(row).SubItems(1).Bounds
        Raise(f.FileList, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, cell.X + 2, cell.Y + 2, 0))
    End Sub

    Friend Sub ChoosePattern(ByVal f As TestMain, ByVal strName As String)
        Dim item = f.cmsRenamePattern.Items.Cast(Of ToolStripItem)().First(Function(i) i.Text = strName)
        Raise(f.cmsRenamePattern, "OnItemClicked", New ToolStripItemClickedEventArgs(item))
    End Sub

    ''' <summary>
    ''' An answer for dlgSelectProcess: picks choice 1 to 4, and "apply to all" when asked.
    ''' </summary>
    Friend Function Choose(ByVal choice As Integer, Optional ByVal applyAll As Boolean = False) As Action(Of Form)
        Return Sub(d)
                   Dim dlg = CType(d, dlgSelectProcess)
                   Assert.NotNull(dlg.pbFileIcon.Image)
                   CType(dlg.Controls("rbSelectProcess" & choice), RadioButton).Checked = True
                   dlg.chkApplyAll.Checked = applyAll
                   dlg.btnOK.PerformClick()
               End Sub
    End Function

    ''' <summary>
    ''' An answer that closes a MessageBox or dialog with the given result.
    ''' </summary>
    Friend Function Reply(ByVal result As DialogResult) As Action(Of Form)
        Return Sub(d) d.DialogResult = result
    End Function

End Module
