' Stand-in for the DesktopBridge.Helpers package, which no package registry serves here.
' The program only asks whether it runs as a packaged (Microsoft Store) app; a build run
' from its own folder under Mono never is one, so the answer is always False.
Namespace Global.DesktopBridge

    Public Class Helpers

        Public Function IsRunningAsUwp() As Boolean
            Return False
        End Function

    End Class

End Namespace
