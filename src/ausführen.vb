' Hands a URL to the system's browser.
Module ausführen

    Public Sub OpenURL(ByVal url As String)
        ' Mono on Linux cannot start a URL itself (Process.Start(url) throws "Cannot find the
        ' specified file"), so there the desktop's xdg-open gets it.
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            Process.Start("xdg-open", url)
        Else
            Process.Start(url)
        End If
    End Sub

End Module
