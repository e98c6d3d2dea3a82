' Schedules a forced shutdown or restart of the machine, either at a moment picked in
' DateTimePicker1 or a chosen number of days ahead at a chosen hour and minute. It shows a live
' clock and countdown, keeps a text log in log.ks and keeps its settings as attributes of
' kingstart/config/setting in config.ks beside the executable. Load creates any missing file,
' reads the settings and, when XunhuangrestText is 1, resumes the saved countdown from "overtime".
' Label13 arms a countdown by setting countdownSeconds and countdownEnd and starting Timer2, whose
' tick runs the shutdown command once under a second remains; in the days-ahead mode with no
' kingsrv process running, it also saves the target and writes service and Run entries to the
' registry for kingsrv.exe in the same folder, and Label14 removes them. Label13.Enabled is the
' shared armed flag, and the exit paths and status labels branch on it together with whether a
' process named kingsrv exists.
Imports System.IO
Imports System.Text
Imports System.Xml
Imports Microsoft.VisualBasic

''' <summary>
''' Label13.Enabled doubles as program state: False means a countdown was armed by Label13_Click or
''' restored by Load, True means idle. RadioButton1 and RadioButton2 pick the time mode,
''' RadioButton3 and RadioButton4 pick the action (shutdown or restart), and the click handlers keep
''' each pair consistent.
''' </summary>
Public Class form1
    ''' <summary>
    ''' countdownEnd is the moment the countdown ends, and countdownSeconds is the number of seconds
    ''' until then when it was started.
    ''' </summary>
    Private countdownEnd As Date
    ''' <summary>
    ''' Whole seconds from arming to the target as DateDiff counts them; a negative value means the
    ''' target has already passed, and then Timer2 is stopped instead of started.
    ''' </summary>
    Private countdownSeconds As Integer

    ''' <summary>
    ''' Win32 entry behind the three-argument overload; passing -1 for both sizes asks Windows to
    ''' trim the process's working set, moving its pages out of physical memory.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("kernel32.dll", EntryPoint:="SetProcessWorkingSetSize", CharSet:=System.Runtime.InteropServices.CharSet.Auto, SetLastError:=True)>
    Private Shared Function SetProcessWorkingSetSize(ByVal procHandle As IntPtr, ByVal min As Int32, ByVal max As Int32) As Boolean
    End Function

    ''' <summary>
    ''' Trims this process's memory on each Timer1 tick. Overload resolution picks the shared
    ''' DllImport by its three arguments. Any exception is shown in a message box and not rethrown,
    ''' so the tick carries on.
    ''' </summary>
    Sub SetProcessWorkingSetSize()
        Try
            Dim thisProc As Process = Process.GetCurrentProcess()
            SetProcessWorkingSetSize(thisProc.Handle, -1, -1)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Every close except one caused by Windows shutting down is cancelled, which lets the
    ''' scheduled shutdown or restart through. What happens instead depends on whether a process
    ''' named kingsrv exists, whether a countdown is armed (Label13 disabled) and whether the
    ''' days-ahead mode RadioButton2 is selected. Armed or with kingsrv running, Form2 is shown with
    ''' a matching question; idle with no kingsrv, the program ends at once. Label15_Click and
    ''' ToolStripMenuItem3_Click repeat this logic and these texts, so change all three together.
    ''' </summary>
    Private Sub form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing '阻止其它方法无法关闭
        If e.CloseReason <> CloseReason.WindowsShutDown Then
            e.Cancel = True '提示窗口
            If Process.GetProcessesByName("kingsrv").Length = 0 Then
                If Label13.Enabled = False Then
                    If RadioButton2.Checked = True Then
                        ' Dropped so Form2 is not held behind this window; Form2 is also kept off
                        ' the taskbar.
                        TopMost = False
                        Form2.ShowInTaskbar = False
                        Form2.Show()
                        Form2.Label3.Text = "    由于kingsrv后台服务需重启后才" & vbCrLf & "运行,首次间隔循环重启需kingstart" & vbCrLf & "前台执行。如果退出,程序将终止本次" & vbCrLf & "执行并停止间隔循环操作,你确定要退" & vbCrLf & "出吗?"
                    Else
                        TopMost = False
                        Form2.ShowInTaskbar = False
                        Form2.Show()
                        Form2.Label3.Text = "    如果退出，程序将终止本次操作," & vbCrLf & "你确定要退出吗?"
                    End If
                Else
                    ' The tray icon is hidden first because End stops the process without the
                    ' usual form teardown, which would otherwise leave the icon in the
                    ' notification area until the pointer passes over it.
                    NotifyIcon1.Visible = False
                    End
                End If
            Else
                TopMost = False
                Form2.ShowInTaskbar = False
                Form2.Show()
                Form2.Label3.Text = "    kingsrv后台服务正在运行.如果" & vbCrLf & "退出,程序将停止监控(如需再次监控," & vbCrLf & "可重新打开前台),但不影响后台操作," & vbCrLf & "你确定要退出监控吗?"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs start-up in a fixed order: single-instance check, clock, make sure log.ks and config.ks
    ''' exist, read the settings into the controls, restore an armed run, set the log buttons, then
    ''' optionally go to the tray. The files must exist before the settings are read, because
    ''' setting CheckBox1 can raise CheckBox1_CheckedChanged, which reads log.ks.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Mono raises Load again whenever the window is re-created, as a change of ShowInTaskbar
        ' does; Windows raises it once, so only the first one runs.
        Static loaded As Boolean
        If loaded Then Exit Sub
        loaded = True
        ' Single-instance check by process name. A second copy tells the user and ends.
        Dim procList As Process() = Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)
        If procList.Length > 1 Then
            MessageBox.Show("同一程序已在运行!")
            NotifyIcon1.Visible = False
            End
        End If

        '当前时间显示
        Label1.Text = "现在时间:" & Format(Date.Now, "yyyy-MM-dd dddd HH:mm:ss")

        '检测文件
        'log.ks
        If File.Exists(Application.StartupPath & "\log.ks") Then
            ' FileClose with no arguments closes every file opened through FileOpen; none is open
            ' here, so it has no effect.
            FileClose()
        Else
            ' Opening for Output creates an empty file; the StreamWriter then appends the log
            ' heading. log.ks is written and read with Encoding.Default in every handler of this
            ' form.
            FileOpen(1, Application.StartupPath & "\log.ks", OpenMode.Output)
            FileClose()
            Dim writer As StreamWriter
            writer = New StreamWriter(Application.StartupPath & "\log.ks", True, System.Text.Encoding.Default)
            writer.Write("记录功能已启用")
            writer.Close()
        End If
        'config.ks
        If File.Exists(Application.StartupPath & "\config.ks") Then
            FileClose()
        Else
            ' A missing config.ks is seeded from TextBox2's text, which Label12_Click also uses to
            ' reset; that text must therefore be a complete settings document carrying every
            ' attribute read below.
            FileOpen(1, Application.StartupPath & "\config.ks", OpenMode.Output)
            FileClose()
            Dim writer As StreamWriter
            writer = New StreamWriter(Application.StartupPath & "\config.ks", True, System.Text.Encoding.UTF8)
            writer.Write(TextBox2.Text)
            writer.Close()
        End If


        '读入配置
        Dim strxmlval As String
        Dim xmlreader As XmlTextReader
        strxmlval = Application.StartupPath & "\config.ks"
        xmlreader = New XmlTextReader(strxmlval)
        ' With no resolver, a DTD or external entity named in config.ks is not fetched.
        xmlreader.XmlResolver = Nothing
        ' Read moves to the first start element, skipping any XML declaration; XmlDocument.Load
        ' then consumes the rest of the reader, and closing the reader inside the loop makes the
        ' next Read return False, so the body runs at most once.
        While xmlreader.Read()
            If xmlreader.IsStartElement() Then
                Dim xmldom As XmlDocument = New XmlDocument
                xmldom.Load(xmlreader)
                Dim confignode As XmlNode
                ' The string indexer returns the first child element with that name, or Nothing; a
                ' file lacking kingstart, config, setting or any attribute read below throws a
                ' NullReferenceException out of Load.
                confignode = xmldom.SelectSingleNode("kingstart")("config")
                Dim settingnode As XmlNode
                settingnode = confignode("setting")
                ' The attributes hold the text True or False as written by the CheckBox Click
                ' handlers, and VB converts it to Boolean; any other text throws an
                ' InvalidCastException.
                CheckBox1.Checked = settingnode.Attributes("CheckBox1Ched").Value
                CheckBox2.Checked = settingnode.Attributes("CheckBox2Ched").Value
                CheckBox3.Checked = settingnode.Attributes("CheckBox3Ched").Value
                CheckBox4.Checked = settingnode.Attributes("CheckBox4Ched").Value
                ComboBox1.Text = settingnode.Attributes("ComboBox1Text").Value
                ComboBox2.Text = settingnode.Attributes("ComboBox2Text").Value
                ComboBox3.Text = settingnode.Attributes("ComboBox3Text").Value
                ' TextBox3 holds XunhuangrestText, set to 1 by Label13_Click when it saves a run
                ' and to 0 by Label14_Click; TextBox4 holds "overtime", the saved target in
                ' yyyy-MM-dd HH:mm:ss form.
                TextBox3.Text = settingnode.Attributes("XunhuangrestText").Value
                TextBox4.Text = settingnode.Attributes("overtime").Value
                xmlreader.Close()
            End If
        End While
        ' The text is compared as a number, so "1" matches; text that is not numeric throws here.
        If TextBox3.Text = 1 Then '如果未关机
            Label12.Enabled = False
            Label13.Enabled = False
            Label14.Enabled = True
            Label16.Enabled = True
            Label17.Enabled = True
            ComboBox1.Enabled = False
            ComboBox2.Enabled = False
            ComboBox3.Enabled = False
            RadioButton1.Enabled = False
            RadioButton2.Enabled = False
            RadioButton3.Enabled = False
            RadioButton4.Enabled = False
            CheckBox4.Enabled = False
            ' overtime is parsed as a Date in the current culture. The countdown is rebuilt from
            ' the saved target, so a run survives a restart of this program: with the target at
            ' 04:30:00 and Load at 04:20:00, countdownSeconds is 600.
            Dim localtime As Date = TextBox4.Text
            Label16.Text = "关启时间:" & Format(localtime, "yyyy-MM-dd dddd HH:mm:ss")
            countdownSeconds = DateDiff("s", Date.Now, TextBox4.Text)
            ' A target already passed clears the two labels and starts no countdown, while Label13
            ' and the other locked controls stay disabled.
            If countdownSeconds < 0 Then
                Timer2.Stop()
                Label16.Enabled = False
                Label17.Enabled = False
                Label16.Text = "关启时间:"
                Label17.Text = "倒数时间:"
            Else
                countdownEnd = Now.AddSeconds(countdownSeconds)
                Timer2.Start()
            End If

            ' With no kingsrv process running, Form3 is shown with a prompt about the unfinished
            ' run.
            If Process.GetProcessesByName("kingsrv").Length = 0 Then
                TopMost = False
                Form3.ShowInTaskbar = False
                Form3.Show()
                Form3.Label3.Text = "   由于程序未正常退出,上次操作仍" & vbCrLf & "继续.如果想终止上次操作,请点击确" & vbCrLf & "认;如果想继续上次操作,请点击取消." & vbCrLf & "你确认要终止上次操作吗?"
            End If
        End If



        '读入checkbox并确定label的状态
        If CheckBox1.Checked Then
            ' Label2 (clear log) and Label3 (export log) only work while logging is on.
            Label2.Enabled = True
            Label3.Enabled = True
        Else
            Label2.Enabled = False
            Label3.Enabled = False
        End If

        '程序打开时到托盘
        ' Put off until Show, which follows Load, has made the form visible: under Mono a window
        ' re-created for ShowInTaskbar during Load leaves the first one shown, and re-creating a
        ' minimised one never ends, so the taskbar button goes before the minimise.
        If CheckBox2.Checked = True Then
            Me.BeginInvoke(New MethodInvoker(Sub()
                                                 ShowInTaskbar = False
                                                 Me.WindowState = FormWindowState.Minimized
                                                 Me.Hide()
                                             End Sub))
        End If

    End Sub

    ''' <summary>
    ''' Refreshes the clock, trims memory and sets two status lines: Label18 for this form and
    ''' Label20 for the kingsrv service. The service shows green as running only when a kingsrv
    ''' process exists and a countdown is armed; a kingsrv process with this form idle is reported
    ''' the same as no service.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        '当前时间显示
        Label1.Text = "现在时间:" & Format(Date.Now, "yyyy-MM-dd dddd HH:mm:ss")
        SetProcessWorkingSetSize()
        If Process.GetProcessesByName("kingsrv").Length = 0 Then
            If Label13.Enabled = False Then
                Label18.Text = "kingstart前台正在执行"
                Label18.ForeColor = Color.ForestGreen
                Label20.Text = "kingsrv后台服务已停止"
                Label20.ForeColor = Color.IndianRed
            Else
                Label18.Text = "kingstart前台等待操作"
                Label18.ForeColor = Color.IndianRed
                Label20.Text = "kingsrv后台服务已停止"
                Label20.ForeColor = Color.IndianRed
            End If
        Else
            If Label13.Enabled = False Then
                Label18.Text = "kingstart前台正在监控"
                Label18.ForeColor = Color.ForestGreen
                Label20.Text = "kingsrv后台服务正运行"
                Label20.ForeColor = Color.ForestGreen
            Else
                Label18.Text = "kingstart前台等待操作"
                Label18.ForeColor = Color.IndianRed
                Label20.Text = "kingsrv后台服务已停止"
                Label20.ForeColor = Color.IndianRed
            End If
        End If
    End Sub


    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
        ' Characters in the Format pattern that are not date specifiers, including the heading and
        ' the line break, pass through as literals, and dddd gives the weekday name; the trailing
        ' words are appended after formatting.
        TextBox1.Text = Format(Date.Now, "记录功能已启用" & vbCrLf & "yyyy-MM-dd dddd HH:mm:ss") & " " & "记录清空"
        Dim writer As StreamWriter
        writer = New StreamWriter(Application.StartupPath & "\log.ks", False, Encoding.Default)
        writer.Write(TextBox1.Text)
        writer.Close()
        ' Moves the caret to the end so the newest line stays in view.
        TextBox1.SelectionStart = Len(TextBox1.Text)
    End Sub

    ''' <summary>
    ''' Resets everything to defaults: config.ks is overwritten with TextBox2's text and read back
    ''' into the controls, log.ks is reset to the heading alone, and the controls return to idle
    ''' with the days-ahead restart mode selected. It neither stops kingsrv nor touches the
    ''' registry; Label14_Click does that.
    ''' </summary>
    Private Sub Label12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label12.Click
        Dim writer As StreamWriter
        writer = New StreamWriter(Application.StartupPath & "\config.ks", False, System.Text.Encoding.UTF8)
        writer.Write(TextBox2.Text)
        writer.Close()
        '读入配置
        Dim strxmlval As String
        Dim xmlreader As XmlTextReader
        strxmlval = Application.StartupPath & "\config.ks"
        xmlreader = New XmlTextReader(strxmlval)
        xmlreader.XmlResolver = Nothing
        ' The reader is only closed after the loop; XmlDocument.Load has already read it to the
        ' end, so the next Read returns False.
        While xmlreader.Read()
            If xmlreader.IsStartElement() Then
                Dim xmldom As XmlDocument = New XmlDocument
                xmldom.Load(xmlreader)
                Dim confignode As XmlNode
                confignode = xmldom.SelectSingleNode("kingstart")("config")
                Dim settingnode As XmlNode
                settingnode = confignode("setting")
                CheckBox1.Checked = settingnode.Attributes("CheckBox1Ched").Value
                CheckBox2.Checked = settingnode.Attributes("CheckBox2Ched").Value
                CheckBox3.Checked = settingnode.Attributes("CheckBox3Ched").Value
                CheckBox4.Checked = settingnode.Attributes("CheckBox4Ched").Value
                ComboBox1.Text = settingnode.Attributes("ComboBox1Text").Value
                ComboBox2.Text = settingnode.Attributes("ComboBox2Text").Value
                ComboBox3.Text = settingnode.Attributes("ComboBox3Text").Value
                TextBox3.Text = settingnode.Attributes("XunhuangrestText").Value

            End If
        End While
        ' Both branches leave log.ks holding only the heading: the first overwrites an existing
        ' file, the second creates one and appends to it while it is empty.
        If File.Exists(Application.StartupPath & "\log.ks") Then
            FileClose()
            TextBox1.Text = "记录功能已启用"
            Dim writer1 As StreamWriter
            writer1 = New StreamWriter(Application.StartupPath & "\log.ks", False, System.Text.Encoding.Default)
            writer1.Write(TextBox1.Text)
            writer1.Close()
            TextBox1.SelectionStart = Len(TextBox1.Text)
        Else
            FileOpen(1, Application.StartupPath & "\log.ks", OpenMode.Output)
            FileClose()
            Dim writer2 As StreamWriter
            writer2 = New StreamWriter(Application.StartupPath & "\log.ks", True, System.Text.Encoding.Default)
            writer2.Write("记录功能已启用")
            writer2.Close()
            TextBox1.SelectionStart = Len(TextBox1.Text)
        End If

        RadioButton1.Checked = False
        RadioButton2.Checked = True
        RadioButton3.Checked = False
        RadioButton4.Checked = True
        RadioButton1.Enabled = True
        RadioButton2.Enabled = True
        RadioButton3.Enabled = True
        RadioButton4.Enabled = True
        ComboBox1.Enabled = True
        ComboBox2.Enabled = True
        ComboBox3.Enabled = True
        DateTimePicker1.Enabled = False
        ' When this changes the box, CheckBox1_CheckedChanged reloads log.ks into TextBox1.
        ' Setting Checked in code does not raise Click, so CheckBox1_Click does not rewrite
        ' config.ks.
        CheckBox1.Checked = True
        Label2.Enabled = True
        Label3.Enabled = True
        Label13.Enabled = True
        Label14.Enabled = False
        Label16.Enabled = False
        Label17.Enabled = False
        CheckBox2.Enabled = True
        CheckBox4.Enabled = True
        ' Stopped so that a countdown armed before the reset does not fire.
        Timer2.Stop()
        Label16.Text = "关启时间:"
        Label17.Text = "倒数时间:"
        xmlreader.Close()
    End Sub

    ''' <summary>
    ''' Choosing restart turns the days-ahead mode back on and makes it selectable again;
    ''' RadioButton3_Click disables it, which keeps the days-ahead mode paired with restart.
    ''' </summary>
    Private Sub RadioButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.Click
        RadioButton4.Checked = True
        RadioButton3.Checked = False
        RadioButton2.Checked = True
        RadioButton2.Enabled = True
        DateTimePicker1.Enabled = False
        ComboBox1.Enabled = True
        ComboBox2.Enabled = True
        ComboBox3.Enabled = True
        CheckBox4.Enabled = True
    End Sub

    ''' <summary>
    ''' Choosing shutdown forces the fixed-moment mode and locks the days-ahead controls.
    ''' </summary>
    Private Sub RadioButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.Click
        RadioButton3.Checked = True
        RadioButton4.Checked = False
        RadioButton1.Checked = True
        RadioButton2.Enabled = False
        DateTimePicker1.Enabled = True
        ComboBox1.Enabled = False
        ComboBox2.Enabled = False
        ComboBox3.Enabled = False
        CheckBox4.Enabled = False
        ' yyyyMMddHHmm strings have a fixed width, so comparing them as text orders them by time,
        ' to the minute. With the clock at 14:30:45 and the picker at 14:30:59 both end in 1430,
        ' so the picker is moved one minute ahead.
        Dim timingtime1 As String = Format(Now, "yyyyMMddHHmm")
        Dim timingtime2 As String = Format(DateTimePicker1.Value, "yyyyMMddHHmm")

        If timingtime2 <= timingtime1 Then
            ' VB converts the string from ToString back to a Date, and seconds are kept. Setting
            ' Value raises DateTimePicker1_ValueChanged, which finds the value ahead and leaves
            ' it.
            DateTimePicker1.Value = Now.AddMinutes(1).ToString() '如果定期时间不晚于当前时间则设为当前时间+1分钟
        End If
    End Sub

    ''' <summary>
    ''' Fixed-moment mode; the same past-time check as in RadioButton3_Click is applied to the
    ''' picker's current value.
    ''' </summary>
    Private Sub RadioButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.Click
        RadioButton2.Checked = False
        RadioButton1.Checked = True
        DateTimePicker1.Enabled = True
        ComboBox1.Enabled = False
        ComboBox2.Enabled = False
        ComboBox3.Enabled = False
        CheckBox4.Enabled = False
        Dim timingtime1 As String = Format(Now, "yyyyMMddHHmm")
        Dim timingtime2 As String = Format(DateTimePicker1.Value, "yyyyMMddHHmm")

        If timingtime2 <= timingtime1 Then
            DateTimePicker1.Value = Now.AddMinutes(1).ToString() '如果定期时间不晚于当前时间则设为当前时间+1分钟
        End If
    End Sub

    ''' <summary>
    ''' Days-ahead mode; Label13_Click reads ComboBox1, ComboBox2 and ComboBox3 when it arms.
    ''' </summary>
    Private Sub RadioButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.Click
        RadioButton2.Checked = True
        RadioButton1.Checked = False
        ComboBox1.Enabled = True
        ComboBox2.Enabled = True
        ComboBox3.Enabled = True
        DateTimePicker1.Enabled = False
    End Sub

    ''' <summary>
    ''' Writes the log as shown in TextBox1, not log.ks itself, to the chosen file, replacing any
    ''' existing file; the dialog starts in the desktop folder.
    ''' </summary>
    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click
        sfd.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        If sfd.ShowDialog() = DialogResult.OK AndAlso sfd.FileName <> "" Then
            My.Computer.FileSystem.WriteAllText(sfd.FileName, TextBox1.Text, False)
        End If
    End Sub

    ''' <summary>
    ''' Unchecking only replaces TextBox1's text with a notice; log.ks is kept and Timer2_Tick still
    ''' appends to it. Checking reads the whole of log.ks back; Load creates that file before any
    ''' code that can raise this handler.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = False Then
            TextBox1.Text = "记录功能未启用"
            Label2.Enabled = False
            Label3.Enabled = False
        Else
            Label2.Enabled = True
            Label3.Enabled = True
            Dim log As StreamReader
            log = New StreamReader(Application.StartupPath & "\log.ks", System.Text.Encoding.Default)
            TextBox1.Text = log.ReadToEnd()
            log.Close()
        End If
        TextBox1.SelectionStart = Len(TextBox1.Text)
        TextBox1.ScrollToCaret()
    End Sub


    ''' <summary>
    ''' Arms a countdown. Clearing Label13.Enabled sets the armed state read by the exit paths and
    ''' Timer1_Tick, and the mode and action controls stay locked until Label14_Click or
    ''' Label12_Click. In fixed-moment mode the target is the picker value; in days-ahead mode it is
    ''' built from the combo boxes, and only in that mode is the target saved and the service
    ''' registered.
    ''' </summary>
    Private Sub Label13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label13.Click


        Label12.Enabled = False
        Label13.Enabled = False
        Label14.Enabled = True
        Label16.Enabled = True
        Label17.Enabled = True
        RadioButton1.Enabled = False
        RadioButton2.Enabled = False
        RadioButton3.Enabled = False
        RadioButton4.Enabled = False
        CheckBox4.Enabled = False
        DateTimePicker1.Enabled = False
        ComboBox1.Enabled = False
        ComboBox2.Enabled = False
        ComboBox3.Enabled = False
        Dim shownDate As String
        Dim hhmmss As String
        Dim savedDate As String
        Dim shownTime As String
        Dim savedTime As String
        If RadioButton1.Checked = True Then
            Label16.Text = "关启时间:" & DateTimePicker1.Value.ToString("yyyy-MM-dd dddd HH:mm:ss")
            ' For example, with the picker 90 seconds ahead, countdownSeconds is 90 and
            ' countdownEnd is now plus 90 seconds; Timer2_Tick counts down against countdownEnd.
            countdownSeconds = DateDiff("s", Date.Now, DateTimePicker1.Value)
            If countdownSeconds < 0 Then
                Timer2.Stop()
                Label16.Enabled = False
                Label17.Enabled = False
            Else
                countdownEnd = Now.AddSeconds(countdownSeconds)
                Timer2.Start()
            End If

        End If
        If RadioButton2.Checked = True Then
            ' The target is today's date plus the chosen number of days (01 to 360), at the chosen
            ' hour and minute, with seconds set to 00. For example, days "03", hour "04", minute
            ' "30" gives the date three days after today at 04:30:00. shownTime carries the weekday
            ' name for display. savedTime leaves it out and is the value saved as "overtime".
            shownDate = Now.Date.AddDays(ComboBox1.Text).ToString("yyyy-MM-dd dddd")
            savedDate = Now.Date.AddDays(ComboBox1.Text).ToString("yyyy-MM-dd")
            hhmmss = " " & ComboBox2.Text & ":" & ComboBox3.Text & ":00"
            shownTime = shownDate & hhmmss
            savedTime = savedDate & hhmmss
            Label16.Text = "关启时间:" & shownTime
            countdownSeconds = DateDiff("s", Date.Now, shownTime)
            If countdownSeconds < 0 Then
                Timer2.Stop()
                Label16.Enabled = False
                Label17.Enabled = False
            Else
                countdownEnd = Now.AddSeconds(countdownSeconds)
                Timer2.Start()
            End If
            ' The run is saved and the service registered only when no kingsrv process is already
            ' running.
            If Process.GetProcessesByName("kingsrv").Length = 0 Then
                Dim strxmlval As String
                Dim xmlreader As XmlTextReader
                strxmlval = Application.StartupPath & "\config.ks"
                xmlreader = New XmlTextReader(strxmlval)
                xmlreader.XmlResolver = Nothing


                While xmlreader.Read()
                    If xmlreader.IsStartElement() Then
                        Dim xmldom As XmlDocument = New XmlDocument
                        xmldom.Load(xmlreader)
                        Dim confignode As XmlNode
                        confignode = xmldom.SelectSingleNode("kingstart")("config")
                        Dim settingnode As XmlNode
                        settingnode = confignode("setting")
                        ' Marks a run in progress, so the next Load restores the countdown from
                        ' overtime.
                        TextBox3.Text = 1
                        settingnode.Attributes("ComboBox1Text").Value = ComboBox1.Text
                        settingnode.Attributes("ComboBox2Text").Value = ComboBox2.Text
                        settingnode.Attributes("ComboBox3Text").Value = ComboBox3.Text
                        settingnode.Attributes("XunhuangrestText").Value = TextBox3.Text
                        settingnode.Attributes("overtime").Value = savedTime
                        ' The reader still holds config.ks open, so it is closed before Save
                        ' writes to the same path; closing also ends the loop.
                        xmlreader.Close()
                        xmldom.Save(strxmlval)
                    End If
                End While

                ' These values under Services\kingstart define a Windows service with display name
                ' kingsrv running kingsrv.exe from this folder. Values written straight to the
                ' registry are read by the service manager at the next boot, so the service first
                ' runs after a restart. Writing under HKLM needs administrator rights.
                CreateObject("Wscript.Shell").RegWrite("HKLM\SYSTEM\CurrentControlSet\Services\kingstart\DisplayName", "kingsrv", "REG_SZ")
                CreateObject("Wscript.Shell").RegWrite("HKLM\SYSTEM\CurrentControlSet\Services\kingstart\Description", "kingstart间隔重启程序的子服务——当需要系统开机（未登陆账号）时启动间隔重启功能，就需要启动此子服务", "REG_SZ")
                ' Quoted, so that a folder path with spaces names no other program.
                CreateObject("Wscript.Shell").RegWrite("HKLM\SYSTEM\CurrentControlSet\Services\kingstart\ImagePath", """" & Application.StartupPath & "\kingsrv.exe""", "REG_EXPAND_SZ")
                CreateObject("Wscript.Shell").RegWrite("HKLM\SYSTEM\CurrentControlSet\Services\kingstart\ObjectName", "LocalSystem", "REG_SZ")
                ' Type 16 is a service in its own process, Start 2 starts it automatically at
                ' boot, and ErrorControl 1 logs a failure to start and continues booting.
                CreateObject("Wscript.Shell").RegWrite("HKLM\SYSTEM\CurrentControlSet\Services\kingstart\Type", 16, "REG_DWORD")
                CreateObject("Wscript.Shell").RegWrite("HKLM\SYSTEM\CurrentControlSet\Services\kingstart\Start", 2, "REG_DWORD")
                CreateObject("Wscript.Shell").RegWrite("HKLM\SYSTEM\CurrentControlSet\Services\kingstart\ErrorControl", 1, "REG_DWORD")
                ' A name ending in a backslash makes RegWrite create a key rather than a value;
                ' Label14_Click deletes these two subkeys before the service key.
                CreateObject("Wscript.Shell").RegWrite("HKLM\SYSTEM\CurrentControlSet\Services\kingstart\Enum\", "", "REG_SZ")
                CreateObject("Wscript.Shell").RegWrite("HKLM\SYSTEM\CurrentControlSet\Services\kingstart\Security\", "", "REG_SZ")
                ' With CheckBox4 unchecked, this program is also added to the machine-wide Run
                ' list so it starts at each logon; Label14_Click deletes that value again.
                If CheckBox4.Checked = False Then
                    CreateObject("Wscript.Shell").RegWrite("HKLM\SOFTWARE\Microsoft\Windows\CurrentVersion\Run\kingstart", """" & Application.StartupPath & "\kingstart.exe""", "REG_SZ")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same exit logic and prompts as form1_FormClosing.
    ''' </summary>
    Private Sub Label15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label15.Click
        If Process.GetProcessesByName("kingsrv").Length = 0 Then
            If Label13.Enabled = False Then
                If RadioButton2.Checked = True Then
                    TopMost = False
                    Form2.ShowInTaskbar = False
                    Form2.Show()
                    Form2.Label3.Text = "    由于kingsrv后台服务需重启后才" & vbCrLf & "运行,首次间隔循环重启需kingstart" & vbCrLf & "前台执行。如果退出,程序将终止本次" & vbCrLf & "执行并停止间隔循环操作,你确定要退" & vbCrLf & "出吗?"
                Else
                    TopMost = False
                    Form2.ShowInTaskbar = False
                    Form2.Show()
                    Form2.Label3.Text = "    如果退出，程序将终止本次操作," & vbCrLf & "你确定要退出吗?"
                End If
            Else
                NotifyIcon1.Visible = False
                End
            End If
        Else
            TopMost = False
            Form2.ShowInTaskbar = False
            Form2.Show()
            Form2.Label3.Text = "    kingsrv后台服务正在运行.如果" & vbCrLf & "退出,程序将停止监控(如需再次监控," & vbCrLf & "可重新打开前台),但不影响后台操作," & vbCrLf & "你确定要退出监控吗?"
        End If
    End Sub

    ''' <summary>
    ''' Serves both the tray icon's double-click and the first tray menu item; the order Normal,
    ''' then back on the taskbar, then Show is the one the SizeChanged summary depends on.
    ''' </summary>
    Private Sub NotifyIcon1_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotifyIcon1.MouseDoubleClick, ToolStripMenuItem1.Click
        Me.WindowState = FormWindowState.Normal
        Me.ShowInTaskbar = True
        Me.Show()
    End Sub

    ''' <summary>
    ''' Same exit logic and prompts as form1_FormClosing.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        If Process.GetProcessesByName("kingsrv").Length = 0 Then
            If Label13.Enabled = False Then
                If RadioButton2.Checked = True Then
                    TopMost = False
                    Form2.ShowInTaskbar = False
                    Form2.Show()
                    Form2.Label3.Text = "    由于kingsrv后台服务需重启后才" & vbCrLf & "运行,首次间隔循环重启需kingstart" & vbCrLf & "前台执行。如果退出,程序将终止本次" & vbCrLf & "执行并停止间隔循环操作,你确定要退" & vbCrLf & "出吗?"
                Else
                    TopMost = False
                    Form2.ShowInTaskbar = False
                    Form2.Show()
                    Form2.Label3.Text = "    如果退出，程序将终止本次操作," & vbCrLf & "你确定要退出吗?"
                End If
            Else
                NotifyIcon1.Visible = False
                End
            End If
        Else
            TopMost = False
            Form2.ShowInTaskbar = False
            Form2.Show()
            Form2.Label3.Text = "    kingsrv后台服务正在运行.如果" & vbCrLf & "退出,程序将停止监控(如需再次监控," & vbCrLf & "可重新打开前台),但不影响后台操作," & vbCrLf & "你确定要退出监控吗?"
        End If
    End Sub


    ''' <summary>
    ''' Stops a run: ends every kingsrv process, removes the service and Run entries when a saved
    ''' run is marked, writes XunhuangrestText 0 to config.ks and returns the controls to idle. The
    ''' registry is only cleaned when TextBox3 is "1", that is, when Label13_Click or Load marked a
    ''' saved run.
    ''' </summary>
    Friend Sub Label14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label14.Click
        Dim i As Integer
        Dim myProcess As Process()
        If Process.GetProcessesByName("kingsrv").Length > 0 Then
            myProcess = Process.GetProcessesByName("kingsrv")
            For i = 0 To myProcess.Length - 1
                ' Kill ends the process directly, not through the service manager.
                myProcess(i).Kill()
            Next
        End If
        myProcess = Nothing
        If TextBox3.Text = "1" Then ' 如果没有前台状态则调用
            ' 0x80070002 is the not-found error that RegRead raises for a missing key, and when it
            ' is set the service keys are not deleted. The Run value is read and deleted on its
            ' own, as background-only writes none. The Enum and Security subkeys are removed
            ' before the service key because RegDelete cannot remove a key that still has subkeys.
            ' On Error Resume Next keeps the rest of the stop going if a registry call fails.
            On Error Resume Next

            CreateObject("Wscript.Shell").Regread("HKLM\SYSTEM\CurrentControlSet\Services\kingstart\Enum\")
            CreateObject("Wscript.Shell").Regread("HKLM\SYSTEM\CurrentControlSet\Services\kingstart\Security\")
            CreateObject("Wscript.Shell").Regread("HKLM\SYSTEM\CurrentControlSet\Services\kingstart\")
            If Err.Number <> &H80070002 Then
                CreateObject("Wscript.Shell").RegDelete("HKLM\SYSTEM\CurrentControlSet\Services\kingstart\Enum\")
                CreateObject("Wscript.Shell").RegDelete("HKLM\SYSTEM\CurrentControlSet\Services\kingstart\Security\")
                CreateObject("Wscript.Shell").RegDelete("HKLM\SYSTEM\CurrentControlSet\Services\kingstart\")
            End If
            ' Cleared here so that an error left over from the service-key reads does not decide
            ' the Run-key check.
            Err.Clear()
            CreateObject("Wscript.Shell").Regread("HKLM\SOFTWARE\Microsoft\Windows\CurrentVersion\Run\kingstart")
            If Err.Number <> &H80070002 Then
                CreateObject("Wscript.Shell").RegDelete("HKLM\SOFTWARE\Microsoft\Windows\CurrentVersion\Run\kingstart")
            End If
        End If
        Label13.Enabled = True
        Label14.Enabled = False
        Label16.Enabled = False
        Label17.Enabled = False
        Timer2.Stop()
        Label16.Text = "关启时间:"
        Label17.Text = "倒数时间:"
        Dim strxmlvall As String
        Dim xmlreaderr As XmlTextReader
        strxmlvall = Application.StartupPath & "\config.ks"
        xmlreaderr = New XmlTextReader(strxmlvall)
        xmlreaderr.XmlResolver = Nothing
        ' Set before the save below so config.ks records that no run is pending, and the next Load
        ' does not restore one.
        TextBox3.Text = 0
        While xmlreaderr.Read()
            If xmlreaderr.IsStartElement() Then
                Dim xmldomm As XmlDocument = New XmlDocument
                xmldomm.Load(xmlreaderr)
                Dim confignode As XmlNode

                confignode = xmldomm.SelectSingleNode("kingstart")("config")
                Dim settingnode As XmlNode
                settingnode = confignode("setting")
                settingnode.Attributes("XunhuangrestText").Value = TextBox3.Text
                xmlreaderr.Close()
                ' Closed before Save because the reader still has config.ks open.
                xmldomm.Save(strxmlvall)
            End If
        End While
        RadioButton1.Checked = False
        RadioButton2.Checked = True
        RadioButton3.Checked = False
        RadioButton4.Checked = True
        RadioButton1.Enabled = True
        RadioButton2.Enabled = True
        RadioButton3.Enabled = True
        RadioButton4.Enabled = True
        ComboBox1.Enabled = True
        ComboBox2.Enabled = True
        ComboBox3.Enabled = True
        DateTimePicker1.Enabled = False
        Label2.Enabled = True
        Label3.Enabled = True
        Label12.Enabled = True
        Label13.Enabled = True
        Label14.Enabled = False
        Label16.Enabled = False
        Label17.Enabled = False
        CheckBox4.Enabled = True
    End Sub

    ''' <summary>
    ''' Remaining time is recomputed from countdownEnd on every tick rather than by counting ticks,
    ''' so a late tick does not make the countdown drift. For example, 93,784 seconds left shows 1
    ''' day, 2 hours, 3 minutes and 4 seconds.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Dim remaining As TimeSpan
        remaining = countdownEnd.Subtract(Now) ' 计算时间差
        Label17.Text = "倒数时间: " & remaining.Days & "天" & remaining.Hours & "小时" & remaining.Minutes & "分钟" & remaining.Seconds & "秒"

        '时间到时执行关启
        If remaining.TotalSeconds < 1 Then
            ' Below one second the countdown is over; Timer2 is stopped first so this branch runs
            ' only once.
            Timer2.Stop()

            ' The action buttons decide what happens here, not the time mode. No restart is run
            ' from here while a kingsrv process exists, and if neither branch applies nothing
            ' runs.
            If RadioButton3.Checked = True Then
                ' TextBox1 briefly holds only the new line, which is appended to log.ks; the whole
                ' file is then read back into the box.
                TextBox1.Text = Format(Date.Now, vbCrLf & "yyyy-MM-dd dddd HH:mm:ss") & " " & "前台关机"
                Dim writer As StreamWriter
                writer = New StreamWriter(Application.StartupPath & "\log.ks", True, Encoding.Default)
                writer.Write(TextBox1.Text)
                writer.Close()
                Dim log As StreamReader
                log = New StreamReader(Application.StartupPath & "\log.ks", Encoding.Default)
                TextBox1.Text = log.ReadToEnd()
                log.Close()
                TextBox1.SelectionStart = Len(TextBox1.Text)
                TextBox1.ScrollToCaret()
                ' shutdown -s powers off, -f closes running programs without asking, and -t 0 sets
                ' no delay.
                Process.Start("shutdown", "-s -f -t 0 ")
            ElseIf RadioButton4.Checked = True AndAlso Process.GetProcessesByName("kingsrv").Length = 0 Then
                TextBox1.Text = Format(Date.Now, vbCrLf & "yyyy-MM-dd dddd HH:mm:ss") & " " & "前台重启"
                Dim writer As StreamWriter
                writer = New StreamWriter(Application.StartupPath & "\log.ks", True, Encoding.Default)
                writer.Write(TextBox1.Text)
                writer.Close()
                Dim log As StreamReader
                log = New StreamReader(Application.StartupPath & "\log.ks", Encoding.Default)
                TextBox1.Text = log.ReadToEnd()
                log.Close()
                TextBox1.SelectionStart = Len(TextBox1.Text)
                TextBox1.ScrollToCaret()
                ' -r restarts instead of powering off; -f and -t 0 work as above.
                Process.Start("shutdown", "-r -f -t 0 ")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Click, unlike CheckedChanged, fires only on a user's click, so values set by Form1_Load or
    ''' Label12_Click are not written back. Checked is stored as the text True or False, which
    ''' Form1_Load converts back.
    ''' </summary>
    Private Sub CheckBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.Click
        Dim strxmlvall As String
        Dim xmlreaderr As XmlTextReader
        strxmlvall = Application.StartupPath & "\config.ks"
        xmlreaderr = New XmlTextReader(strxmlvall)
        xmlreaderr.XmlResolver = Nothing
        While xmlreaderr.Read()
            If xmlreaderr.IsStartElement() Then
                Dim xmldomm As XmlDocument = New XmlDocument
                xmldomm.Load(xmlreaderr)
                Dim confignode As XmlNode

                confignode = xmldomm.SelectSingleNode("kingstart")("config")
                Dim settingnode As XmlNode
                settingnode = confignode("setting")
                settingnode.Attributes("CheckBox1Ched").Value = CheckBox1.Checked
                xmlreaderr.Close()
                xmldomm.Save(strxmlvall)
            End If
        End While
    End Sub

    ''' <summary>
    ''' Same pattern as CheckBox1_Click, for the start-in-tray setting read at the end of
    ''' Form1_Load.
    ''' </summary>
    Private Sub CheckBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.Click
        Dim strxmlvall As String
        Dim xmlreaderr As XmlTextReader
        strxmlvall = Application.StartupPath & "\config.ks"
        xmlreaderr = New XmlTextReader(strxmlvall)
        xmlreaderr.XmlResolver = Nothing
        While xmlreaderr.Read()
            If xmlreaderr.IsStartElement() Then
                Dim xmldomm As XmlDocument = New XmlDocument
                xmldomm.Load(xmlreaderr)
                Dim confignode As XmlNode

                confignode = xmldomm.SelectSingleNode("kingstart")("config")
                Dim settingnode As XmlNode
                settingnode = confignode("setting")
                settingnode.Attributes("CheckBox2Ched").Value = CheckBox2.Checked
                xmlreaderr.Close()
                xmldomm.Save(strxmlvall)
            End If
        End While
    End Sub

    ''' <summary>
    ''' Same pattern as CheckBox1_Click, for the minimise-to-tray setting checked in
    ''' form1_SizeChanged.
    ''' </summary>
    Private Sub CheckBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.Click
        Dim strxmlvall As String
        Dim xmlreaderr As XmlTextReader
        strxmlvall = Application.StartupPath & "\config.ks"
        xmlreaderr = New XmlTextReader(strxmlvall)
        xmlreaderr.XmlResolver = Nothing
        While xmlreaderr.Read()
            If xmlreaderr.IsStartElement() Then
                Dim xmldomm As XmlDocument = New XmlDocument
                xmldomm.Load(xmlreaderr)
                Dim confignode As XmlNode

                confignode = xmldomm.SelectSingleNode("kingstart")("config")
                Dim settingnode As XmlNode
                settingnode = confignode("setting")
                settingnode.Attributes("CheckBox3Ched").Value = CheckBox3.Checked
                xmlreaderr.Close()
                xmldomm.Save(strxmlvall)
            End If
        End While
    End Sub

    ''' <summary>
    ''' Keeps the log box scrolled to its last line on every repaint of the form.
    ''' </summary>
    Private Sub Form1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        TextBox1.SelectionStart = Len(TextBox1.Text)
        TextBox1.ScrollToCaret()

    End Sub


    ''' <summary>
    ''' Leaving the log box puts the caret back at the end, so the view does not stay in the middle
    ''' after a click in the text.
    ''' </summary>
    Private Sub TextBox1_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus
        TextBox1.SelectionStart = Len(TextBox1.Text)
        TextBox1.ScrollToCaret()
    End Sub

    ''' <summary>
    ''' Rejects any moment that is not at least a minute ahead of now, to the minute, by moving the
    ''' picker to now plus one minute; that assignment raises this handler again, which then finds
    ''' the value ahead and stops.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        Dim timingtime1 As String = Format(Now, "yyyyMMddHHmm")
        Dim timingtime2 As String = Format(DateTimePicker1.Value, "yyyyMMddHHmm")

        If timingtime2 <= timingtime1 Then
            DateTimePicker1.Value = Now.AddMinutes(1).ToString() '如果定期时间不晚于当前时间则设为当前时间+1分钟
        End If
    End Sub


    ''' <summary>
    ''' Minimising hides the form to the tray only when CheckBox3 is checked, and the tray icon or
    ''' its menu brings it back. Mono re-creates the window for a ShowInTaskbar change, in the form's
    ''' state at that moment, so the form is hidden before the change here, and made Normal before it
    ''' in the tray's handler. Else X can take the new window as minimised and go on reporting it so
    ''' once it is shown again, and this handler hides it again.
    ''' </summary>
    Private Sub form1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        If WindowState = FormWindowState.Minimized Then
            If CheckBox3.Checked = True Then
                Me.Hide()
                ShowInTaskbar = False

            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as CheckBox1_Click, for the setting that decides in Label13_Click whether the
    ''' Run entry is written.
    ''' </summary>
    Private Sub CheckBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox4.Click
        Dim strxmlvall As String
        Dim xmlreaderr As XmlTextReader
        strxmlvall = Application.StartupPath & "\config.ks"
        xmlreaderr = New XmlTextReader(strxmlvall)
        xmlreaderr.XmlResolver = Nothing
        While xmlreaderr.Read()
            If xmlreaderr.IsStartElement() Then
                Dim xmldomm As XmlDocument = New XmlDocument
                xmldomm.Load(xmlreaderr)
                Dim confignode As XmlNode

                confignode = xmldomm.SelectSingleNode("kingstart")("config")
                Dim settingnode As XmlNode
                settingnode = confignode("setting")
                settingnode.Attributes("CheckBox4Ched").Value = CheckBox4.Checked
                xmlreaderr.Close()
                xmldomm.Save(strxmlvall)
            End If
        End While
    End Sub

    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click

    End Sub
End Class
