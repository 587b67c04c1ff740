' Stand-in for CamCam, the recorder whose downloads the History window lists; the real recorder
' cannot be had here. It only records: given a file name, its size in bytes and its URL, it
' appends one <name|bytes|date|url> entry, dated now in the current culture, to the "history"
' value of HKCU\SOFTWARE\Quamenex\CamCam, creating the key where it is missing.
Imports Microsoft.Win32

Module CamCam
    Sub Main(args As String())
        If args.Length <> 3 Then
            Console.Error.WriteLine("usage: CamCam.exe <file name> <bytes> <url>")
            Environment.Exit(1)
        End If
        Dim regKey As RegistryKey = Registry.CurrentUser.CreateSubKey("SOFTWARE\Quamenex\CamCam")
        regKey.SetValue("history", regKey.GetValue("history", "") & "<" & String.Join("|", args(0), args(1), CStr(Now), args(2)) & ">")
        regKey.Close()
    End Sub
End Module
