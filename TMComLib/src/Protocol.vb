' Manages a custom URL scheme in the machine-wide registry under SOFTWARE\Classes. Register writes
' the scheme key, its icon and an open command that runs the program with the link as its
' argument. IsRegistered checks that this command points at the running executable, and UnRegister
' removes the whole tree. The scheme name is lowercased once in the constructor and used by all
' three.
Imports Microsoft.Win32
Imports System.IO

Public Class Protocol

    Private msProt As String
    Public Sub New(ByVal sProt As String)
        msProt = sProt.ToLower
    End Sub

    ''' <summary>
    ''' Reports True only if the open command's default value contains the current executable path.
    ''' A missing key leaves oKey as Nothing, so GetValue throws and the catch returns False.
    ''' </summary>
    Public Function IsRegistered() As Boolean
        Try
            Dim sExe As String
            Using oKey As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Classes\" & msProt & "\shell\open\command", False)
                sExe = CStr(oKey.GetValue(""))
            End Using
            Return InStr(sExe, Application.ExecutablePath) > 0
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Sub Register(Optional ByVal sPath As String = "", Optional ByVal sExe As String = "")
        Dim oKey As RegistryKey
        If sPath = "" Then sPath = My.Application.Info.DirectoryPath
        If sExe = "" Then sExe = Path.GetFileName(Application.ExecutablePath)

        'Register the protocol
        oKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\Classes\" & msProt)
        oKey.SetValue("", "URL: " & msProt & " Protocol")
        ' The empty URL Protocol value is what marks the key as a URL scheme handler for Windows.
        oKey.SetValue("URL Protocol", "")
        oKey.Close()

        'Set Icon file
        oKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\Classes\" & msProt & "\DefaultIcon")
        oKey.SetValue("", Path.Combine(sPath, sExe))
        oKey.Close()

        'Create exe to start
        oKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\Classes\" & msProt & "\shell")
        oKey.Close()
        oKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\Classes\" & msProt & "\shell\open")
        oKey.Close()
        oKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\Classes\" & msProt & "\shell\open\command")
        ' Both the executable and %1 are quoted, so the whole link reaches the program as one
        ' argument even with spaces. Errors in this method are not caught and reach the caller.
        oKey.SetValue("", """" & Path.Combine(sPath, sExe) & """ ""%1""")
        oKey.Close()

    End Sub

    Public Sub UnRegister()
        Try
            ' Deletes the scheme key and everything below it; any failure, including an absent
            ' key, is ignored.
            Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\Classes\" & msProt)
        Catch ex As Exception

        End Try
    End Sub

End Class
