''' <summary>
''' Web stand-in: an HTTP proxy on 127.0.0.1 (WebStub.exe [port] [web folder]) answering for the
''' hosts the program calls: the TMU scripts (sign-in from accounts.txt, groups and ManiaLinks kept
''' in saved.txt beside the exe), the map-server IP page, the download counter, and the files of
''' stubs/web/&lt;host&gt;/&lt;path&gt;; anything else is 404. Plain-path requests go by their Host header.
''' </summary>
Module WebStub
    Private msIP As String = "127.0.0.1"
    Private msWeb As String
    Private msData As String = AppDomain.CurrentDomain.BaseDirectory
    Private mnHits As Integer = 0
    Private moLock As New Object

    Sub Main(ByVal args() As String)
        Dim nPort As Integer = If(args.Length > 0, CInt(args(0)), 8080)
        msWeb = Path.GetFullPath(If(args.Length > 1, args(1), Path.Combine(msData, "../../../web")))
        Dim oListener As New TcpListener(IPAddress.Parse(msIP), nPort)
        oListener.Start()
        Console.WriteLine("WebStub on {0}:{1}, files from {2}", msIP, nPort, msWeb)
        Do
            Threading.ThreadPool.QueueUserWorkItem(AddressOf Serve, oListener.AcceptTcpClient())
        Loop
    End Sub

    Private Sub Serve(ByVal oState As Object)
        Dim oClient As TcpClient = DirectCast(oState, TcpClient)
        Try
            Dim oStream As NetworkStream = oClient.GetStream()
            Dim oReader As New StreamReader(oStream, Encoding.GetEncoding(28591))
            Dim sRequest() As String = oReader.ReadLine().Split(" "c)
            Dim sHost As String = "", nLength As Integer = 0
            Dim sHeader As String = oReader.ReadLine()
            Do While sHeader <> ""
                Dim sName As String = sHeader.Split(":"c)(0).Trim.ToLower
                Dim sValue As String = sHeader.Substring(sHeader.IndexOf(":"c) + 1).Trim
                If sName = "host" Then sHost = sValue
                If sName = "content-length" Then nLength = CInt(sValue)
                If sName = "expect" Then Send(oStream, "HTTP/1.1 100 Continue" & vbCrLf & vbCrLf, Nothing)
                sHeader = oReader.ReadLine()
            Loop
            Dim aBody(Math.Max(nLength, 1) - 1) As Char
            Dim nRead As Integer = 0
            ' Only a Content-Length body is read. A body sent with chunked transfer encoding,
            ' which HTTP/1.1 servers accept, is left unread here and reaches Answer as an empty
            ' string.
            Do While nRead < nLength
                Dim n As Integer = oReader.Read(aBody, nRead, nLength - nRead)
                If n = 0 Then Exit Do
                nRead += n
            Loop
            Dim oUri As Uri = If(sRequest(1).ToLower.StartsWith("http://"), New Uri(sRequest(1)), New Uri("http://" & sHost & sRequest(1)))
            Dim sType As String = "text/plain"
            Dim aOut() As Byte = Answer(oUri.Host.ToLower, Uri.UnescapeDataString(oUri.AbsolutePath), oUri.Query.TrimStart("?"c) & "&" & New String(aBody, 0, nRead), sType)
            Dim sStatus As String = If(aOut Is Nothing, "404 Not Found", "200 OK")
            Console.WriteLine("{0} {1} -> {2}", sRequest(0), oUri.GetLeftPart(UriPartial.Path), sStatus)
            If aOut Is Nothing Then aOut = Encoding.ASCII.GetBytes("Not found")
            ' Every method, HEAD included, gets a body here, whereas an HTTP server answers HEAD
            ' with headers alone.
            Send(oStream, "HTTP/1.1 " & sStatus & vbCrLf & "Content-Type: " & sType & vbCrLf & "Content-Length: " & aOut.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf, aOut)
        Catch ex As Exception
            Console.WriteLine("Error: " & ex.Message)
        End Try
        ' Each connection serves one request and is then closed, whereas HTTP/1.1 keeps
        ' connections open by default.
        oClient.Close()
    End Sub

    Private Sub Send(ByVal oStream As NetworkStream, ByVal sHead As String, ByVal aBody() As Byte)
        Dim aHead() As Byte = Encoding.ASCII.GetBytes(sHead)
        oStream.Write(aHead, 0, aHead.Length)
        If Not aBody Is Nothing Then oStream.Write(aBody, 0, aBody.Length)
    End Sub

    ''' <summary>
    ''' The reply body for a host and path, Nothing for 404.
    ''' </summary>
    Private Function Answer(ByVal sHost As String, ByVal sPath As String, ByVal sQuery As String, ByRef sType As String) As Byte()
        If sHost = "scripts.trackmaniaunited.com" Then
            Dim sReply As String = RunScript(Path.GetFileNameWithoutExtension(sPath), ParseQuery(sQuery))
            Return If(sReply Is Nothing, Nothing, Encoding.UTF8.GetBytes(sReply))
        End If
        If sHost = "www.mapserver.example" And sPath = "/download/ip.php" Then
            sType = "text/xml"
            Return Encoding.UTF8.GetBytes("<ip>" & msIP & "</ip>")
        End If
        If sHost = "www.counter.example" And sPath = "/download/view.php" Then
            sType = "text/html"
            Return Encoding.UTF8.GetBytes("<html><body>( " & Threading.Interlocked.Increment(mnHits) & " hits )</body></html>")
        End If
        Dim sFile As String = Path.GetFullPath(Path.Combine(msWeb, sHost & sPath))
        If Not sFile.StartsWith(msWeb & Path.DirectorySeparatorChar) OrElse Not File.Exists(sFile) Then Return Nothing
        sType = If(sFile.ToLower.EndsWith(".xml"), "text/xml", "application/octet-stream")
        Return File.ReadAllBytes(sFile)
    End Function

    Private Function ParseQuery(ByVal sQuery As String) As Dictionary(Of String, String)
        Dim oArgs As New Dictionary(Of String, String)
        For Each sPair As String In sQuery.Split("&"c)
            Dim aPair() As String = sPair.Split(New Char() {"="c}, 2)
            If aPair.Length = 2 Then oArgs(aPair(0)) = Uri.UnescapeDataString(aPair(1).Replace("+", " "))
        Next
        Return oArgs
    End Function

    Private Function Arg(ByVal oArgs As Dictionary(Of String, String), ByVal sName As String) As String
        Return If(oArgs.ContainsKey(sName), oArgs(sName), "")
    End Function

    ''' <summary>
    ''' Login;code pairs of accounts.txt, read on every call so edits apply at once.
    ''' </summary>
    Private Function Accounts() As Dictionary(Of String, String)
        Dim oList As New Dictionary(Of String, String)
        For Each sLine As String In File.ReadAllLines(Path.Combine(msData, "accounts.txt"))
            Dim aPair() As String = sLine.Split(";"c)
            If aPair.Length = 2 And Not sLine.StartsWith("#") Then oList(aPair(0).Trim) = aPair(1).Trim
        Next
        Return oList
    End Function

    Private Function SignIn(ByVal sLogin As String, ByVal sCode As String) As Boolean
        Dim oList As Dictionary(Of String, String) = Accounts()
        Return oList.ContainsKey(sLogin) AndAlso oList(sLogin) = sCode
    End Function

    ''' <summary>
    ''' Replies "code;text": 0 done, 1 no such group/ManiaLink of the login, 2 bad login or community
    ''' code, 5 unknown beneficiary, 6 ManiaLink held by another login. checkCommunityCode: "0;1"/"0;0".
    ''' saved.txt lines: GROUP;group;login, ML;name;owner;url;coppers, MCP;name;beneficiary;coppers.
    ''' </summary>
    Private Function RunScript(ByVal sName As String, ByVal oArgs As Dictionary(Of String, String)) As String
        SyncLock moLock
            Dim sLogin As String = Arg(oArgs, "login")
            If Array.IndexOf(New String() {"checkCommunityCode", "joinGroup", "quitGroup", "deleteManiaLink", "saveManiaLink", "saveManiaCodePlayer"}, sName) < 0 Then Return Nothing
            If sName = "checkCommunityCode" Then Return "0;" & If(SignIn(sLogin, Arg(oArgs, "code")), "1", "0")
            If Not SignIn(sLogin, Arg(oArgs, "ccode")) Then Return "2;bad login or community code"
            Dim sFile As String = Path.Combine(msData, "saved.txt")
            Dim oSaved As New List(Of String)
            If File.Exists(sFile) Then oSaved.AddRange(File.ReadAllLines(sFile))
            Dim sML As String = Arg(oArgs, If(sName = "saveManiaCodePlayer", "maniacode", "manialink"))
            Dim sOwner As String = ""
            For Each sLine As String In oSaved
                If sLine.StartsWith("ML;" & sML & ";") Then sOwner = sLine.Split(";"c)(2)
            Next
            Select Case sName
                Case "joinGroup", "quitGroup"
                    Dim sGroup As String = "GROUP;" & Arg(oArgs, "grouplogin") & ";" & sLogin
                    If sName = "joinGroup" And Not SignIn(Arg(oArgs, "grouplogin"), Arg(oArgs, "grouppass")) Then Return "1;bad group login or password"
                    If sName = "quitGroup" And Not oSaved.Contains(sGroup) Then Return "1;not in the group"
                    oSaved.Remove(sGroup)
                    If sName = "joinGroup" Then oSaved.Add(sGroup)
                Case "deleteManiaLink", "saveManiaLink"
                    If sOwner <> "" And sOwner <> sLogin Then Return "6;ManiaLink held by another login"
                    If sName = "deleteManiaLink" And sOwner = "" Then Return "1;no such ManiaLink"
                    oSaved.RemoveAll(Function(s) s.StartsWith("ML;" & sML & ";") Or s.StartsWith("MCP;" & sML & ";"))
                    If sName = "saveManiaLink" Then oSaved.Add(String.Join(";", "ML", sML, sLogin, Arg(oArgs, "url"), Arg(oArgs, "copperscost")))
                Case "saveManiaCodePlayer"
                    Dim sBenef As String = Arg(oArgs, "beneficial")
                    If sOwner <> sLogin Then Return "1;no such ManiaCode of this login"
                    If Not Accounts().ContainsKey(sBenef) Then Return "5;unknown beneficiary"
                    oSaved.RemoveAll(Function(s) s.StartsWith("MCP;" & sML & ";" & sBenef & ";"))
                    oSaved.Add(String.Join(";", "MCP", sML, sBenef, Arg(oArgs, "coppersbonus")))
            End Select
            File.WriteAllLines(sFile, oSaved)
            Return "0;" & sName
        End SyncLock
    End Function
End Module
