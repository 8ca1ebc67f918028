''' <summary>
''' The folder tree of the main window. frmMain fills it with ShellItem-tagged nodes.
''' </summary>
Public Class TreeViewEX
    Inherits TreeView

End Class
