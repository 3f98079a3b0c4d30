' Drives a Windows Forms front end for an APK workflow that shells out to external tools. apktool
' decodes a dropped APK, apktool rebuilds a chosen decoded folder, signapk signs the rebuilt APK
' with the test key in _tools, and zipalign writes the final package. TextBox1 to TextBox3 hold
' the tool paths, which are found at load or picked with Buttons 1 to 3. TextBox4 holds the
' dropped APK and TextBox5 the decoded folder. Each later step takes the app name from the last
' segment of the TextBox5 path and chains file names from it (_recompiled.apk, then _signed.apk,
' then _final.apk), so build, sign and align must run in that order on the same folder.
Imports System.IO
Public Class Form1

    ''' <summary>
    ''' Keeps an APK path from the files dropped on TextBox4. When several .apk files are dropped,
    ''' each match overwrites the text, so the last one not already in the box wins.
    ''' </summary>
    Private Sub TextBox4_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TextBox4.DragDrop
        Try
            Dim apk_file As String() = e.Data.GetData(DataFormats.FileDrop)

            For Each i As String In apk_file
                ' The extension is lowercased so "GAME.APK" also matches. A path with no extension
                ' gives an empty string and is skipped by the length test.
                Dim ext As String = Path.GetExtension(i).ToLower()
                If ext.Length > 0 Then
                    ' The Contains test stops the same path from being set again when it is
                    ' dropped a second time.
                    If (ext = ".apk") AndAlso (Not TextBox4.Text.Contains(i)) Then
                        TextBox4.Text = i
                    End If
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The Copy effect is granted for any dragged data, not only files; the drop handler does the
    ''' filtering.
    ''' </summary>
    Private Sub textbox4_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TextBox4.DragEnter
        e.Effect = DragDropEffects.Copy
    End Sub

    ''' <summary>
    ''' Enables dropping and shows whether each tool exists under _tools. It also puts aapt.exe,
    ''' java.exe and java.dll into the parent of the system folder if any of them is missing.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox4.AllowDrop = True
        Me.AllowDrop = True

        ' A late-bound COM FileSystemObject; its FileExists method does every existence test in
        ' this handler.
        Dim fso As Object = CreateObject("Scripting.FileSystemObject")

        'Checking for the needed files...
        Dim apktool As String = Application.StartupPath & "\_tools\apktool.bat"
        Dim signerpk As String = Application.StartupPath & "\_tools\signapk.jar"
        Dim zipalign As String = Application.StartupPath & "\_tools\sdktools\zipalign.exe"

        ' A found tool shows its path in green; a missing one shows "Not found" in red. The later
        ' steps read these boxes as the command to run.
        If fso.FileExists(apktool) = True Then
            TextBox1.Text = apktool
            TextBox1.ForeColor = Color.Green
        Else
            TextBox1.Text = "Not found"
            TextBox1.ForeColor = Color.Red
        End If

        If fso.FileExists(signerpk) = True Then
            TextBox2.Text = signerpk
            TextBox2.ForeColor = Color.Green
        Else
            TextBox2.Text = "Not found"
            TextBox2.ForeColor = Color.Red
        End If

        If fso.FileExists(zipalign) = True Then
            TextBox3.Text = zipalign
            TextBox3.ForeColor = Color.Green
        Else
            TextBox3.Text = "Not found"
            TextBox3.ForeColor = Color.Red
        End If

        ' The system folder is uppercased and "SYSTEM32" is removed. For example,
        ' "C:\WINDOWS\SYSTEM32" becomes "C:\WINDOWS\", and because the trailing separator remains,
        ' the file names below are appended directly.
        Dim System_Directory As String = Environment.GetFolderPath(Environment.SpecialFolder.System).ToUpper
        System_Directory = System_Directory.Replace("SYSTEM32", "")

        Dim JAVA_exe_Path = System_Directory
        Dim JAVA_dll_Path = System_Directory

        Dim AAPT_exe_Path = System_Directory + "aapt.exe"
        JAVA_exe_Path = JAVA_exe_Path + "java.exe"
        JAVA_dll_Path = JAVA_dll_Path + "java.dll"

        ' If any one of the three files is missing, the missing ones are copied; a file that is
        ' already there is kept.
        If fso.FileExists(AAPT_exe_Path) = False Or fso.FileExists(JAVA_exe_Path) = False Or fso.FileExists(JAVA_dll_Path) = False Then
            ' This prompt appears on every load where at least one file is still missing. A failed
            ' copy jumps to the Catch, so the copies after it are skipped.
            MsgBox("In the first run, some files be copied to system directory.")
            Try
                Dim Needed_Path As String = Application.StartupPath + "\_tools\needed\aapt.exe"
                If fso.FileExists(AAPT_exe_Path) = False Then My.Computer.FileSystem.CopyFile(Needed_Path, AAPT_exe_Path, True)

                Needed_Path = Application.StartupPath + "\_tools\needed\java.exe"
                If fso.FileExists(JAVA_exe_Path) = False Then My.Computer.FileSystem.CopyFile(Needed_Path, JAVA_exe_Path, True)

                Needed_Path = Application.StartupPath + "\_tools\needed\java.dll"
                If fso.FileExists(JAVA_dll_Path) = False Then My.Computer.FileSystem.CopyFile(Needed_Path, JAVA_dll_Path, True)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Lets the user pick apktool.bat by hand. The first filter entry matches only that exact name,
    ''' and the second matches any file.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim OFD As New OpenFileDialog

        With OFD
            .InitialDirectory = CurDir()
            ' RestoreDirectory puts the process current directory back after the dialog, which
            ' matters because the build, sign and align steps build their paths from CurDir().
            .RestoreDirectory = True
            .Filter = "apktool (*.bat)|apktool.bat|Todos los archivos (*.*)|*.*"
            If OFD.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                TextBox1.Text = OFD.FileName
                TextBox1.ForeColor = Color.Green
            End If
        End With
        Return
    End Sub

    Sub decompile()

    End Sub

    Sub signapk()

    End Sub

    Sub zipalign()

    End Sub

    ''' <summary>
    ''' Same dialog pattern as Button1, filling TextBox2 with the signapk.jar path.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim OFD As New OpenFileDialog

        With OFD
            .InitialDirectory = CurDir()
            .RestoreDirectory = True
            .Filter = "signapk (*.jar)|signapk.jar|Todos los archivos (*.*)|*.*"
            If OFD.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                TextBox2.Text = OFD.FileName
                TextBox2.ForeColor = Color.Green
            End If
        End With
        Return
    End Sub

    ''' <summary>
    ''' Same dialog pattern as Button1, filling TextBox3 with the zipalign.exe path.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim OFD As New OpenFileDialog

        With OFD
            .InitialDirectory = CurDir()
            .RestoreDirectory = True
            .Filter = "zipalign (*.exe)|zipalign.exe|Todos los archivos (*.*)|*.*"
            If OFD.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                TextBox3.Text = OFD.FileName
                TextBox3.ForeColor = Color.Green
            End If
        End With
        Return
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If TextBox4.Text = "" Then
            MsgBox("Drag and Drop the APK first!")
        Else
            Try
                Dim tempstring4 As String = TextBox4.Text
                Dim look4 As Integer = 0
                Dim i As Integer
                Dim appName As String
                ' Walks back from the end and counts in look4 the characters after the last
                ' separator; subtracting 4 drops ".apk". For "C:\a\game.apk", the separator is at
                ' index 4 and look4 is 8, so Mid(text, 6, 4) gives "game".
                For i = Len(tempstring4) - 1 To 0 Step -1
                    If tempstring4.Substring(i, 1).ToLower = Path.DirectorySeparatorChar Then
                        appName = Mid(TextBox4.Text, i + 2, look4 - 4)
                        Exit For
                    End If
                    look4 += 1
                Next

                Dim SHELLING As String = TextBox1.Text
                ' Shell starts apktool and returns without waiting, so this handler finishes while
                ' decoding may still be running.
                Shell(ControlChars.Quote + SHELLING + ControlChars.Quote + " d " + ControlChars.Quote + TextBox4.Text + ControlChars.Quote + " " + ControlChars.Quote + Application.StartupPath + "\decompiled_aplications\" + appName + ControlChars.Quote, AppWinStyle.NormalFocus)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Picks a decoded folder. It is copied into TextBox5 only if it contains AndroidManifest.xml,
    ''' and the build, sign and align steps take their app name from that box.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Dim fso As Object = CreateObject("Scripting.FileSystemObject")
        Dim SELECTEDPATH As String
        With FolderBrowserDialog1
            .SelectedPath = Application.StartupPath & "\decompiled_aplications"
            If FolderBrowserDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                SELECTEDPATH = FolderBrowserDialog1.SelectedPath
            End If
        End With
        If fso.FileExists(SELECTEDPATH & "\AndroidManifest.xml") = False Then
            MsgBox("Not a valid directory, 'AndroidManifest.xml' not found")
        Else
            TextBox5.Text = SELECTEDPATH
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If TextBox5.Text = "" Then
            MsgBox("Select the directory first!")
        Else
            Try
                Dim tempstring As String = TextBox5.Text
                Dim look As Integer = 0
                Dim i As Integer
                Dim appName As String
                For i = Len(tempstring) - 1 To 0 Step -1
                    If tempstring.Substring(i, 1).ToLower = Path.DirectorySeparatorChar Then
                        appName = Mid(TextBox5.Text, i + 2, look)

                        Exit For
                    End If
                    look += 1
                Next

                Dim APKTOOL As String = TextBox1.Text
                Dim CMD As String = ControlChars.Quote + APKTOOL + ControlChars.Quote + " b " + ControlChars.Quote + TextBox5.Text + ControlChars.Quote + " " + ControlChars.Quote + CurDir() + "\decompiled_aplications\" + appName + "_recompiled.apk" + ControlChars.Quote
                Shell(CMD, AppWinStyle.NormalFocus)
                ' Shell does not wait here, so the sign step becomes available as soon as the
                ' build has been launched.
                Button6.Enabled = True

            Catch ex As Exception
                MsgBox(ex.Message + "Another error compiling :(")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Signs &lt;name&gt;_recompiled.apk into &lt;name&gt;_signed.apk by running signapk through
    ''' java with the testkey certificate and private key from _tools.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim appName As String = ""
        If TextBox5.Text = "" Then
            MsgBox("Select the directory first!")
        Else
            Try
                Dim tempstring As String = TextBox5.Text
                Dim look As Integer = 0
                Dim i As Integer

                For i = Len(tempstring) - 1 To 0 Step -1
                    If tempstring.Substring(i, 1).ToLower = Path.DirectorySeparatorChar Then
                        appName = Mid(TextBox5.Text, i + 2, look)
                        Exit For
                    End If
                    look += 1
                Next

                Dim signapk As String = TextBox2.Text
                Dim apk_recompiled As String = CurDir() + "\decompiled_aplications\" + appName + "_recompiled.apk"
                Dim APK_SIGNED As String = CurDir() + "\decompiled_aplications\" + appName + "_signed.apk"
                Dim x509 As String = Application.StartupPath + "\_tools\" + "testkey.x509.pem"
                Dim pk8 As String = Application.StartupPath + "\_tools\" + "testkey.pk8"

                ' The arguments are passed in the order certificate, private key, input APK,
                ' output APK. Enabling Button7 makes the align step available once signing has
                ' been launched.
                Shell("java -jar " + ControlChars.Quote + signapk + ControlChars.Quote + " " + ControlChars.Quote + x509 + ControlChars.Quote + " " + ControlChars.Quote + pk8 + ControlChars.Quote + " " + ControlChars.Quote + apk_recompiled + ControlChars.Quote + " " + ControlChars.Quote + APK_SIGNED + ControlChars.Quote, AppWinStyle.NormalFocus)
                Button7.Enabled = True
            Catch ex As Exception
                MsgBox(ex.Message + "Another error signing :(")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Aligns &lt;name&gt;_signed.apk into &lt;name&gt;_final.apk and then moves both intermediate
    ''' APKs to the Recycle Bin.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        If TextBox5.Text = "" Then
            MsgBox("Select the directory first!")
        Else
            Try
                Dim tempstring3 As String = TextBox5.Text
                Dim look3 As Integer = 0
                Dim i As Integer
                Dim appName As String
                For i = Len(tempstring3) - 1 To 0 Step -1
                    If tempstring3.Substring(i, 1).ToLower = Path.DirectorySeparatorChar Then
                        appName = Mid(TextBox5.Text, i + 2, look3)
                        Exit For
                    End If
                    look3 += 1
                Next

                Dim zipALIGNNER As String = TextBox3.Text
                Dim APK As String
                Dim ALIGNED_APK As String = CurDir() & "\" & appName & "_final.apk"
                APK = CurDir() & "\decompiled_aplications\" & appName & "_signed.apk"
                ' The final True makes Shell wait for zipalign to exit, so the deletions below
                ' run only after alignment, and only if it wrote the final APK. "-f" overwrites an
                ' existing output file, and 4 is the alignment in bytes.
                Dim LAST_WRITE As Date = File.GetLastWriteTime(ALIGNED_APK)
                Shell(ControlChars.Quote + zipALIGNNER + ControlChars.Quote + " -f 4 " + ControlChars.Quote + APK + ControlChars.Quote + " " + ControlChars.Quote + ALIGNED_APK + ControlChars.Quote, AppWinStyle.NormalFocus, True)

                ' Comparing the write time before and after shows whether zipalign produced
                ' output. For a file that still does not exist, GetLastWriteTime returns the same
                ' fixed placeholder time on both calls, so the exception is thrown and nothing is
                ' deleted.
                If File.GetLastWriteTime(ALIGNED_APK) = LAST_WRITE Then Throw New IOException("zipalign did not write " & ALIGNED_APK & ". ")

                Dim DELETEME As String = CurDir() & "\decompiled_aplications\" & appName & "_recompiled.apk"
                ' The file is sent to the Recycle Bin rather than erased. With ThrowException, a
                ' cancelled delete raises an exception that lands in the Catch, so the signed APK
                ' below is kept.
                My.Computer.FileSystem.DeleteFile(DELETEME, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.SendToRecycleBin, Microsoft.VisualBasic.FileIO.UICancelOption.ThrowException)

                DELETEME = CurDir() & "\decompiled_aplications\" & appName & "_signed.apk"
                My.Computer.FileSystem.DeleteFile(DELETEME, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.SendToRecycleBin, Microsoft.VisualBasic.FileIO.UICancelOption.ThrowException)
            Catch ex As Exception
                MsgBox(ex.Message + "Another error zipaligning :(")
            End Try
        End If
    End Sub
End Class
