' Stand-in for the Windows Script Host interop types (IWshRuntimeLibrary) that Windows makes
' through COM. It holds only the members that frmRelease1.CreateShortcutIfNotExists calls, so that
' the form compiles; no class here makes a shortcut.
Namespace IWshRuntimeLibrary

    Public Interface WshShell
        Function CreateShortcut(ByVal PathLink As String) As Object
    End Interface

    Public Interface WshShortcut
        Property TargetPath As String
        Property WorkingDirectory As String
        Property WindowStyle As Integer
        Property Description As String
        Property IconLocation As String
        Sub Save()
    End Interface

End Namespace
