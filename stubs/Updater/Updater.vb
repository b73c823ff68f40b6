' Stand-in for "RennoVel Updater.exe", the installer's own updater, which cannot be had here.
' AutoUpdate.InstallUpdate starts it when the user accepts an update. It only records that it was
' started: one line, the time and its command-line arguments, appended to "RennoVel Updater.log" in
' the system temp folder. It downloads and installs nothing.
Module Updater

    Sub Main(astrArgs As String())
        IO.File.AppendAllText(IO.Path.Combine(IO.Path.GetTempPath(), "RennoVel Updater.log"),
                              DateTime.Now.ToString("s") & " " & String.Join(" ", astrArgs) & Environment.NewLine)
    End Sub

End Module
