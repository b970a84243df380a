''' <summary>
''' The values that frmDownloader sets in its Load and that frmRelease and frmRelease1 read.
''' </summary>
Module modShared
    Public download_exe_name As String
    Public GetRARFileName1 As String
    Public FilePathName As String

    ' A property, so that both GetRARFileName and GetRARFileName() read it.
    Public Property GetRARFileName As String

    Public Function get_download_exe_name() As String
        Return download_exe_name
    End Function
End Module
