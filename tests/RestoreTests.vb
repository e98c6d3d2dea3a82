Imports kingstart

''' <summary>An interval run that config.ks says is still on when the program starts again.</summary>
Public Class RestoreTests
    Inherits AppTest

    ''' <summary>
    ''' Five minutes ahead, so just after the restore the countdown reads 0 days 0 hours 4 minutes
    ''' and some seconds.
    ''' </summary>
    Private ReadOnly overtime As Date = Date.Now.AddMinutes(5)
    Private main As form1
    Private prompt As Form3

    Private Sub StartRestored()
        ' XunhuangrestText 1 with a future overtime makes form1 restore the run on start, showing
        ' Form3 and disabling 启动.
        WriteConfig("1", overtime)
        main = Start()
        prompt = kingstart.My.MyProject.Forms.Form3
        Assert.True(prompt.Visible)
        Assert.StartsWith("   由于程序未正常退出,上次操作仍", prompt.Label3.Text)
        Assert.Equal("关启时间:" & overtime.ToString("yyyy-MM-dd dddd HH:mm:ss"), main.Label16.Text)
        Assert.False(main.Label13.Enabled)
        Assert.True(main.Label14.Enabled)
    End Sub

    <Fact>
    Public Sub CancelLetsTheCountdownGoOn()
        StartRestored()
        Click(prompt.Label2)
        Assert.False(prompt.Visible)
        Assert.True(main.TopMost)
        Assert.StartsWith("倒数时间: 0天0小时4分钟", main.Label17.Text)
        ' Timer2 still enabled shows the countdown kept going after Cancel.
        Assert.True(main.Timer2.Enabled)
    End Sub

    <Fact>
    Public Sub ConfirmStopsTheRun()
        StartRestored()
        Click(prompt.Label1)
        Assert.False(prompt.Visible)
        Assert.True(main.TopMost)
        ' Confirm runs form1's 停止, so the labels drop their times, Timer2 stops and
        ' XunhuangrestText goes back to 0.
        Assert.Equal({"关启时间:", "倒数时间:"}, {main.Label16.Text, main.Label17.Text})
        Assert.False(main.Timer2.Enabled)
        Assert.True(main.Label13.Enabled)
        Assert.Equal("0", Setting("XunhuangrestText"))
    End Sub
End Class
