' Stand-in for the Windows part of the csLib framework library: only the members that AppHost
' calls.
Namespace csLib.Windows

    Public Class WinUtils

        Private Declare Function SetProcessDPIAware Lib "user32.dll" () As Boolean

        ' Marks the process DPI-aware where Windows offers it; elsewhere it does nothing.
        Public Shared Sub SetDPIAware()
            If Environment.OSVersion.Platform = PlatformID.Win32NT Then SetProcessDPIAware()
        End Sub

    End Class

    Public Class SkinInfo

        ' A stock system icon stands in for the framework's UAT art.
        Public Shared ReadOnly Property UatIcon As Icon = SystemIcons.Information

    End Class

End Namespace
