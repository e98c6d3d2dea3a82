Imports Microsoft.Win32
Imports kingstart

''' <summary>
''' Exits that end the program run in a child process through RunChild, because form1's End would
''' end the test runner too; only the cancelled exits run in this process.
''' </summary>
Public Class ExitTests
    Inherits AppTest

    <Theory>
    <InlineData("label")>
    <InlineData("menu")>
    <InlineData("window")>
    Public Sub IdleExitEndsTheProgram(ByVal how As String)
        ' Exit code 0 means the program ended; Child exits with 3 if it is still running at its
        ' sixth 500 ms tick.
        Assert.Equal(0, RunChild(how).ExitCode)
    End Sub

    <Theory>
    <InlineData("confirm-single")>
    <InlineData("confirm-kingsrv")>
    Public Sub ConfirmingTheExitEndsTheProgram(ByVal scenario As String)
        If scenario = "confirm-kingsrv" Then StartKingsrv()
        Assert.Equal(0, RunChild(scenario).ExitCode)
    End Sub

    ''' <summary>Background only (CheckBox4) writes no Run value; the service goes all the same.</summary>
    <Theory>
    <InlineData("confirm-interval")>
    <InlineData("confirm-background")>
    Public Sub ConfirmingTheExitOfAnIntervalRunRemovesIt(ByVal scenario As String)
        Assert.Equal(0, RunChild(scenario).ExitCode)
        ' The child's run leaves its results in the shared folder and registry, so this process
        ' can check that the service key is gone and XunhuangrestText reads 0.
        Assert.Null(Registry.LocalMachine.OpenSubKey(ServiceKey))
        Assert.Equal("0", Setting("XunhuangrestText"))
    End Sub

    <Theory>
    <InlineData("single", "window", "    如果退出，程序将终止本次操作,")>
    <InlineData("interval", "label", "    由于kingsrv后台服务需重启后才")>
    <InlineData("kingsrv", "menu", "    kingsrv后台服务正在运行.如果")>
    Public Sub ExitDuringARunAsksAndCancelGoesBack(ByVal mode As String, ByVal how As String, ByVal message As String)
        If mode = "kingsrv" Then StartKingsrv()
        Dim main As form1 = Start()
        If mode = "single" Then Click(main.RadioButton1)
        Click(main.Label13)
        ExitBy(main, how)
        Dim confirmation As form2 = kingstart.My.MyProject.Forms.Form2
        Assert.True(confirmation.Visible)
        Assert.StartsWith(message, confirmation.Label3.Text)
        ' form1 gives up TopMost while the confirmation is open and must get it back when Cancel
        ' closes it.
        Assert.False(main.TopMost)
        Click(confirmation.Label2)
        Assert.False(confirmation.Visible)
        Assert.True(main.TopMost)
        Assert.True(main.Visible)
    End Sub
End Class
