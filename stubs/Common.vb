' Stand-in for the mail server's administration library (see README.md): where its folders are.
Public Class Common

    ''' <summary>
    ''' The mail configuration folder: MAIL_CONFIG_DIR where it is set, else Config beside the
    ''' program. It ends in no separator.
    ''' </summary>
    Public Shared Function GetMailConfigDirectory(ByVal host As String) As String
        Dim configDirectory As String = Environment.GetEnvironmentVariable("MAIL_CONFIG_DIR")
        If String.IsNullOrEmpty(configDirectory) Then
            configDirectory = Path.Combine(GetApplicationDirectory(), "Config")
        End If
        Return configDirectory.TrimEnd(Path.DirectorySeparatorChar)
    End Function

    ''' <summary>
    ''' The folder of the running program, with no separator at its end.
    ''' </summary>
    Public Shared Function GetApplicationDirectory() As String
        Return AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar)
    End Function

End Class
