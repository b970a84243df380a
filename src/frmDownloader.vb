''' <summary>
''' Reads a product key from software.txt in the startup folder, maps it to an update archive URL
''' and executable name, then shows itself and starts downloading that archive into the startup
''' folder. Progress reaches the form through the WithEvents WebFileDownloader. The size event
''' resets the bar and sets its maximum, which the progress handler uses as the "of" total. The
''' completion event shows frmRelease1 and hides this form, and the failure event reports the error.
''' </summary>
Public Class frmDownloader
    Private WithEvents _Downloader As WebFileDownloader

    Private GetRunningExeName As String


    ''' <summary>
    ''' Returns everything after the last slash, with a leading backslash so it can be appended
    ''' directly to a folder path, or an empty string when the text has no slash.
    ''' </summary>
    Private Function GetFileNameFromURL(ByVal URL As String) As String
        If URL.IndexOf("/"c) = -1 Then
            'Invalid URL.
            Return String.Empty
        Else
            Return "\" + URL.Substring(URL.LastIndexOf("/"c) + 1)
        End If
    End Function


    Private Sub cmdDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDownload.Click
        Application.Exit()

    End Sub

    ''' <summary>
    ''' Builds the destination by trimming trailing backslashes from the folder and appending the
    ''' backslash-prefixed name: "C:\App\" plus "\erp.rar" becomes "C:\App\erp.rar".
    ''' </summary>
    Private Sub GetFileDownload()

        If Not IO.Directory.Exists(txtDownloadTo.Text) Then
            MessageBox.Show("Not a valid directory to download to, please pick a valid directory", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Try
            ' Assigning the WithEvents field attaches the event handlers below to this new
            ' instance.
            _Downloader = New WebFileDownloader
            _Downloader.DownloadFileWithProgress(txtURL.Text, txtDownloadTo.Text.TrimEnd("\"c) + GetFileNameFromURL(txtURL.Text))
        Catch ex As Exception
            ' Catches only exceptions thrown out of the call itself; failures reported through
            ' FileDownloadFailed are handled in their own handler.
            MessageBox.Show("Error: " + ex.Message)
        End Try
    End Sub

    Private Sub _Downloader_AmountDownloadedChanged(ByVal iNewProgress As Long) Handles _Downloader.AmountDownloadedChanged
        ProgBar.Value = CInt(iNewProgress)
        ' The total comes from the bar maximum, which the size handler set from the reported file
        ' size.
        lblProgress.Text = WebFileDownloader.FormatFileSize(iNewProgress) + " of " + WebFileDownloader.FormatFileSize(ProgBar.Maximum) + " downloaded"
        ' Pumps pending window messages so the bar and label repaint between progress events.
        Application.DoEvents()
    End Sub

    Private Sub _Downloader_FileDownloadSizeObtained(ByVal iFileSize As Long) Handles _Downloader.FileDownloadSizeObtained
        ProgBar.Value = 0
        ProgBar.Maximum = CInt(iFileSize)
    End Sub

    Private Sub _Downloader_FileDownloadComplete() Handles _Downloader.FileDownloadComplete
        frmRelease1.Show()
        ProgBar.Value = ProgBar.Maximum
        ' Hides rather than closes, so this form instance stays alive after frmRelease1 appears.
        Hide()
    End Sub

    Private Sub _Downloader_FileDownloadFailed(ByVal ex As Exception) Handles _Downloader.FileDownloadFailed
        MessageBox.Show("An error has occured during download: " + ex.Message)
    End Sub


    Private Sub frmDownloader_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Stays Nothing if the file has no lines, which leaves the text box empty and so selects
        ' the erp branch below.
        Dim TextLine As String
        lblProgress.Text = String.Empty
        txtDownloadTo.Text = Application.StartupPath + "\"

        ' A missing or unreadable file is silently ignored, leaving txtsoftware as it was.
        Try
            Dim FILE_NAME As String = Application.StartupPath + "\software.txt"
            Using objReader As New System.IO.StreamReader(FILE_NAME)


                Do While objReader.Peek() <> -1
                    ' Lines are joined with no separator, so a file holding "erp" and "11" on two
                    ' lines gives the key "erp11".
                    TextLine += objReader.ReadLine()
                Loop
            End Using
            txtsoftware.Text = TextLine

        Catch ex As Exception

        End Try

        ' An empty key falls back to erp, and a key matching no branch sets neither txtURL nor
        ' download_exe_name here.
        If txtsoftware.Text = "" Or txtsoftware.Text = "erp" Then    'erp
            txtURL.Text = "http://updates.example/autoup/erp/erp.rar"
            download_exe_name = "erp.exe"
        ElseIf txtsoftware.Text = "erp11" Then
            txtURL.Text = "http://updates.example/autoup/erp11/erp11.rar"
            download_exe_name = "erp11.exe"
        ElseIf txtsoftware.Text = "mb13" Then
            txtURL.Text = "http://updates.example/autoup/mb13/mb13.rar"
            download_exe_name = "mb13.exe"
        ElseIf txtsoftware.Text = "mandi" Then
            txtURL.Text = "http://updates.example/autoup/mandi/mandi.rar"
            download_exe_name = "mandi.exe"
        ElseIf txtsoftware.Text = "pharma" Then
            txtURL.Text = "http://updates.example/autoup/pharma/pharma.rar"
            download_exe_name = "pharma.exe"
        ElseIf txtsoftware.Text = "lab" Then
            txtURL.Text = "http://updates.example/autoup/lab/lab.rar"
            download_exe_name = "lab.exe"
        ElseIf txtsoftware.Text = "lab2" Then
            txtURL.Text = "http://updates.example/autoup/lab2.rar"
            download_exe_name = "lab2.exe"
        ElseIf txtsoftware.Text = "school" Then
            txtURL.Text = "http://updates.example/autoup/school/school.rar"
            download_exe_name = "school.exe"
        ElseIf txtsoftware.Text = "cold" Then
            txtURL.Text = "http://updates.example/autoup/cold/cold.rar"
            download_exe_name = "cold.exe"
        ElseIf txtsoftware.Text = "flexi" Then
            txtURL.Text = "http://updates.example/autoup/flexi/flexi.rar"
            download_exe_name = "flexi.exe"
        ElseIf txtsoftware.Text = "hotel" Then
            txtURL.Text = "http://updates.example/autoup/hotel/hotel.rar"
            download_exe_name = "hotel.exe"
        ElseIf txtsoftware.Text = "edu" Then
            txtURL.Text = "http://updates.example/autoup/edu/edu.rar"
            download_exe_name = "edu.exe"
        ElseIf txtsoftware.Text = "gold" Then
            txtURL.Text = "http://updates.example/autoup/gold/gold.rar"
            download_exe_name = "gold.exe"
        ElseIf txtsoftware.Text = "shutring" Then
            txtURL.Text = "http://updates.example/autoup/shutring/shutring.rar"
            download_exe_name = "shutring.exe"
        ElseIf txtsoftware.Text = "finance" Then
            txtURL.Text = "http://updates.example/autoup/finance/finance.rar"
            download_exe_name = "finance.exe"
        ElseIf txtsoftware.Text = "clinic" Then
            txtURL.Text = "http://updates.example/autoup/clinic/clinic.rar"
            download_exe_name = "clinic.exe"
        ElseIf txtsoftware.Text = "tailor" Then
            txtURL.Text = "http://updates.example/autoup/tailor/tailor.rar"
            download_exe_name = "tailor.exe"
        ElseIf txtsoftware.Text = "garments" Then
            txtURL.Text = "http://updates.example/autoup/garments/garments.rar"
            download_exe_name = "garments.exe"
        ElseIf txtsoftware.Text = "milk" Then
            txtURL.Text = "http://updates.example/autoup/milk/milk.rar"
            download_exe_name = "milk.exe"
        ElseIf txtsoftware.Text = "sheller" Then
            txtURL.Text = "http://updates.example/autoup/sheller/sheller.rar"
            download_exe_name = "sheller.exe"
        ElseIf txtsoftware.Text = "onepro" Then
            txtURL.Text = "http://updates.example/autoup/onepro/onepro.rar"
            download_exe_name = "onepro.exe"
        End If

        ' Derives both archive names from the chosen URL: "\erp.rar" with its backslash, then
        ' "erp.rar" without it.
        GetRARFileName = GetFileNameFromURL(txtURL.Text)
        GetRARFileName1 = Replace(GetRARFileName, "\", "")

        ' Shows the form before downloading so the progress bar is visible while the events update
        ' it.
        Show()
        GetFileDownload()

    End Sub


End Class
