' Stand-in for the measuring program's automation types: PCDLRN.Application is the program's
' automation object, of which LicenseCheck calls WaitUntilReady alone. The measuring program
' itself is not rebuilt; this object is always ready.
Namespace PCDLRN

    Public Class Application

        ''' <summary>
        ''' Waits until the measuring program is ready, at most the given time; the stand-in is
        ''' ready at once.
        ''' </summary>
        Public Sub WaitUntilReady(timeout As Integer)
        End Sub

    End Class

End Namespace
