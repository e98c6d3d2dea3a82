Imports kingstart

''' <summary>
''' Tests.exe SCENARIO runs the program through its own My.Application in a process of its own,
''' for the jobs that end the program (End would end the test runner too), and the scenario's
''' steps once form1 is up. Exit code 0: the program ended; 3: it still ran after the steps.
''' "wait" only waits, as a first copy of this program.
''' </summary>
Public Class Child
    Inherits AppTest

    Public Shared Function Main(ByVal args As String()) As Integer
        If args(0) = "wait" Then Threading.Thread.Sleep(Threading.Timeout.Infinite)
        Dim scenario As New Child
        Dim steps As New Timer With {.Interval = 500}
        Dim ticks As Integer = 0
        AddHandler steps.Tick, Sub()
                                   ticks += 1
                                   If ticks = 1 Then scenario.Run(args(0))
                                   If ticks = 6 Then Environment.Exit(3)
                               End Sub
        steps.Start()
        kingstart.My.MyProject.Application.Run(args)
        Return 0
    End Function

    Private Sub Run(ByVal scenario As String)
        Dim main As form1 = kingstart.My.MyProject.Forms.form1
        Select Case scenario
            Case "label", "menu", "window" : ExitBy(main, scenario)
            Case "confirm-single", "confirm-interval", "confirm-background", "confirm-kingsrv"
                If scenario = "confirm-single" Then Click(main.RadioButton1)
                If scenario = "confirm-background" Then Click(main.CheckBox4)
                Click(main.Label13)
                Click(main.Label15)
                Click(kingstart.My.MyProject.Forms.Form2.Label1)
        End Select
    End Sub
End Class
