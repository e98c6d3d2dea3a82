Imports System.Linq
Imports System.Reflection
Imports kingstart

''' <summary>The log pane, the options and the mode choices of form1, and the tray.</summary>
Public Class SettingsTests
    Inherits AppTest

    <Fact>
    Public Sub LogCheckBoxShowsOrHidesTheLogAndIsStored()
        Dim main As form1 = Start()
        ' CheckBox1 starts checked, so this click turns logging off: the pane shows 记录功能未启用,
        ' Label2 and Label3 are disabled and False is stored.
        Click(main.CheckBox1)
        Assert.Equal("记录功能未启用", main.TextBox1.Text)
        Assert.False(main.Label2.Enabled Or main.Label3.Enabled)
        Assert.Equal("False", Setting("CheckBox1Ched"))
        File.AppendAllText(LogPath, vbCrLf & "entry")
        ' The entry appended to log.ks while logging was off appears once it is on again, so the
        ' pane is read back from the file.
        Click(main.CheckBox1)
        Assert.Equal("记录功能已启用" & vbCrLf & "entry", main.TextBox1.Text)
        Assert.True(main.Label2.Enabled And main.Label3.Enabled)
        Assert.Equal("True", Setting("CheckBox1Ched"))
    End Sub

    <Fact>
    Public Sub ClearLeavesTheHeaderAndAClearingEntry()
        Dim main As form1 = Start()
        File.AppendAllText(LogPath, vbCrLf & "entry")
        Click(main.Label2)
        ' Label2 clears the log to its header plus one timestamped 记录清空 entry; the earlier entry
        ' is gone.
        Assert.Matches("^记录功能已启用\r\n\d{4}-\d\d-\d\d \w+ \d\d:\d\d:\d\d 记录清空$", File.ReadAllText(LogPath))
        Assert.Equal(File.ReadAllText(LogPath), main.TextBox1.Text)
    End Sub

    <Fact>
    Public Sub SaveAsWritesTheLogPaneToTheChosenFile()
        Dim main As form1 = Start()
        Dim target As String = Path.Combine(Folder, "saved.txt")
        File.Delete(target)
        FileDialog = Sub(dialog)
                         ' The save dialog's name box is found by its proposed name kingstart_log,
                         ' given the full target path and accepted; CloseDialogs calls this on
                         ' each 50 ms tick while the dialog is open.
                         dialog.Controls.OfType(Of ComboBox)().First(Function(box) box.Text = "kingstart_log").Text = target
                         CType(dialog.AcceptButton, Button).PerformClick()
                     End Sub
        Click(main.Label3)
        Assert.Equal(main.TextBox1.Text, File.ReadAllText(target))
    End Sub

    <Fact>
    Public Sub OptionsAreStoredAndCheckBox3MinimisesToTheTray()
        Dim main As form1 = Start()
        Click(main.CheckBox2)
        Click(main.CheckBox3)
        Click(main.CheckBox4)
        Assert.Equal({"True", "True", "True"}, {Setting("CheckBox2Ched"), Setting("CheckBox3Ched"), Setting("CheckBox4Ched")})
        ' With CheckBox3 checked, minimising hides the window and takes it out of the taskbar.
        main.WindowState = FormWindowState.Minimized
        Pump(200)
        Assert.False(main.Visible)
        Assert.False(main.ShowInTaskbar)
    End Sub

    <Fact>
    Public Sub StoredCheckBox2OpensHiddenAndTheTrayShowsIt()
        ' The first Start stores CheckBox2 True; the second makes a fresh form1 that reads it from
        ' config.ks and opens hidden.
        Click(Start().CheckBox2)
        Dim main As form1 = Start()
        Assert.False(Shown(main))
        ' ToolStripMenuItem1 of the tray menu brings the hidden window back.
        main.ToolStripMenuItem1.PerformClick()
        Assert.True(Shown(main))
    End Sub

    ''' <summary>Minimised with 最小化时到托盘, also while 程序打开时到托盘 is checked.</summary>
    <Fact>
    Public Sub TrayShowsTheMinimisedWindowAgain()
        Dim main As form1 = Start()
        Click(main.CheckBox3)
        Click(main.CheckBox2)
        main.WindowState = FormWindowState.Minimized
        Assert.False(Shown(main))
        ' A double click on the tray icon, raised through NotifyIcon's protected
        ' OnMouseDoubleClick with the left button and a click count of 2.
        GetType(NotifyIcon).GetMethod("OnMouseDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main.NotifyIcon1, {New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0)})
        Assert.True(Shown(main))
        main.WindowState = FormWindowState.Minimized
        Assert.False(Shown(main))
        main.ToolStripMenuItem1.PerformClick()
        Assert.True(Shown(main))
    End Sub

    <Fact>
    Public Sub ModeChoicesSwitchTheirControls()
        Dim main As form1 = Start()
        Click(main.RadioButton3)
        ' RadioButton3 also checks RadioButton1, enables the picker and disables RadioButton2, the
        ' interval boxes and CheckBox4.
        Assert.True(main.RadioButton1.Checked And main.DateTimePicker1.Enabled)
        Assert.False(main.RadioButton2.Enabled Or main.ComboBox1.Enabled Or main.ComboBox2.Enabled Or main.ComboBox3.Enabled Or main.CheckBox4.Enabled)
        Assert.InRange(main.DateTimePicker1.Value, Date.Now.AddSeconds(55), Date.Now.AddSeconds(61))
        main.DateTimePicker1.Value = Date.Now.AddHours(-1)
        ' The picker starts about a minute ahead and a time an hour back is pushed into the same
        ' range, so it takes no earlier time.
        Assert.InRange(main.DateTimePicker1.Value, Date.Now.AddSeconds(55), Date.Now.AddSeconds(61))
        Click(main.RadioButton4)
        ' RadioButton4 does the reverse, checking and enabling RadioButton2 and the interval
        ' controls.
        Assert.True(main.RadioButton2.Checked And main.RadioButton2.Enabled And main.ComboBox1.Enabled And main.CheckBox4.Enabled)
        Assert.False(main.DateTimePicker1.Enabled)
        Click(main.RadioButton1)
        Assert.True(main.DateTimePicker1.Enabled)
        Assert.False(main.ComboBox1.Enabled Or main.CheckBox4.Enabled)
        Click(main.RadioButton2)
        Assert.True(main.ComboBox1.Enabled And main.ComboBox2.Enabled And main.ComboBox3.Enabled)
        Assert.False(main.DateTimePicker1.Enabled)
    End Sub

    <Fact>
    Public Sub RestoreDefaultsWritesTheTemplateAndResetsTheLog()
        Dim main As form1 = Start()
        Click(main.Label2)
        Click(main.CheckBox1)
        Click(main.CheckBox3)
        main.ComboBox1.Text = "05"
        Click(main.RadioButton3)
        ' Label12 rewrites config.ks from TextBox2's template and resets log.ks to its header,
        ' undoing the clear, the unchecked log, CheckBox3, ComboBox1 05 and the one-time mode set
        ' above.
        Click(main.Label12)
        Assert.Equal(main.TextBox2.Text, File.ReadAllText(ConfigPath))
        Assert.Equal("记录功能已启用", File.ReadAllText(LogPath))
        Assert.Equal("记录功能已启用", main.TextBox1.Text)
        Assert.True(main.CheckBox1.Checked And main.RadioButton2.Checked And main.RadioButton4.Checked And main.ComboBox1.Enabled And main.Label13.Enabled)
        Assert.False(main.CheckBox3.Checked Or main.DateTimePicker1.Enabled Or main.Label14.Enabled)
        Assert.Equal("01", main.ComboBox1.Text)
    End Sub
End Class
