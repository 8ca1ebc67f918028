''' <summary>
''' Stand-in for the Windows shell's "open with the associated program", which Process.Start gives
''' for a file or URL on Windows. Mono's shell execute does not reach the desktop's opener here, so
''' the program's Process.Start(file or URL) calls bind to this class and hand the item to xdg-open.
''' </summary>
Friend NotInheritable Class Process

    Public Shared Function Start(ByVal fileName As String) As System.Diagnostics.Process
        Return System.Diagnostics.Process.Start("xdg-open", """" & fileName & """")
    End Function

End Class
