Option Explicit On
Module XP_ShutDown
    Public Sub ShutDnSystem(ByVal frmSender As System.Windows.Forms.Form)
        '/// THIS IS CALLED IN THE FORM CLOSING EVENT, SO WE MUST MANUALLY
        '/// CLOSE THE FORM BEFORE WE PROCEED WITH THIS FUNCTION
        Dim Win32Shutdown, Win32OS, Win32Item As Object
        frmSender.Close()
        ' The (Shutdown) privilege in the moniker is needed for Win32Shutdown to be allowed.
        Win32Shutdown = GetObject("winmgmts:{(Shutdown)}")
        Win32OS = Win32Shutdown.ExecQuery("Select * from Win32_OperatingSystem")
        For Each Win32Item In Win32OS
            ' Flag 1 asks for a normal, unforced shutdown.
            Win32Item.Win32Shutdown(1)
        Next
    End Sub
End Module
