Imports System.Linq
Imports System.Reflection
Imports System.Xml
Imports Microsoft.Win32
Imports kingstart

''' <summary>
''' Each test starts the program's own form1, the default instance that My.Application makes its
''' main form, in the folder the tests run from (Application.StartupPath): a fresh start, with no
''' config.ks, log.ks, shutdown record or registry entries of an earlier test.
''' </summary>
Public MustInherit Class AppTest
    Implements IDisposable

    Protected Shared ReadOnly Folder As String = Application.StartupPath
    Protected Shared ReadOnly ConfigPath As String = Path.Combine(Folder, "config.ks")
    Protected Shared ReadOnly LogPath As String = Path.Combine(Folder, "log.ks")
    Protected Shared ReadOnly ShutdownLog As String = Environment.GetEnvironmentVariable("SHUTDOWN_STUB_LOG")
    Protected Const ServiceKey As String = "SYSTEM\CurrentControlSet\Services\kingstart"
    Protected Const RunKey As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Run"

    ''' <summary>Texts of the message boxes the program showed; each is closed at once.</summary>
    Protected ReadOnly Dialogs As New List(Of String)
    ''' <summary>What to do with a file dialog when it opens; without it, it is cancelled.</summary>
    Protected FileDialog As Action(Of Form)
    Private ReadOnly watcher As New Timer With {.Interval = 50}
    Private kingsrv As Process

    ''' <summary>
    ''' Mono sends a disposed form's late window messages on, and meets the exception they raise
    ''' with Application.Exit, which would end the runner through form1's End: they are only shown.
    ''' </summary>
    Shared Sub New()
        AddHandler Application.ThreadException, Sub(sender, e) Console.WriteLine(e.Exception.Message)
    End Sub

    Protected Sub New()
        File.Delete(ConfigPath)
        File.Delete(LogPath)
        File.Delete(ShutdownLog)
        Registry.LocalMachine.DeleteSubKeyTree(ServiceKey, False)
        ' Closed at once: Mono writes a key left open about 3 s later, over what a child wrote since.
        Using run As RegistryKey = Registry.LocalMachine.CreateSubKey(RunKey)
            run.DeleteValue("kingstart", False)
        End Using
        AddHandler watcher.Tick, AddressOf CloseDialogs
        watcher.Start()
    End Sub

    Private Sub CloseDialogs(ByVal sender As Object, ByVal e As EventArgs)
        For Each dialog As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If dialog.GetType().Assembly IsNot GetType(Form).Assembly Then Continue For
            Dim text As FieldInfo = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If text IsNot Nothing Then
                Dialogs.Add(CStr(text.GetValue(dialog)))
                Console.WriteLine(Dialogs.Last())
                dialog.Close()
            ElseIf FileDialog IsNot Nothing Then
                FileDialog(dialog)
            Else
                dialog.Close()
            End If
        Next
    End Sub

    ''' <summary>Shows form1 as the program does at its start, and lets it run a moment.</summary>
    Protected Function Start() As form1
        kingstart.My.MyProject.Forms.form1 = Nothing
        kingstart.My.MyProject.Forms.Form2 = Nothing
        kingstart.My.MyProject.Forms.Form3 = Nothing
        Dim main As form1 = kingstart.My.MyProject.Forms.form1
        main.Show()
        Pump(300)
        Return main
    End Function

    Protected Shared Sub Pump(ByVal milliseconds As Integer)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        While watch.ElapsedMilliseconds < milliseconds
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    Protected Shared Function WaitFor(ByVal condition As Func(Of Boolean), ByVal seconds As Integer) As Boolean
        Dim watch As Stopwatch = Stopwatch.StartNew()
        While Not condition() AndAlso watch.Elapsed.TotalSeconds < seconds
            Pump(50)
        End While
        Return condition()
    End Function

    ''' <summary>A click of the user: the control's own OnClick, which raises Click.</summary>
    Protected Shared Sub Click(ByVal control As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {EventArgs.Empty})
        Pump(100)
    End Sub

    ''' <summary>One of the three ways to exit: the 退出 label, the tray menu's 退出, closing the window.</summary>
    Protected Shared Sub ExitBy(ByVal main As form1, ByVal how As String)
        Select Case how
            Case "label" : Click(main.Label15)
            Case "menu" : main.ToolStripMenuItem3.PerformClick()
            Case "window" : main.Close()
        End Select
    End Sub

    ''' <summary>
    ''' What X shows, which Form.Visible does not tell under Mono: whether a window named as the
    ''' form is mapped and in the Normal state, once the window manager has had a moment.
    ''' </summary>
    Protected Shared Function Shown(ByVal form As Form) As Boolean
        Pump(1000)
        For Each line As String In X("xwininfo", "-root -tree").Split(ChrW(10))
            If line.Contains("""" & form.Text & """:") Then
                Dim window As String = line.Trim().Split(" "c)(0)
                If X("xwininfo", "-id " & window).Contains("IsViewable") AndAlso X("xprop", "-id " & window & " WM_STATE").Contains("window state: Normal") Then Return True
            End If
        Next
        Return False
    End Function

    Private Shared Function X(ByVal command As String, ByVal arguments As String) As String
        Using tool As Process = Process.Start(New ProcessStartInfo(command, arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True, .StandardOutputEncoding = Text.Encoding.UTF8})
            Return tool.StandardOutput.ReadToEnd()
        End Using
    End Function

    Protected Shared Function Setting(ByVal name As String) As String
        Dim doc As New XmlDocument
        doc.Load(ConfigPath)
        Return doc.SelectSingleNode("kingstart/config/setting").Attributes(name).Value
    End Function

    Protected Shared Sub WriteConfig(ByVal restart As String, ByVal overtime As Date)
        File.WriteAllText(ConfigPath, "<kingstart><config><setting CheckBox1Ched=""True"" CheckBox2Ched=""False"" CheckBox3Ched=""False"" CheckBox4Ched=""False"" ComboBox1Text=""01"" ComboBox2Text=""00"" ComboBox3Text=""00"" XunhuangrestText=""" & restart & """ overtime=""" & overtime.ToString("yyyy-MM-dd HH:mm:ss") & """ /></config></kingstart>")
    End Sub

    ''' <summary>The kingsrv stand-in, running until the program kills it or the test ends.</summary>
    Protected Sub StartKingsrv()
        kingsrv = Process.Start(Path.Combine(Folder, "kingsrv"))
        Assert.True(WaitFor(Function() Process.GetProcessesByName("kingsrv").Length > 0, 10))
    End Sub

    ''' <summary>
    ''' Runs a scenario of Child in a process of its own, for the jobs that end the program; its
    ''' exit code is 0 when the program ended.
    ''' </summary>
    Protected Shared Function RunChild(ByVal ParamArray args As String()) As Process
        Dim child As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(Folder, "Tests.exe") & """ " & String.Join(" ", args)) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Assert.True(child.WaitForExit(20000), "the child did not end")
        Return child
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        watcher.Dispose()
        If kingsrv IsNot Nothing AndAlso Not kingsrv.HasExited Then kingsrv.Kill()
        kingstart.My.MyProject.Forms.form1 = Nothing
        kingstart.My.MyProject.Forms.Form2 = Nothing
        kingstart.My.MyProject.Forms.Form3 = Nothing
    End Sub
End Class
