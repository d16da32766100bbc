Namespace My.Resources

    '--- My.Resources: the program's sound, embedded from ClipPathName_Sound.wav
    Friend Module Resources

        ''' <summary>
        ''' Each read opens a fresh stream positioned at the start, which the caller must dispose.
        ''' </summary>
        Friend ReadOnly Property ClipPathName_Sound As System.IO.Stream
            Get
                ' Returns Nothing if no embedded resource carries exactly this namespace-qualified
                ' name.
                Return GetType(Resources).Assembly.GetManifestResourceStream("ClipPathName.ClipPathName_Sound.wav")
            End Get
        End Property

    End Module

End Namespace
