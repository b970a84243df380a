''' <summary>
''' Downloads a URL into a file on the caller's thread, raising events as it goes.
''' </summary>
Public Class WebFileDownloader
    Public Event AmountDownloadedChanged(ByVal iNewProgress As Long)
    Public Event FileDownloadSizeObtained(ByVal iFileSize As Long)
    Public Event FileDownloadComplete()
    Public Event FileDownloadFailed(ByVal ex As Exception)

    ''' <summary>
    ''' Runs entirely on the caller's thread, so every event handler finishes before the next read.
    ''' It ends by raising exactly one of FileDownloadComplete or FileDownloadFailed.
    ''' </summary>
    Public Sub DownloadFileWithProgress(ByVal URL As String, ByVal Location As String)
        Try
            Using Response As Net.WebResponse = Net.WebRequest.Create(URL).GetResponse(),
                  Remote As IO.Stream = Response.GetResponseStream(),
                  Local As New IO.FileStream(Location, IO.FileMode.Create)
                ' -1 when the server does not say how long the file is.
                If Response.ContentLength >= 0 Then RaiseEvent FileDownloadSizeObtained(Response.ContentLength)
                Dim Buffer(8191) As Byte
                Dim Total As Long = 0
                ' Read returns 0 only at the end of the stream, which ends the loop. A read may
                ' return fewer than 8192 bytes, so only Count bytes are written.
                Dim Count As Integer = Remote.Read(Buffer, 0, Buffer.Length)
                Do While Count > 0
                    Local.Write(Buffer, 0, Count)
                    Total += Count
                    RaiseEvent AmountDownloadedChanged(Total)
                    Count = Remote.Read(Buffer, 0, Buffer.Length)
                Loop
            End Using
        Catch ex As Exception
            RaiseEvent FileDownloadFailed(ex)
            ' Leaving here keeps a failure from also raising FileDownloadComplete. An exception
            ' thrown by an event handler inside the Try also lands here.
            Exit Sub
        End Try
        RaiseEvent FileDownloadComplete()
    End Sub

    Public Shared Function FormatFileSize(ByVal Size As Long) As String
        If Size < 1024 Then Return Size & " bytes"
        ' Division with / is floating-point, so 300000 gives 292.96875, shown as "292.97 KB".
        If Size < 1024L * 1024 Then Return (Size / 1024).ToString("0.00") & " KB"
        If Size < 1024L * 1024 * 1024 Then Return (Size / (1024L * 1024)).ToString("0.00") & " MB"
        Return (Size / (1024L * 1024 * 1024)).ToString("0.00") & " GB"
    End Function
End Class
