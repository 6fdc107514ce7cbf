' Stand-in for My.Computer.Network (Mono's progress dialog fails with showUI True): the calls with
' showUI are handed on to Microsoft.VisualBasic.Devices.Network with showUI False.
Namespace My

    Partial Friend Class MyComputer
        Public Shadows ReadOnly Property Network() As MyNetwork
            Get
                Return New MyNetwork
            End Get
        End Property
    End Class

    Friend Class MyNetwork
        Inherits Microsoft.VisualBasic.Devices.Network

        Public Overloads Sub DownloadFile(ByVal sAddress As String, ByVal sFile As String, ByVal sUser As String, ByVal sPwd As String, ByVal bShowUI As Boolean, ByVal iTimeout As Integer, ByVal bOverwrite As Boolean, ByVal eCancel As FileIO.UICancelOption)
            MyBase.DownloadFile(sAddress, sFile, sUser, sPwd, False, iTimeout, bOverwrite, eCancel)
        End Sub

        Public Overloads Sub UploadFile(ByVal sFile As String, ByVal sAddress As String, ByVal sUser As String, ByVal sPwd As String, ByVal bShowUI As Boolean, ByVal iTimeout As Integer, ByVal eCancel As FileIO.UICancelOption)
            MyBase.UploadFile(sFile, sAddress, sUser, sPwd, False, iTimeout, eCancel)
        End Sub
    End Class

End Namespace
