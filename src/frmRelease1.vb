' Updates the running application in place by writing a batch script and handing control to it.
' The Finish handler reads the current executable's name from temp.txt, then builds update.bat.
' The script extracts a RAR archive over the startup folder with the bundled WinRAR, kills and
' deletes the old executable, renames download_exe_name to the old name, relaunches it and deletes
' itself. The form starts the script hidden and exits so the executable file can be replaced. A
' second routine builds a shorter script with the same steps but no logging or checks, and a
' helper adds a desktop shortcut to the running executable.
Imports System.Diagnostics


Public Class frmRelease1
    Private Sub cmdFinish_Click(sender As Object, e As EventArgs) Handles cmdFinish.Click
        ' Paths
        Dim rarFilePath As String = Application.StartupPath & GetRARFileName
        Dim winrarPath As String = Application.StartupPath & "\Tool\WinRAR.exe"
        Dim tempTxtPath As String = Application.StartupPath & "\temp.txt"
        Dim updateBatPath As String = Application.StartupPath & "\update.bat"

        Dim oldAppExe As String
        ' These reads run before the Try, so a missing temp.txt or software.txt raises an
        ' exception that the handler below does not catch.
        oldAppExe = System.IO.File.ReadAllText(tempTxtPath).Trim()
        ' The check ignores case: "MyApp" becomes "MyApp.exe", and "MyApp.EXE" stays.
        If Not oldAppExe.EndsWith(".exe", StringComparison.OrdinalIgnoreCase) Then oldAppExe &= ".exe"

        Dim softwareTxtPath As String = Application.StartupPath & "\software.txt"
        Dim newExe As String
        newExe = System.IO.File.ReadAllText(softwareTxtPath).Trim()
        ' Unlike the check above, this comparison is ordinal and case-sensitive.
        If Not newExe.EndsWith(".exe") Then newExe &= ".exe"
        Try
            ' Build the batch script
            Dim updateScript As New System.Text.StringBuilder()
            ' The two-second wait gives the Application.Exit call below time to close this process
            ' before files in its folder are overwritten.
            updateScript.AppendLine("timeout /t 2")
            ' The /d switch also changes drive, so relative names later in the script resolve in
            ' the startup folder.
            updateScript.AppendLine("cd /d """ & Application.StartupPath & """")
            updateScript.AppendLine("echo Starting update > log.txt")
            ' The x command extracts with stored paths, and -o+ overwrites existing files without
            ' prompting.
            updateScript.AppendLine("""" & winrarPath & """ x -o+ """ & rarFilePath & """ >> log.txt")
            ' A nonzero WinRAR exit code stops the script before anything is killed or deleted,
            ' and it leaves log.txt and update.bat behind.
            updateScript.AppendLine("if %ERRORLEVEL% NEQ 0 (")
            updateScript.AppendLine("    echo Extraction failed >> log.txt")
            updateScript.AppendLine("    echo Update aborted due to extraction failure >> log.txt")
            updateScript.AppendLine("    exit /b")
            updateScript.AppendLine(")")
            updateScript.AppendLine("echo Extraction complete >> log.txt")

            ' The 2>&1 also sends taskkill's error text to the log when no such process is
            ' running.
            updateScript.AppendLine("taskkill /f /im """ & oldAppExe & """ >> log.txt 2>&1")
            updateScript.AppendLine("timeout /t 2 >nul")
            ' The old file is deleted first because rename fails when the target name already
            ' exists.
            updateScript.AppendLine("if exist """ & oldAppExe & """ (")
            updateScript.AppendLine("    del """ & oldAppExe & """")
            updateScript.AppendLine("    echo Deleted old EXE >> log.txt")
            updateScript.AppendLine(") else (")
            updateScript.AppendLine("    echo Old EXE not found >> log.txt")
            updateScript.AppendLine(")")

            updateScript.AppendLine("if exist """ & download_exe_name & """ (")
            updateScript.AppendLine("    rename """ & download_exe_name & """ """ & oldAppExe & """")
            updateScript.AppendLine("    echo Renamed new EXE to target name >> log.txt")
            updateScript.AppendLine(") else (")
            updateScript.AppendLine("    echo New downloaded EXE not found >> log.txt")
            updateScript.AppendLine(")")

            ' The empty quoted first argument is taken as the window title, so the quoted
            ' executable path is run rather than used as a title.
            updateScript.AppendLine("start """" """ & oldAppExe & """")
            updateScript.AppendLine("echo Started new EXE >> log.txt")
            updateScript.AppendLine("del log.txt")
            ' The script deletes itself as its last step.
            updateScript.AppendLine("del update.bat")
            ' Save and run the script
            System.IO.File.WriteAllText(updateBatPath, updateScript.ToString())

            ' With UseShellExecute off, CreateNoWindow suppresses the console window of the batch
            ' file.
            Dim updaterProcess As New ProcessStartInfo() With {
            .FileName = updateBatPath,
            .WindowStyle = ProcessWindowStyle.Hidden,
            .CreateNoWindow = True,
            .UseShellExecute = False
        }
            Process.Start(updaterProcess)

            ' Close the main app so the batch can replace the EXE
            Application.Exit()

        Catch ex As Exception
            ' Only failures while writing or starting the script reach this handler.
            MessageBox.Show("Update failed: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A file that already has the shortcut's name on the desktop is left as it is, even if it
    ''' points somewhere else.
    ''' </summary>
    Sub CreateShortcutIfNotExists(vshortcutName As String)

        Dim desktopPath As String = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        Dim shortcutName As String = vshortcutName & ".lnk"
        Dim shortcutPath As String = System.IO.Path.Combine(desktopPath, shortcutName)
        Dim appPath As String = Application.ExecutablePath

        ' Check if shortcut already exists
        If Not System.IO.File.Exists(shortcutPath) Then
            Try
                ' Create a new Shell Link
                Dim CLSID_WshShell As Guid = New Guid("72C24DD5-D70A-438B-8A42-98424B88AFB8")
                ' The shell object is created late-bound from its COM class ID and then cast to
                ' the interop interface.
                Dim shell As IWshRuntimeLibrary.WshShell = CType(System.Activator.CreateInstance(System.Runtime.InteropServices.Marshal.GetTypeFromCLSID(CLSID_WshShell)), IWshRuntimeLibrary.WshShell)
                Dim shortcut As IWshRuntimeLibrary.WshShortcut = CType(shell.CreateShortcut(shortcutPath), IWshRuntimeLibrary.WshShortcut)

                ' Set shortcut properties
                shortcut.TargetPath = appPath
                shortcut.WorkingDirectory = System.IO.Path.GetDirectoryName(appPath)
                shortcut.WindowStyle = 1 ' Normal window
                shortcut.Description = ""
                shortcut.IconLocation = appPath & ",0" ' Icon index 0 from the EXE

                ' Save the shortcut
                shortcut.Save()

            Catch ex As Exception
                MessageBox.Show("Failed to create shortcut: " & ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Declared with no return type and no Return statement, so it yields Nothing.
    ''' </summary>
    Function old_code()

        ' Paths
        Dim rarFilePath As String = Application.StartupPath & GetRARFileName
        Dim winrarPath As String = Application.StartupPath & "\Tool\WinRAR.exe"
        Dim tempTxtPath As String = Application.StartupPath & "\temp.txt"
        Dim updateBatPath As String = Application.StartupPath & "\update.bat"

        Dim oldAppExe As String
        oldAppExe = System.IO.File.ReadAllText(tempTxtPath).Trim()
        If Not oldAppExe.EndsWith(".exe", StringComparison.OrdinalIgnoreCase) Then oldAppExe &= ".exe"

        Dim softwareTxtPath As String = Application.StartupPath & "\software.txt"
        Dim newExe As String
        newExe = System.IO.File.ReadAllText(softwareTxtPath).Trim()
        If Not newExe.EndsWith(".exe") Then newExe &= ".exe"
        Try
            ' Build the batch script
            Dim updateScript As New System.Text.StringBuilder()
            updateScript.AppendLine("timeout /t 2")
            updateScript.AppendLine("cd /d """ & Application.StartupPath & """")
            ' No exit code is checked here, so the kill, delete and rename steps run even if
            ' extraction fails.
            updateScript.AppendLine("""" & winrarPath & """ x -o+ """ & rarFilePath & """")
            updateScript.AppendLine("taskkill /f /im """ & oldAppExe & """")
            ' The delete and rename are unconditional and leave no log.
            updateScript.AppendLine("del """ & oldAppExe & """")
            updateScript.AppendLine("rename """ & download_exe_name & """ """ & oldAppExe & """")
            updateScript.AppendLine("start """" """ & oldAppExe & """")
            updateScript.AppendLine("del update.bat")
            ' Save and run the script
            System.IO.File.WriteAllText(updateBatPath, updateScript.ToString())

            Dim updaterProcess As New ProcessStartInfo() With {
            .FileName = updateBatPath,
            .WindowStyle = ProcessWindowStyle.Hidden,
            .CreateNoWindow = True,
            .UseShellExecute = False
        }
            Process.Start(updaterProcess)

            ' Close the main app so the batch can replace the EXE
            Application.Exit()

        Catch ex As Exception
            MessageBox.Show("Update failed: " & ex.Message)
        End Try
    End Function


End Class
