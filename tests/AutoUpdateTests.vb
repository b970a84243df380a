Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Runs AutoUpdate's forms as the program joins them, against the update-server stand-in, which
''' serves a temporary folder on a free port and is reached as the proxy for the real URLs.
''' Files sit in Application.StartupPath, as the program's do.
''' </summary>
Public Class AutoUpdateTests
    Implements IDisposable

    Private Shared ReadOnly Served As String = Path.Combine(Path.GetTempPath(), "AutoUpdate.Tests")

    Shared Sub New()
        ' Port 0 makes the OS choose a free port, read back from LocalEndpoint below; this
        ' constructor runs once before the first test, and the background thread does not keep the
        ' test process alive.
        Dim Listener As New TcpListener(IPAddress.Loopback, 0)
        Listener.Start()
        Dim Server As New Thread(Sub() UpdateServer.UpdateServer.Serve(Listener, Served)) With {.IsBackground = True}
        Server.Start()
        WebRequest.DefaultWebProxy = New WebProxy("127.0.0.1", CType(Listener.LocalEndpoint, IPEndPoint).Port)
    End Sub

    ''' <summary>
    ''' xUnit builds a fresh instance per test and disposes it afterwards; closing all forms keeps a
    ''' test's lookups by form name from finding an earlier test's forms.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' ToList copies the collection first, because closing a form removes it from OpenForms
        ' during the loop.
        For Each Open As Form In Application.OpenForms.Cast(Of Form).ToList()
            Open.Close()
        Next
    End Sub

    Private Shared Function Beside(ByVal Name As String) As String
        Return Path.Combine(Application.StartupPath, Name)
    End Function

    Private Shared Function ServeArchive(ByVal RelativePath As String, ByVal Size As Integer) As Byte()
        Dim Bytes(Size - 1) As Byte
        ' Seeding with Size makes the content the same on every run for a given size.
        Call New Random(Size).NextBytes(Bytes)
        Dim Target As String = Path.Combine(Served, RelativePath)
        Directory.CreateDirectory(Path.GetDirectoryName(Target))
        File.WriteAllBytes(Target, Bytes)
        Return Bytes
    End Function

    Private Shared Function Find(ByVal Owner As Form, ByVal Name As String) As Control
        Return Owner.Controls.Find(Name, True)(0)
    End Function

    ''' <summary>
    ''' Runs Action; a message box that it shows is closed, and its text returned (else Nothing).
    ''' </summary>
    Private Shared Function MessageDuring(ByVal Action As Action) As String
        Dim Text As String = Nothing
        ' A Windows Forms timer ticks on the UI thread through the message loop, which a modal
        ' message box keeps pumping, so it can close the box that Action is blocked on; disposing
        ' the timer stops the ticks once Action returns.
        Using Closer As New Windows.Forms.Timer With {.Interval = 100}
            AddHandler Closer.Tick,
                Sub()
                    For Each Box As Form In Application.OpenForms
                        If Box.GetType().Name = "MessageBoxForm" Then
                            ' The text comes from the box's private msgbox_text field, read by
                            ' reflection.
                            Text = CStr(Box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Box))
                            Box.Close()
                            Exit For
                        End If
                    Next
                End Sub
            Closer.Start()
            Action()
        End Using
        Return Text
    End Function

    ''' <summary>Starts frmDownloader with software.txt naming Product; returns its message, if any.</summary>
    Private Shared Function StartDownloader(ByVal Product As String, ByVal Downloader As Form) As String
        ' Written before Show so that the file is in place when the form's Load runs.
        File.WriteAllText(Beside("software.txt"), Product)
        Return MessageDuring(AddressOf Downloader.Show)
    End Function

    <Fact>
    Public Sub Download_BringsTheProductsArchiveBesideTheExeAndOpensFinishScreen()
        Dim Archive() As Byte = ServeArchive("autoup/erp/erp.rar", 300000)
        File.Delete(Beside("erp.rar"))
        Dim Downloader As New frmDownloader()

        ' Nothing means the download showed no message box.
        Assert.Null(StartDownloader("erp", Downloader))

        Assert.Equal(Archive, File.ReadAllBytes(Beside("erp.rar")))
        ' 300000 / 1024 = 292.96875, rounded to two places for both the amount and the size.
        Assert.Equal("292.97 KB of 292.97 KB downloaded", Find(Downloader, "lblProgress").Text)
        Assert.Equal(300000, CType(Find(Downloader, "ProgBar"), ProgressBar).Value)
        ' OpenForms looks forms up by Name; the finish screen must be showing.
        Assert.True(Application.OpenForms("frmRelease1").Visible)
    End Sub

    <Fact>
    Public Sub Finish_WritesUpdateBatThatExtractsAndReplacesTheProgramInTempTxt()
        ServeArchive("autoup/mandi/mandi.rar", 1000)
        ' temp.txt names the program to be replaced, which the batch lines below expect as OldApp.
        File.WriteAllText(Beside("temp.txt"), "OldApp")
        File.Delete(Beside("update.bat"))
        StartDownloader("mandi", New frmDownloader())
        Dim Finish As Form = Application.OpenForms("frmRelease1")

        ' Starting update.bat needs Windows' cmd.exe; here it fails after the file is written.
        Assert.StartsWith("Update failed: ", MessageDuring(AddressOf CType(Find(Finish, "cmdFinish"), Button).PerformClick))

        ' Trimmed so that indentation in update.bat does not affect the matches.
        Dim Lines() As String = File.ReadAllLines(Beside("update.bat")).Select(Function(Line) Line.Trim()).ToArray()
        Dim Folder As String = Application.StartupPath
        Assert.Contains("""" & Folder & "\Tool\WinRAR.exe"" x -o+ """ & Folder & "\mandi.rar"" >> log.txt", Lines)
        Assert.Contains("taskkill /f /im ""OldApp.exe"" >> log.txt 2>&1", Lines)
        Assert.Contains("del ""OldApp.exe""", Lines)
        Assert.Contains("rename ""mandi.exe"" ""OldApp.exe""", Lines)
        Assert.Contains("start """" ""OldApp.exe""", Lines)
    End Sub

    <Fact>
    Public Sub OlderFinishScreen_ReportsAFailedUpdateAndCloses()
        ' Without temp.txt, showing frmRelease must report the failure and dispose itself.
        File.Delete(Beside("temp.txt"))
        Dim Finish As New frmRelease()

        Assert.StartsWith("Update failed: ", MessageDuring(AddressOf Finish.Show))
        Assert.True(Finish.IsDisposed)
    End Sub

    <Fact>
    Public Sub MissingArchive_IsReportedAndCancelUpdateEndsTheProgram()
        Dim Downloader As New frmDownloader()

        Dim Message As String = StartDownloader("lab2", Downloader)

        Assert.StartsWith("An error has occured during download: ", Message)
        Assert.Contains("404", Message)
        Assert.Null(Application.OpenForms("frmRelease1"))
        ' After a failed download, clicking cmdDownload must close the downloader.
        CType(Find(Downloader, "cmdDownload"), Button).PerformClick()
        Assert.True(Downloader.IsDisposed)
    End Sub

    ''' <summary>
    ''' The cases sit on each boundary: 1023 is the last byte count, 1024 the first KB and
    ''' 1073741824 (1024^3) the first GB.
    ''' </summary>
    <Theory>
    <InlineData(0L, "0 bytes")>
    <InlineData(1023L, "1023 bytes")>
    <InlineData(1024L, "1.00 KB")>
    <InlineData(1572864L, "1.50 MB")>
    <InlineData(1073741824L, "1.00 GB")>
    Public Sub FormatFileSize_PicksTheLargestUnitBelowTheSize(ByVal Size As Long, ByVal Expected As String)
        Assert.Equal(Expected, WebFileDownloader.FormatFileSize(Size))
    End Sub
End Class
