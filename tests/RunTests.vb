Imports Microsoft.Win32
Imports kingstart

''' <summary>启动, 停止 and the end of a countdown, with the registry and kingsrv they depend on.</summary>
Public Class RunTests
    Inherits AppTest

    <Fact>
    Public Sub OneTimeStartCountsDownToThePickedTime()
        Dim main As form1 = Start()
        ' RadioButton1 selects the one-time run; the picker's value is read before 启动, as the
        ' label must show exactly that time.
        Click(main.RadioButton1)
        Dim picked As Date = main.DateTimePicker1.Value
        Click(main.Label13)
        Assert.Equal("关启时间:" & picked.ToString("yyyy-MM-dd dddd HH:mm:ss"), main.Label16.Text)
        Pump(300)
        Dim first As String = main.Label17.Text
        ' Two reads 1.1 s apart must differ, so the remaining time is redrawn at least once a
        ' second.
        Pump(1100)
        Assert.StartsWith("倒数时间: 0天0小时", main.Label17.Text)
        Assert.NotEqual(first, main.Label17.Text)
        Assert.Equal("kingstart前台正在执行", main.Label18.Text)
        ' A one-time run stores nothing: XunhuangrestText stays 0 and no service key is written.
        Assert.Equal("0", Setting("XunhuangrestText"))
        Assert.Null(Registry.LocalMachine.OpenSubKey(ServiceKey))
    End Sub

    <Fact>
    Public Sub IntervalStartSavesTheRunAndWritesTheService()
        Dim main As form1 = Start()
        main.ComboBox1.Text = "03"
        main.ComboBox2.Text = "04"
        main.ComboBox3.Text = "30"
        Click(main.Label13)
        ' The interval counts from today's midnight, not from now: with 03, 04 and 30 picked on
        ' the 10th at any hour, the target is the 13th at 04:30:00.
        Dim target As Date = Date.Today.AddDays(3).AddHours(4).AddMinutes(30)
        Assert.Equal("关启时间:" & target.ToString("yyyy-MM-dd dddd HH:mm:ss"), main.Label16.Text)
        Assert.Equal({"03", "04", "30", "1", target.ToString("yyyy-MM-dd HH:mm:ss")},
                     {Setting("ComboBox1Text"), Setting("ComboBox2Text"), Setting("ComboBox3Text"), Setting("XunhuangrestText"), Setting("overtime")})
        Using service As RegistryKey = Registry.LocalMachine.OpenSubKey(ServiceKey)
            Assert.Equal("kingsrv", service.GetValue("DisplayName"))
            Assert.StartsWith("kingstart间隔重启程序的子服务", CStr(service.GetValue("Description")))
            ' The expected ImagePath joins Folder and kingsrv.exe with a backslash, not
            ' Path.Combine, and is read unexpanded since it must be stored as ExpandString.
            Assert.Equal("""" & Folder & "\kingsrv.exe""", service.GetValue("ImagePath", Nothing, RegistryValueOptions.DoNotExpandEnvironmentNames))
            Assert.Equal(RegistryValueKind.ExpandString, service.GetValueKind("ImagePath"))
            Assert.Equal("LocalSystem", service.GetValue("ObjectName"))
            Assert.Equal({16, 2, 1}, {service.GetValue("Type"), service.GetValue("Start"), service.GetValue("ErrorControl")})
            Assert.Equal(RegistryValueKind.DWord, service.GetValueKind("Start"))
            Assert.NotNull(service.OpenSubKey("Enum"))
            Assert.NotNull(service.OpenSubKey("Security"))
        End Using
        ' The Run value holds the quoted path of kingstart.exe, built the same way.
        Assert.Equal("""" & Folder & "\kingstart.exe""", Registry.LocalMachine.OpenSubKey(RunKey).GetValue("kingstart"))
    End Sub

    <Fact>
    Public Sub StopRemovesTheServiceAndEndsTheRun()
        Dim main As form1 = Start()
        Click(main.Label13)
        Click(main.Label14)
        Assert.Null(Registry.LocalMachine.OpenSubKey(ServiceKey))
        ' 停止 removes only the kingstart value; RunKey itself remains, as AppTest's constructor
        ' creates it.
        Assert.Null(Registry.LocalMachine.OpenSubKey(RunKey).GetValue("kingstart"))
        Assert.Equal("0", Setting("XunhuangrestText"))
        Assert.Equal({"关启时间:", "倒数时间:"}, {main.Label16.Text, main.Label17.Text})
        Assert.True(main.Label13.Enabled)
        Assert.False(main.Label14.Enabled)
        Assert.False(main.Timer2.Enabled)
    End Sub

    ''' <summary>Background only (CheckBox4) writes no Run value, and 停止 still removes the service.</summary>
    <Fact>
    Public Sub StopRemovesTheServiceWhenTheRunValueIsMissing()
        Dim main As form1 = Start()
        Click(main.CheckBox4)
        Click(main.Label13)
        Assert.Null(Registry.LocalMachine.OpenSubKey(RunKey).GetValue("kingstart"))
        Click(main.Label14)
        Assert.Null(Registry.LocalMachine.OpenSubKey(ServiceKey))
        Assert.Equal("0", Setting("XunhuangrestText"))
    End Sub

    <Fact>
    Public Sub StatusFollowsKingsrvAndStopKillsIt()
        StartKingsrv()
        Dim main As form1 = Start()
        Assert.Equal({"kingstart前台等待操作", "kingsrv后台服务已停止"}, {main.Label18.Text, main.Label20.Text})
        Click(main.Label13)
        Pump(300)
        Assert.Equal({"kingstart前台正在监控", "kingsrv后台服务正运行"}, {main.Label18.Text, main.Label20.Text})
        ' With kingsrv already running, 启动 only monitors: no service is written and the run is not
        ' stored.
        Assert.Null(Registry.LocalMachine.OpenSubKey(ServiceKey))
        Assert.Equal("0", Setting("XunhuangrestText"))
        Click(main.Label14)
        ' 停止 must end the kingsrv process; WaitFor allows 5 s for it to go.
        Assert.True(WaitFor(Function() Process.GetProcessesByName("kingsrv").Length = 0, 5))
        Pump(300)
        Assert.Equal({"kingstart前台等待操作", "kingsrv后台服务已停止"}, {main.Label18.Text, main.Label20.Text})
    End Sub

    <Fact>
    Public Sub ShutdownAtTheEndOfTheCountdown()
        Dim main As form1 = Start()
        Click(main.RadioButton3)
        ' The picker takes only a later minute than now: near a minute's end the next is soon.
        Assert.True(WaitFor(Function() Date.Now.Second >= 56, 60))
        ' The next whole minute: with now at 12:00:57 the target is 12:01:00, three seconds off,
        ' so the countdown ends within the 10 s wait below.
        main.DateTimePicker1.Value = Date.Today.AddHours(Date.Now.Hour).AddMinutes(Date.Now.Minute + 1)
        Click(main.Label13)
        Assert.True(WaitFor(Function() File.Exists(ShutdownLog), 10))
        ' ShutdownLog gets the arguments -s -f -t 0 and a newline, and log.ks one 前台关机 line after
        ' its header, which the pane then shows.
        Assert.Equal("-s -f -t 0" & vbLf, File.ReadAllText(ShutdownLog))
        Assert.Matches("^记录功能已启用\r\n\d{4}-\d\d-\d\d \w+ \d\d:\d\d:\d\d 前台关机$", File.ReadAllText(LogPath))
        Assert.Equal(File.ReadAllText(LogPath), main.TextBox1.Text)
    End Sub

    ''' <summary>Late: the ticks are held up until the target second has passed.</summary>
    <Theory>
    <InlineData(False, False)>
    <InlineData(True, False)>
    <InlineData(False, True)>
    Public Sub RestoredCountdownRestartsUnlessKingsrvRuns(ByVal kingsrvRuns As Boolean, ByVal late As Boolean)
        If kingsrvRuns Then StartKingsrv()
        ' A stored run three seconds from now is restored at start and reaches its end almost at
        ' once.
        WriteConfig("1", Date.Now.AddSeconds(3))
        Dim main As form1 = Start()
        ' Sleeping on the UI thread holds up every tick, so the first one after it comes about 2 s
        ' past the target.
        If late Then Threading.Thread.Sleep(5000)
        Assert.True(WaitFor(Function() Not main.Timer2.Enabled, 10))
        ' If kingsrv is running the countdown ends without shutdown arguments and log.ks keeps
        ' only its header; otherwise the arguments ask for a restart, -r in place of -s.
        If kingsrvRuns Then
            Assert.False(File.Exists(ShutdownLog))
            Assert.Equal("记录功能已启用", File.ReadAllText(LogPath))
        Else
            Assert.True(WaitFor(Function() File.Exists(ShutdownLog), 5))
            Assert.Equal("-r -f -t 0" & vbLf, File.ReadAllText(ShutdownLog))
            Assert.Matches("^记录功能已启用\r\n\d{4}-\d\d-\d\d \w+ \d\d:\d\d:\d\d 前台重启$", File.ReadAllText(LogPath))
        End If
    End Sub
End Class
