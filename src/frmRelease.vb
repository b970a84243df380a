' Updates an installed product, then starts it: the load handler stops running copies, extracts an
' archive with a generated batch file, and renames the extracted executable to the product name
' read from temp.txt. GetExtractFiles must run before GetProductName, because it sets the shared
' FilePathName that the rename step uses to find the file. The helper batch file Temp.bat is
' written, run and deleted twice, once per step. Clicking Finish launches the renamed program,
' removes the working files and ends this process.
Imports System.IO
Imports System.Threading

Public Class frmRelease

    Private Sub cmdFinish_Click(sender As System.Object, e As System.EventArgs) Handles cmdFinish.Click
        ' The program is launched before On Error Resume Next takes effect, so a failed launch
        ' still raises an error, while failed deletions below are ignored.
        Shell(Application.StartupPath & "\" & txtProductName.Text & ".exe", AppWinStyle.NormalFocus)
        On Error Resume Next
        Kill(Application.StartupPath & "\" & "temp.txt")
        Kill(Application.StartupPath & "\" & "software.txt")
        Kill(Application.StartupPath & "\" & "Temp.bat")
        Err.Clear()
        End
    End Sub

    Private Sub frmRelease_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            ' Order matters: the running program must be stopped before its executable is
            ' replaced, and the extraction must finish before the rename step uses FilePathName.
            KillAllProcesses()
            GetExtractFiles()
            GetProductName()
        Catch ex As Exception
            MessageBox.Show("Update failed: " & ex.Message)
            Me.Close()
        End Try
    End Sub

    Private Sub KillAllProcesses()
        KillProcess("BusinessERP.exe")
        Dim RA As String = (Application.StartupPath & "\" & "temp.txt")
        Dim SR As StreamReader = New StreamReader(RA)
        Dim oneLine As String
        ' Every line of temp.txt is joined with no separator, so the product name is expected on a
        ' single line; an empty file leaves the name empty.
        Do While (SR.Peek <> -1)
            oneLine += SR.ReadLine()
        Loop
        SR.Close()
        Me.txtProductName.Text = oneLine
        ' KillProcess strips the .exe, so "BusinessERP.exe" is looked up as "BusinessERP"; the
        ' trimmed and untrimmed names are both tried in case temp.txt held spaces.
        KillProcess(Trim(txtProductName.Text) & ".exe")
        KillProcess(txtProductName.Text & ".exe")
        Dim P As Process
        Dim arrProcess() As Process = Process.GetProcesses
        Dim ProcessItem As Integer
        For ProcessItem = 0 To arrProcess.Length - 1
            P = arrProcess(ProcessItem)
            If P.ProcessName = txtProductName.Text Then
                P.Kill()
            End If
        Next
    End Sub
    '-----------------------------------------------------------------------------
    'Function Name  : GetExtractFiles
    'Definition     : TO EXTRACT ALL FILES FROM RAR FILE BASED ON THE CIRCULAR
    '-----------------------------------------------------------------------------
    Function GetExtractFiles()
        On Error Resume Next
        Dim FileName As String = Application.StartupPath & "\Temp.bat"
        Dim SF As New FileInfo(FileName)
        If SF.Exists = True Then
            SF.Delete()
        End If
        Using sw As StreamWriter = SF.CreateText
            sw.WriteLine("@echo off")
            FilePathName = Application.StartupPath & GetRARFileName


            'EXTRACT ALL FILES FROM THE RAR FILE INTO THE BASE DIR
            Dim str As String
            str = QuoteBatchArgument(FilePathName)

            ' %~dp0 expands to the batch file's own folder, so the bundled WinRAR and the output
            ' folder resolve next to the application; x -o+ extracts with folder paths and
            ' overwrites existing files.
            sw.WriteLine("""%~dp0\Tool\WinRAR.exe"" x -o+ " & str & " ""%~dp0\""")

        End Using
        Thread.Sleep(2000)
        ' WaitForExit lets the extraction finish before Temp.bat is deleted and rewritten.
        Process.Start(Application.StartupPath & "\" & "Temp.bat").WaitForExit()
        Kill(Application.StartupPath & "\" & "Temp.bat")
        Err.Clear()

    End Function

    Function GetProductName()
        Try
            Dim RA As String = (Application.StartupPath & "\" & "temp.txt")
            Dim SR As StreamReader = New StreamReader(RA)
            Dim Line As String
            Do While (SR.Peek <> -1)
                Line += SR.ReadLine()
            Loop
            SR.Close()
            Me.txtProductName.Text = Line
        Catch ex As Exception

        End Try
        'GENERATE RENAME FILE...
        Dim File As String = Application.StartupPath & "\" & "Temp.bat"
        Dim ProductNameFile As String
        Dim ProductNameFileWithPath As String
        Dim ProductNameFileOldNameWithPath As String
        Dim ProductNameFileOldNewNameWithPath As String


        Dim SF As New FileInfo(File)

        ' The name becomes part of a batch command line, so characters that are invalid in a file
        ' name are rejected before anything is written.
        If txtProductName.Text.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 Then
            Throw New ArgumentException("Invalid product name.")
        End If

        Using sw As StreamWriter = SF.CreateText
            sw.WriteLine("@echo off")
            ProductNameFile = (txtProductName.Text + ".exe")

            'MAKE THE APPLICATION EXE NAME
            ProductNameFileWithPath = QuoteBatchArgument(ProductNameFile)


            ' The file to rename has the archive's path and name with an .exe extension, so
            ' "C:\App\Pack.rar" gives "C:\App\Pack.exe".
            ProductNameFileOldNameWithPath = Path.ChangeExtension(FilePathName, "exe")
            ProductNameFileOldNameWithPath = QuoteBatchArgument(ProductNameFileOldNameWithPath)

            ProductNameFileOldNewNameWithPath = Application.StartupPath & "\" & txtProductName.Text & ".exe"

            'MAKE THE DESTINATION PATH WITH THE PRODUCT NAME
            ProductNameFileOldNewNameWithPath = QuoteBatchArgument(ProductNameFileOldNewNameWithPath)

            ' The old product executable is deleted first because ren fails when the target name
            ' already exists.
            sw.WriteLine("del " + ProductNameFileOldNewNameWithPath)


            ' ren takes only a bare new name, which is why the product name is quoted without a
            ' path.
            sw.WriteLine("ren " & ProductNameFileOldNameWithPath & " " & ProductNameFileWithPath & "")
        End Using
        Thread.Sleep(2000)
        Process.Start(Application.StartupPath & "\" & "Temp.bat")
        ' This batch run is not waited on, so the four-second pause gives the del and ren commands
        ' time to finish before Temp.bat is removed.
        Thread.Sleep(4000)
        Kill(Application.StartupPath & "\" & "Temp.bat")
    End Function

    Private Function QuoteBatchArgument(ByVal Value As String) As String
        If Value Is Nothing Then Value = ""
        If Value.IndexOf(Chr(34)) >= 0 Then
            Throw New ArgumentException("Invalid file name.")
        End If
        ' Doubling % stops the batch interpreter from expanding variables, so "50%off" becomes
        ' "50%%off" in quotes; an embedded quote is rejected because it would end the quoted
        ' argument early.
        Return Chr(34) & Value.Replace("%", "%%") & Chr(34)
    End Function

    Public Sub KillProcess(ByVal ProcessName As String)
        If ProcessName IsNot Nothing AndAlso ProcessName.EndsWith(".exe", StringComparison.OrdinalIgnoreCase) Then
            ProcessName = ProcessName.Substring(0, ProcessName.Length - 4)
        End If
        Dim ProcessArr() As Process
        ProcessArr = Process.GetProcessesByName(ProcessName)

        For Each iProcess As Process In ProcessArr
            iProcess.Kill()
        Next
        ' Pumping messages around the short sleep keeps the form responsive while the killed
        ' processes exit.
        Application.DoEvents()
        Thread.Sleep(100)
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Builds a .lnk file through the late-bound WScript.Shell object; WindowStyle 1 opens the
    ''' target in a normal window, and any failure is caught silently.
    ''' </summary>
    Private Function CreateShortCut(ByVal TargetName As String, ByVal ShortCutPath As String, ByVal ShortCutName As String) As Boolean
        Dim Shell As Object
        Dim Shortcut As Object
        Try
            Shell = CreateObject("WScript.Shell")
            Shortcut = Shell.CreateShortcut(ShortCutPath & "\" & ShortCutName & ".lnk")
            Shortcut.TargetPath = TargetName
            Shortcut.WindowStyle = 1
            Shortcut.Save()
        Catch ex As Exception

        End Try
    End Function

End Class
