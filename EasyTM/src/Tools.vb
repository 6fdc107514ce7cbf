Imports System.Xml

Imports System.Web
Imports System.Net
Imports System.IO

Imports TMComLib

''' <summary>
''' Shared helpers for installing and packing game files, all reading settings from
''' AppGlobals.goPar, so InitParams must have run first. SetIP fetches an IP from a web service and
''' writes it into the address lines of a game's Default.SystemConfig.Gbx. LogEntry records an
''' installed file in a per-game, per-type XML log, as frmChecker.PInstall does after a copy.
''' sUserFile maps a resource type to its configured user subfolder. PAddFile and PExtract move
''' bytes into a SharpZipLib zip stream and out of any stream to disk.
''' </summary>
Public Class Tools
    Public Shared Sub SetIP(ByRef oGame As TMComLib.Game.TMGame)
        ' Declare variable
        Dim oLog As New DRABETRO.Data.Log("Tools", "SetIP")
        Dim oFileReader As StreamReader
        Dim oFileWriter As StreamWriter
        Dim oListOfLine As ArrayList
        Dim sLine As String
        Dim sIP As String
        Dim oWebRequest As HttpWebRequest
        Dim oWebResponse As HttpWebResponse
        Dim oDoc As XmlDocument

        ' check params
        If Not AppGlobals.goPar.Param("ModIP") = "1" Or oGame.NameCode = "TMU" Then
            oLog.Cancelled("No set ip for TM United")
            Exit Sub
        End If

        ' Get IP of server
        Try
            oDoc = New XmlDocument
            oDoc.XmlResolver = Nothing
            oLog.Info("Gathering IP from mapserver.example server")

            oWebRequest = DirectCast(WebRequest.Create("http://www.mapserver.example/download/ip.php"), HttpWebRequest)
            oWebRequest.KeepAlive = False
            oWebResponse = DirectCast(oWebRequest.GetResponse(), HttpWebResponse)
            oDoc.Load(oWebResponse.GetResponseStream())
            oWebResponse.Close()

            ' The response's root element must be named "ip". Otherwise SelectSingleNode returns
            ' Nothing, and the Catch logs and exits before the config file is opened.
            sIP = oDoc.SelectSingleNode("ip").InnerText
        Catch ex As Exception
            If oWebResponse IsNot Nothing Then oWebResponse.Close()
            oLog.Failure(ex)
            Exit Sub
        End Try

        ' Read OldConfig file in array
        oLog.Info("Saving IP in config file")
        oFileReader = New StreamReader(Path.Combine(oGame.PathGame, "Default.SystemConfig.Gbx"))
        oListOfLine = New ArrayList
        Do Until oFileReader.EndOfStream
            sLine = oFileReader.ReadLine
            If sLine.Split("."c).Length = 4 Then
                If sLine.Split("."c)(3).Split(":"c).Length = 2 Then
                    sLine = sIP & ":" & sLine.Split("."c)(3).Split(":"c)(1)
                Else
                    sLine = sIP
                End If
            End If
            oListOfLine.Add(sLine)
        Loop
        oFileReader.Close()

        ' Clean Memory
        GC.Collect()
        GC.WaitForPendingFinalizers()

        ' copy array in file
        oFileWriter = New StreamWriter(Path.Combine(oGame.PathGame, "Default.SystemConfig.Gbx"), False)
        For Each sLine In oListOfLine
            oFileWriter.WriteLine(sLine)
        Next
        oFileWriter.Close()
        oLog.Success()
    End Sub

    Public Shared Sub LogEntry(ByVal sType As String, ByVal sEnv As String, ByVal sTarget As String, ByVal sSource As String, Optional ByVal iForceGame As Integer = 0)
        Dim oLog As New DRABETRO.Data.Log("Tools", "LogEntry")
        Dim oXML As New DRABETRO.Data.XmlDb("log", "ress")

        oXML.InitWrite(Path.Combine(AppGlobals.goPar.Param("DataPath"), "Log\" & TMComLib.TMUP.Tools.GetGameFromEnv(sEnv, iForceGame) & "\" & sType & ".xml"))
        ' Entries are keyed by environment plus encoded file name. Deleting first makes a repeat
        ' install replace its entry instead of adding a second one.
        oXML.DelOne(sEnv & "_" & AppGlobals.PURLEncode(Path.GetFileName(sTarget)))

        oLog.Info("Entry for file : {0}", sTarget)
        oXML.BuildNode("type", sType)
        oXML.BuildNode("env", sEnv)
        oXML.BuildNode("name", Path.GetFileName(sTarget))
        oXML.BuildNode("file", sTarget)
        oXML.BuildNode("url", sSource)
        oXML.BuildNode("date", Date.Now.ToString(AppGlobals.csFormatDate))
        oXML.AddOne(sEnv & "_" & AppGlobals.PURLEncode(Path.GetFileName(sTarget)))

        ' The per-game folder is created before SaveWrite writes to the path that InitWrite
        ' opened.
        If Not Directory.Exists(Path.Combine(AppGlobals.goPar.Param("DataPath"), "Log\" & TMComLib.TMUP.Tools.GetGameFromEnv(sEnv, iForceGame))) Then
            Directory.CreateDirectory(Path.Combine(AppGlobals.goPar.Param("DataPath"), "Log\" & TMComLib.TMUP.Tools.GetGameFromEnv(sEnv, iForceGame)))
        End If

        oXML.SaveWrite(Path.Combine(AppGlobals.goPar.Param("DataPath"), "Log\" & TMComLib.TMUP.Tools.GetGameFromEnv(sEnv, iForceGame) & "\" & sType & ".xml"))
        oXML.CloseWrite()
        oLog.Success()

    End Sub
	
	Public shared Function sUserFile(sType As String,sFile As String) As String
		Dim sFolder As String

		Select case sType
			Case "AVATAR"
				sFolder = AppGlobals.goPar.Param("FolderAvatar")
			Case "CAMP"
				sFolder = AppGlobals.goPar.Param("FolderCamp")
			Case "REPLAY"
				sFolder = AppGlobals.goPar.Param("FolderRep")
			Case "GHOST"
				if AppGlobals.goPar.Param("FolderMapGhost") = "1" then
					sFolder = AppGlobals.goPar.Param("FolderMap")
				else
					sFolder = AppGlobals.goPar.Param("FolderRep")
				end if
			Case "MAP", "MAP_IMG", "MAP_VID"
				sFolder = AppGlobals.goPar.Param("FolderMap")
			' An unknown type gives an empty folder, so Path.Combine returns the file name alone.
			Case Else
				sFolder = ""
		End Select

		' For example, "MAP" with "a.gbx" and the default FolderMap gives "EasyTM\a.gbx". An empty
		' file name returns only the folder.
		If sFile = "" Then
			Return sFolder
		else
			Return Path.combine(sFolder,sFile)
		End If

	end Function
	
	Public Shared Sub PAddFile(ByRef oOutZip As ICSharpCode.SharpZipLib.Zip.ZipOutputStream, ByVal sSourceFile As String, ByVal sDestFile As String)
		Dim oStream As FileStream = File.OpenRead(sSourceFile)
		' The whole source is read into one buffer sized from its length. CInt throws
		' OverflowException when that length exceeds Integer.MaxValue.
		Dim abyBuffer(CInt(oStream.Length) - 1) As Byte
		oStream.Read(abyBuffer, 0, abyBuffer.Length)
		oStream.Close()
		Dim oEntry As New ICSharpCode.SharpZipLib.Zip.ZipEntry(sDestFile)
        
		' The entry is left open. The caller owns the zip stream, and its next PutNextEntry or
		' Finish closes this entry.
		oOutZip.PutNextEntry(oEntry)
		oOutZip.Write(abyBuffer, 0, abyBuffer.Length)
	End Sub
	
	Public Shared Sub PExtract(ByRef oStream As Stream, ByVal sDest As String)
        Dim iLength As Int16
		if not Directory.Exists(Path.GetDirectoryName(sDest)) then
			Directory.CreateDirectory(Path.GetDirectoryName(sDest))
		end if
        Dim fsOut As FileStream = File.Create(sDest)
        Const coBSize As Int16 = 2048
        Dim abyData(coBSize - 1) As Byte
        Try
            ' Copies in 2048-byte chunks until Read returns 0, and Int16 can hold any chunk of
            ' that size. The caller's input stream is left open, while Finally closes the output
            ' even if a read fails.
            Do
                iLength = CShort(oStream.Read(abyData, 0, abyData.Length))
                If (iLength > 0) Then
                    fsOut.Write(abyData, 0, iLength)
                End If
            Loop While iLength > 0
        Finally
            fsOut.Close()
        End Try
    End Sub

End Class
