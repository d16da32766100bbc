' Runs ClipPathName's jobs as Explorer starts them; prints "N passed, N failed" and fails on a failure.
Module Tests

    Dim Passed, Failed As Integer
    ReadOnly Exe As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ClipPathName.exe")

    Function Main(args As String()) As Integer
        If args.Length > 0 Then
            ' With paths: ClipPathName runs in this process, seeing these arguments; only this process can paste what it copied.
            Try
                AppDomain.CurrentDomain.ExecuteAssembly(Exe)
            Finally
                Console.Write(Windows.Forms.Clipboard.GetText())
            End Try
            Return 0
        End If

        Dim dir = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
        Dim file = IO.Path.Combine(dir, "a.txt")
        Dim folder = IO.Directory.CreateDirectory(IO.Path.Combine(dir, "my dir")).FullName
        IO.File.WriteAllText(file, "")

        Check("one file", Paste(file), $"True True ""{file}""")
        Check("one folder", Paste(folder), $"True True ""{folder}\""")
        Check("several", Paste(file, folder), $"True True ""{file}""{vbCrLf}""{folder}\""{vbCrLf}")
        Check("missing path", Paste(file & ".gone"), "False False ")

        ' With no arguments: the stale shortcut goes, a new one is saved, and OK on the usage box ends it.
        Dim home = IO.Directory.CreateDirectory(IO.Path.Combine(dir, "home", "AllUsersDesktop")).Parent.FullName
        Dim stale = IO.Path.Combine(home, "AllUsersDesktop", "ClipPathName.lnk")
        Dim link = IO.Path.Combine(home, "SendTo", "ClipPathName.lnk")
        IO.File.WriteAllText(stale, "")
        Dim info As New ProcessStartInfo("mono", $"""{Exe}""") With {.UseShellExecute = False}
        info.EnvironmentVariables("HOME") = home
        Dim p = Process.Start(info)
        Process.Start("timeout", "60 xdotool search --sync --name ClipPathName windowfocus --sync key Return").WaitForExit()
        p.WaitForExit()
        Check("install", $"{p.ExitCode} {IO.File.Exists(stale)} {If(IO.File.Exists(link), IO.File.ReadAllText(link), "")}",
              $"0 False {IO.Path.GetDirectoryName(Exe)}\ClipPathName.exe")

        IO.Directory.Delete(dir, True)
        Console.WriteLine($"{Passed} passed, {Failed} failed")
        Return If(Failed = 0, 0, 1)
    End Function

    ' Starts this program with the paths; tells whether it ended well, whether the whole sound (the WAV's samples after
    ' its 44-byte header) reached the ALSA stand-in's file, and what was copied.
    Function Paste(ParamArray paths() As String) As String
        IO.File.Delete("ClipPathName.raw")
        Dim p = Process.Start(New ProcessStartInfo("mono", $"""{Environment.GetCommandLineArgs()(0)}"" ""{String.Join(""" """, paths)}""") With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
        Dim text = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Dim sound As New IO.FileInfo("ClipPathName.raw")
        Return $"{p.ExitCode = 0} {sound.Exists AndAlso sound.Length = New IO.FileInfo("src/ClipPathName_Sound.wav").Length - 44} {text}"
    End Function

    Sub Check(name As String, actual As String, expected As String)
        If actual = expected Then
            Passed += 1
        Else
            Failed += 1
            Console.WriteLine($"FAIL {name}: [{actual}], expected [{expected}]")
        End If
    End Sub

End Module
