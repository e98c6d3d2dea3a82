' Stand-in for kingsrv.exe, kingstart's background service, which this repository does not hold:
' a process named kingsrv that does nothing and runs until it is killed.
Module kingsrv
    Sub Main()
        System.Threading.Thread.Sleep(System.Threading.Timeout.Infinite)
    End Sub
End Module
