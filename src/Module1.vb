''' <summary>
''' Copies the paths passed on the command line to the clipboard, one quoted path per line, then
''' plays an embedded sound. Launched with no arguments, it instead replaces any earlier
''' ClipPathName.lnk with a SendTo shortcut to ClipPathName.exe in the startup folder, shows usage
''' help and exits.
''' </summary>
Module Module1

    '--- 共有変数
    Public Property App

    Public Sub main()

        Dim cmd As String
        cmd = Command()

        ' Command() omits the program name, so an empty string means a direct launch rather than
        ' one through Send To.
        If (cmd = "") Then

            Dim WshShell
            WshShell = CreateObject("WScript.Shell")
            '----------------------------------------'

            '前回の SendTo の CliPathName.lnk を削除
            System.IO.File.Delete(WshShell.SpecialFolders("SendTo") & "\" & "ClipPathName.lnk")

            '前回の デスクトップ の CliPathName.lnk を削除
            System.IO.File.Delete(WshShell.SpecialFolders("AllUsersDesktop") & "\" & "ClipPathName.lnk")

            'ショートカットファイルの作成
            Dim newShortCut
            newShortCut = WshShell.CreateShortcut(WshShell.SpecialFolders("SendTo") & "\" & "ClipPathName.lnk")

            ' ショートカットファイルのプロパティを設定
            With newShortCut
                ' The target comes from the running executable's folder, so each direct launch
                ' points the shortcut at the current install location.
                .TargetPath = Windows.Forms.Application.StartupPath & "\ClipPathName.exe"
                ' ショートカットファイルを保存
                .Save()
            End With

            newShortCut = Nothing
            WshShell = Nothing


            MsgBox("《使用方法》" + vbCrLf + vbCrLf + _
                    "1. File または Folderを選択" + vbCrLf + _
                    "2. 右クリック ⇒ 送る" + vbCrLf + _
                    "3.【ClipPathName】を選択", _
                    MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, _
                    "ClipPathName")

            End

        End If


        '--- 選択されたパス名のリストを作成
        Dim Wrk As String
        Wrk = ""

        Dim files() As String
        files = System.Environment.GetCommandLineArgs()

        Dim i As Integer
        Dim Att As System.IO.FileAttributes

        ' GetCommandLineArgs puts the executable at index 0, so a length of 1 means no paths were
        ' passed.
        Select Case files.Length
            Case 1
                Windows.Forms.Clipboard.Clear()
                End
            Case 2
                Wrk = files(1)

                Att = System.IO.File.GetAttributes(Wrk)
                If (Att And System.IO.FileAttributes.Directory) <> 0 Then
                    ' Folders get a trailing backslash inside the quotes, so C:\Temp becomes
                    ' "C:\Temp\"; a lone path gets no line break.
                    Wrk = """" & files(1) & "\"""
                Else
                    Wrk = """" & files(1) & """"
                End If

            Case Is >= 3
                For i = 1 To files.Length - 1
                    Att = System.IO.File.GetAttributes(files(i))
                    If (Att And System.IO.FileAttributes.Directory) <> 0 Then
                        ' With several paths, every line ends in CRLF, the last one included.
                        Wrk = Wrk & """" & files(i) & "\""" & vbCrLf
                    Else
                        Wrk = Wrk & """" & files(i) & """" & vbCrLf
                    End If
                Next
        End Select

        '--- ClipPathName を Clip.Board に転送
        Windows.Forms.Clipboard.SetText(Wrk)


        '--- 音声ファイルの再生
        Using SND As System.IO.Stream = My.Resources.ClipPathName_Sound
            ' WaitToComplete blocks until playback ends, so the process does not exit mid-sound.
            My.Computer.Audio.Play(SND, AudioPlayMode.WaitToComplete)
        End Using

    End Sub

End Module
