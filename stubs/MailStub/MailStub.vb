' A stand-in for the mail program, which this machine lacks. File > E-mail starts the program
' registered under HKCR\mailto\shell\open\command with the shown file. This one sends nothing: it
' appends the message it would send, with that file as its attachment, to mail-outbox.txt in the
' user's home folder. Started with --register, it registers itself for mailto as an installer would.
Module MailStub

    Sub Main(ByVal args() As String)
        If args(0) = "--register" Then
            Using key = Microsoft.Win32.Registry.ClassesRoot.CreateSubKey("mailto\shell\open\command")
                key.SetValue("", System.Reflection.Assembly.GetExecutingAssembly().Location & " ""%1""")
            End Using
            Return
        End If
        Dim attachment As New IO.FileInfo(args(0))
        IO.File.AppendAllText(IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "mail-outbox.txt"),
            "New message, attachment: " & attachment.FullName & " (" & attachment.Length & " bytes)" & vbLf)
    End Sub

End Module
