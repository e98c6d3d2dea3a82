Imports kingstart

Public Class ExitTests
    Inherits AppTest

    <Theory>
    <InlineData("label")>
    <InlineData("menu")>
    <InlineData("window")>
    Public Sub IdleExitEndsTheProgram(ByVal how As String)
        Assert.Equal(0, RunChild(how).ExitCode)
    End Sub

    <Theory>
    <InlineData("confirm-single")>
    <InlineData("confirm-kingsrv")>
    Public Sub ConfirmingTheExitEndsTheProgram(ByVal scenario As String)
        If scenario = "confirm-kingsrv" Then StartKingsrv()
        Assert.Equal(0, RunChild(scenario).ExitCode)
    End Sub
End Class
