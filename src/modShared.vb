''' <summary>
''' The values that frmDownloader sets in its Load and that frmRelease and frmRelease1 read.
''' </summary>
Module modShared
    Public download_exe_name As String
    Public GetRARFileName As String
    Public GetRARFileName1 As String
    Public FilePathName As String
End Module
