Imports System.IO
Imports System.Reflection
Imports System.Threading

''' <summary>
''' Drives Form1 as a user would, in the program's own folder: answers the boxes and dialogs
''' that a step opens, and makes the APKs that the steps work on.
''' </summary>
Module Driver
    ''' <summary>The folder of ART.exe and its _tools, where the tests run.</summary>
    Public ReadOnly Home As String = Application.StartupPath

    Function Start(folder As String) As Form1
        ChDir(folder)
        Dim f As New Form1
        Answering(AddressOf f.Show)
        Return f
    End Function

    ''' <summary>
    ''' Runs a step; each box or dialog it opens goes to answer, or is closed. Returns the
    ''' messages of the boxes.
    ''' </summary>
    Function Answering(stepToRun As Action, Optional answer As Action(Of Form) = Nothing) As List(Of String)
        Dim messages As New List(Of String), handled As New HashSet(Of Form)
        Dim watch As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler watch.Tick,
            Sub()
                For Each box In Application.OpenForms.OfType(Of Form).Where(Function(x) x.Modal AndAlso handled.Add(x)).ToList()
                    Dim message = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                    If message IsNot Nothing Then messages.Add(message.GetValue(box))
                    If message Is Nothing AndAlso answer IsNot Nothing Then answer(box) Else box.Close()
                Next
            End Sub
        watch.Start()
        Try
            stepToRun()
        Finally
            watch.Dispose()
        End Try
        Return messages
    End Function

    ''' <summary>Types a path into a file dialog and presses Open.</summary>
    Function PickFile(path As String) As Action(Of Form)
        Return Sub(dialog)
                   dialog.Controls.OfType(Of ComboBox).First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.Text = "").Text = path
                   dialog.Controls.OfType(Of Button).First(Function(b) b.Text = "Open").PerformClick()
               End Sub
    End Function

    ''' <summary>
    ''' Opens Desktop, My Computer, the disk and each folder down to path in the folder dialog,
    ''' as a user clicks them, then presses OK.
    ''' </summary>
    Function PickFolder(path As String) As Action(Of Form)
        Dim steps As New List(Of String) From {"Desktop://", "MyComputer://"}
        Dim folder = path
        Do While folder IsNot Nothing
            steps.Insert(2, folder)
            folder = IO.Path.GetDirectoryName(folder)
        Loop
        Return Sub(dialog)
                   Dim tree = dialog.Controls.OfType(Of TreeView).First()
                   Dim nodes = tree.Nodes
                   For Each tag In steps
                       tree.SelectedNode = nodes.Cast(Of TreeNode).First(Function(n) CStr(n.Tag) = tag)
                       tree.SelectedNode.Expand()
                       nodes = tree.SelectedNode.Nodes
                   Next
                   dialog.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
               End Sub
    End Function

    ''' <summary>Waits, within two minutes, for a tool that Shell didn't wait for.</summary>
    Function Within(done As Func(Of Boolean)) As Boolean
        Return SpinWait.SpinUntil(done, 120000)
    End Function

    ''' <summary>True once a tool has finished writing the zip at path.</summary>
    Function Written(path As String) As Boolean
        Try
            Compression.ZipFile.OpenRead(path).Dispose()
            Return True
        Catch
            Return False
        End Try
    End Function

    Function Run(tool As String, arguments As String) As Integer
        Using p = Process.Start(New ProcessStartInfo(tool, arguments) With {.UseShellExecute = False})
            p.WaitForExit()
            Return p.ExitCode
        End Using
    End Function

    ''' <summary>Builds a small APK with aapt.</summary>
    Function MakeApk(name As String) As String
        Dim source = Path.Combine(Path.GetTempPath(), name & "_src")
        Directory.CreateDirectory(Path.Combine(source, "res", "values"))
        File.WriteAllText(Path.Combine(source, "AndroidManifest.xml"),
            "<manifest xmlns:android=""http://schemas.android.com/apk/res/android"" package=""org.example." & name & """><application android:label=""@string/app_name"" /></manifest>")
        File.WriteAllText(Path.Combine(source, "res", "values", "strings.xml"), "<resources><string name=""app_name"">" & name & "</string></resources>")
        Dim apk = Path.Combine(Path.GetTempPath(), name & ".apk")
        Run("aapt", "package -f -M " & source & "/AndroidManifest.xml -S " & source & "/res -I /usr/share/android-framework-res/framework-res.apk -F " & apk)
        Return apk
    End Function

    ''' <summary>Removes what an earlier run left in the program's folder for this app.</summary>
    Sub Clean(name As String)
        Dim folder = Path.Combine(Home, "decompiled_aplications", name)
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        File.Delete(folder & "_recompiled.apk")
        File.Delete(folder & "_signed.apk")
        File.Delete(Path.Combine(Home, name & "_final.apk"))
    End Sub
End Module
