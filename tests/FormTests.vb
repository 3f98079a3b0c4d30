Imports System.IO
Imports System.IO.Compression
Imports Xunit

''' <summary>
''' Each Fact drives Form1 through Driver after Start or ChDir sets the current folder; tests that
''' write into Home call Clean first, so files left by an earlier run can't satisfy their checks.
''' </summary>
Public Class FormTests
    <Fact>
    Public Sub StartShowsFoundToolsAndCopiesNeededFilesOnlyOnFirstRun()
        ' Started from another folder, the tools are still found beside the program.
        Dim folder = Path.Combine(Path.GetTempPath(), "art_start_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        ' Under Mono the system folder is "", so the files land in the current folder. One that
        ' is already there is kept.
        File.WriteAllText(Path.Combine(folder, "java.exe"), "installed")
        ' Moving zipalign.exe aside makes the third box show the not-found state; the Finally puts
        ' it back, so later tests in Home still find it even when an assertion here fails.
        Dim zipalign = Path.Combine(Home, "_tools", "sdktools", "zipalign.exe")
        File.Move(zipalign, zipalign & ".away")
        ChDir(folder)
        Try
            Using f As New Form1
                ' Answering returns the text of every message box that Show opened, so this
                ' asserts exactly one box with that text.
                Assert.Equal({"In the first run, some files be copied to system directory."}, Answering(AddressOf f.Show))
                ' The expected text joins Home and a backslash path literally rather than through
                ' Path.Combine, matching what the form puts in the box.
                Assert.Equal(Home & "\_tools\apktool.bat", f.TextBox1.Text)
                Assert.Equal(Color.Green, f.TextBox1.ForeColor)
                Assert.Equal(Home & "\_tools\signapk.jar", f.TextBox2.Text)
                Assert.Equal(Color.Green, f.TextBox2.ForeColor)
                Assert.Equal("Not found", f.TextBox3.Text)
                Assert.Equal(Color.Red, f.TextBox3.ForeColor)
            End Using
        Finally
            File.Move(zipalign & ".away", zipalign)
        End Try
        ' The java.exe written beforehand still holds "installed", so an existing file isn't
        ' overwritten, while aapt.exe and java.dll now match their copies in _tools/needed.
        Assert.Equal("installed", File.ReadAllText(Path.Combine(folder, "java.exe")))
        For Each name In {"aapt.exe", "java.dll"}
            Assert.Equal(File.ReadAllText(Path.Combine(Home, "_tools", "needed", name)), File.ReadAllText(Path.Combine(folder, name)))
        Next
        ' A second Form1 in the same folder finds the files present and opens no box, so the copy
        ' note appears only on the first run.
        Using f As New Form1
            Assert.Empty(Answering(AddressOf f.Show))
        End Using
        ' Where the files can't be written, the start says so and goes on.
        ChDir("/proc")
        Using f As New Form1
            ' Here two boxes open, one more than on the first run that could write.
            Assert.Equal(2, Answering(AddressOf f.Show).Count)
        End Using
    End Sub

    <Fact>
    Public Sub SearchButtonsPutTheChosenFileInTheirBoxInGreen()
        Using f = Start(Home)
            Dim chosen = Path.Combine(Home, "_tools", "testkey.x509.pem")
            ' Each tuple pairs a search button with its box; setting the box to red "Not found"
            ' first means the green path afterwards comes from the click, not from startup.
            For Each tool In {(f.Button1, f.TextBox1), (f.Button2, f.TextBox2), (f.Button3, f.TextBox3)}
                tool.Item2.Text = "Not found"
                tool.Item2.ForeColor = Color.Red
                Answering(AddressOf tool.Item1.PerformClick, PickFile(chosen))
                Assert.Equal(chosen, tool.Item2.Text)
                Assert.Equal(Color.Green, tool.Item2.ForeColor)
            Next
            ' Cancelling leaves the box as it was.
            Answering(AddressOf f.Button1.PerformClick)
            Assert.Equal(chosen, f.TextBox1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub DropTakesTheLastApkNotAlreadyInTheBox()
        Using f = Start(Home)
            ' OnDragDrop is protected, so it is invoked through reflection with a FileDrop
            ' DataObject, as a real drop would raise it.
            Dim drop = Sub(files As String())
                           Dim e As New DragEventArgs(New DataObject(DataFormats.FileDrop, files), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)
                           f.TextBox4.GetType().GetMethod("OnDragDrop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.TextBox4, {e})
                       End Sub
            ' Both a.apk and B.APK match, and the box ends on B.APK, so the later match wins and
            ' the extension's case doesn't matter.
            drop({"/tmp/a.apk", "/tmp/notes.txt", "/tmp/B.APK", "/tmp/README"})
            Assert.Equal("/tmp/B.APK", f.TextBox4.Text)
            ' A drop with no apk in it leaves the box unchanged.
            drop({"/tmp/other.zip"})
            Assert.Equal("/tmp/B.APK", f.TextBox4.Text)
        End Using
    End Sub

    <Fact>
    Public Sub DecompileUnpacksTheApkIntoItsOwnFolder()
        Clean("unpacked")
        Using f = Start(Home)
            f.TextBox4.Text = MakeApk("unpacked")
            ' Answering returns once the click handler does, while the tool may still run, so
            ' Within polls for up to 120000 ms for apktool.yml.
            Assert.Empty(Answering(AddressOf f.Button4.PerformClick))
            Dim folder = Path.Combine(Home, "decompiled_aplications", "unpacked")
            Assert.True(Within(Function() File.Exists(Path.Combine(folder, "apktool.yml"))))
            Assert.Contains("org.example.unpacked", File.ReadAllText(Path.Combine(folder, "AndroidManifest.xml")))
        End Using
    End Sub

    <Fact>
    Public Sub StepsAskForTheirInputFirst()
        Using f = Start(Home)
            Assert.Equal({"Drag and Drop the APK first!"}, Answering(AddressOf f.Button4.PerformClick))
            For Each button In {f.Button5, f.Button6, f.Button7}
                Assert.Equal({"Select the directory first!"}, Answering(AddressOf button.PerformClick))
            Next
            ' A folder without AndroidManifest.xml at its top is refused.
            Dim folder = Path.Combine(Path.GetTempPath(), "art_no_manifest")
            Directory.CreateDirectory(Path.Combine(folder, "res"))
            ' PickFolder opens Desktop, My Computer and each folder down to the path in the
            ' dialog's tree, so the path must exist for its nodes to be found.
            Assert.Equal({"Not a valid directory, 'AndroidManifest.xml' not found"}, Answering(AddressOf f.Button8.PerformClick, PickFolder(folder)))
            Assert.Equal("", f.TextBox5.Text)
        End Using
    End Sub

    <Fact>
    Public Sub RecompileSignAndZipalignMakeTheFinalApk()
        Clean("chain")
        Dim folder = Path.Combine(Home, "decompiled_aplications", "chain")
        ' The folder is prepared by calling apktool directly, so this test doesn't depend on
        ' Button4.
        Assert.Equal(0, Run("apktool", "d -f -o " & folder & " " & MakeApk("chain")))
        Using f = Start(Home)
            Assert.Empty(Answering(AddressOf f.Button8.PerformClick, PickFolder(folder)))
            Assert.Equal(folder, f.TextBox5.Text)

            Assert.Empty(Answering(AddressOf f.Button5.PerformClick))
            ' Written succeeds only once the zip can be opened, so the wait is for a complete
            ' file, not merely an existing one.
            Assert.True(Within(Function() Written(folder & "_recompiled.apk")))

            Assert.Empty(Answering(AddressOf f.Button6.PerformClick))
            Assert.True(Within(Function() Written(folder & "_signed.apk")))

            Assert.Empty(Answering(AddressOf f.Button7.PerformClick))
        End Using
        Dim final = Path.Combine(Home, "chain_final.apk")
        Assert.Equal(0, Run("zipalign", "-c 4 " & final))
        ' The PEM lines without the ----- markers are joined and decoded from base64, then both
        ' sides are compared as hex text so the certificate bytes can be found inside CERT.RSA.
        Dim pem = File.ReadAllLines(Path.Combine(Home, "_tools", "testkey.x509.pem")).Where(Function(l) Not l.StartsWith("-----"))
        Dim certificate = BitConverter.ToString(Convert.FromBase64String(String.Concat(pem)))
        Using zip = ZipFile.OpenRead(final), signature As New MemoryStream
            zip.GetEntry("META-INF/CERT.RSA").Open().CopyTo(signature)
            Assert.Contains(certificate, BitConverter.ToString(signature.ToArray()))
        End Using
        ' The intermediate recompiled and signed files are gone after the last step, leaving only
        ' chain_final.apk.
        Assert.False(File.Exists(folder & "_recompiled.apk"))
        Assert.False(File.Exists(folder & "_signed.apk"))
    End Sub
End Class
