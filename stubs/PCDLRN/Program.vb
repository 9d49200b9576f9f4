' Stand-in for the measuring program: its apphost is the file PCDLRN, so the process is named
' PCDLRN and LicenseCheck's running-check finds it. It does nothing but wait until it is ended.
Module Program

    Sub Main()
        System.Threading.Thread.Sleep(System.Threading.Timeout.Infinite)
    End Sub

End Module
