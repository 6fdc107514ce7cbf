Imports Microsoft.Win32

Public Class clsAppli
    Private msName As String
    Private msKeyPath As String
    Private msKeyValue As String
    Private msExe As String
    Private msParam As String
    Private msRoot As String
    Private msFilePath As String

#Region "Property"
    Public Sub New(ByVal Name As String, ByVal Root As String, ByVal KeyPath As String, ByVal KeyValue As String, ByVal ExeName As String, Optional ByVal Params As String = "")
        msName = Name
        msKeyPath = KeyPath
        msKeyValue = KeyValue
        msExe = ExeName
        msParam = Params
        msRoot = Root
    End Sub
    Public Sub New(ByVal Name As String, ByVal ExePath As String, Optional ByVal Params As String = "")
        msName = Name
        msRoot = ""
        msKeyPath = ""
        msKeyValue = ""
        msExe = ""
        msFilePath = ExePath
        msParam = Params
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Name = msName
        End Get
    End Property
    ''' <summary>
    ''' The registry lookup runs once and its result stays in msFilePath; later calls only check
    ''' that the file exists. msFilePath starts as Nothing, which VB compares equal to "".
    ''' </summary>
    Public ReadOnly Property IsPresent() As Boolean
        Get
            Dim sVal As String
            'Update of Ghost path now implemented as a FilePath
            If msFilePath = "" Then
                sVal = ""
                ' A missing key or value raises NullReferenceException here. This returns False
                ' without storing a path, so the next call reads the registry again.
                Try
                    ' Only LM and CR are read. Any other root leaves sVal empty, so the path
                    ' becomes msExe alone, relative to the current directory.
                    If msRoot = "LM" Then sVal = CStr(Registry.LocalMachine.OpenSubKey(msKeyPath, False).GetValue(msKeyValue))
                    If msRoot = "CR" Then sVal = CStr(Registry.ClassesRoot.OpenSubKey(msKeyPath, False).GetValue(msKeyValue))
                    ' Example: "C:\Tools\app.exe" "%1" becomes C:\Tools\app.exe, and the next step
                    ' reduces that to its folder C:\Tools.
                    sVal = sVal.Replace("""", "")
                    sVal = sVal.Split("%"c)(0).Trim
                Catch ex As Exception
                    IsPresent = False
                    Exit Property
                End Try
                ' ToLower is needed because Like compares case-sensitively by default.
                If sVal.ToLower Like "*.exe" Then sVal = IO.Path.GetDirectoryName(sVal)
                msFilePath = IO.Path.Combine(sVal, msExe)
            End If
            IsPresent = IO.File.Exists(msFilePath)
        End Get
    End Property
#End Region

    Public Sub Start()
        Dim oProcess As Process
        Dim oPSI As ProcessStartInfo
        ' Does nothing when the program is not found.
        If IsPresent Then
            oPSI = New ProcessStartInfo

            'Les applications nécessitent que le working dir soit très précis
            ' son emplacement par défaut (Ghost), donc en démarrant les applications avec PS.Start, 
            ' Ghost est lancé directement depuis le répertoire parent, et non celui de application
            ' cela corrige le problème
            oPSI.WorkingDirectory = IO.Path.GetDirectoryName(msFilePath)

            oPSI.FileName = msFilePath
            oPSI.Arguments = msParam
            oProcess = Process.Start(oPSI)
            ' The program runs on by itself; only its handle is released here.
            If oProcess IsNot Nothing Then oProcess.Dispose()
        End If
    End Sub

End Class
