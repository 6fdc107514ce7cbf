' Groups string code constants in structures and adds two helpers. NadeoDecode walks a string with
' a small countdown to drop "$"-prefixed codes, keeping a doubled "$" as one literal. FileType
' holds an output path template and a zip path template. Its Path overloads fill "[ENV]" and
' "[CARENV]" from a cEnvir code and can append a user subfolder and a file name; the game overload
' puts the result under the game's user path.
Namespace Types
    Public Structure cGame
        ''' <summary>
        ''' A Structure must declare at least one instance member to compile, so this field only
        ''' lets the type hold its constants.
        ''' </summary>
        Private void As Integer
        Public Const csUnited As String = "TMU"
        Public Const csNations As String = "TMN"
        Public Const csSunrise As String = "TMS"
        Public Const csOriginal As String = "TMO"
    End Structure
    Public Structure cEnvir
        Private void As Integer
        ''' <summary>
        ''' These game codes repeat the cGame values; FileType.Path maps none of them to a car
        ''' folder, so "[CARENV]" becomes empty for them.
        ''' </summary>
        Public Const csUnited As String = "TMU"
        Public Const csNations As String = "TMN"

        Public Const csStadium As String = "STADIUM"
        Public Const csSunrise As String = "TMS"
        Public Const csIsland As String = "ISLAND"
        Public Const csCoast As String = "COAST"
        Public Const csBay As String = "BAY"
        Public Const csOriginal As String = "TMO"
        ''' <summary>
        ''' Names and values differ here: FileType.Path compares the values "SPEED" and "ALPINE",
        ''' not the constant names.
        ''' </summary>
        Public Const csDesert As String = "SPEED"
        Public Const csSnow As String = "ALPINE"
        Public Const csRally As String = "RALLY"
        Public Const csUnknown As String = "UNK"
    End Structure
    Public Structure cFileTypes
        Private void As Integer
        Public Const csMap As String = "MAP"
        Public Const csMatch As String = "MATCH"
        Public Const csMapRep As String = "REPLAY"
        Public Const csMapGhost As String = "GHOST"
        Public Const csMapImg As String = "MAP_IMG"
        Public Const csMapVid As String = "MAP_VID"
        Public Const csMapPack As String = "MAP_ZIP"
        Public Const csMapCamp As String = "CAMP"
        Public Const csMTClip As String = "CLIP"
        Public Const csMTImage As String = "MT_IMG"
        Public Const csMTSound As String = "MT_SND"
        Public Const csMTMusic As String = "MUSIC"
        Public Const csPaintLayer As String = "LAYER"
        Public Const csPaintStencil As String = "STENCIL"
        Public Const csPaintSticker As String = "STICKER"
        Public Const csPaintSubObj As String = "SUBOBJECT"
        Public Const csUserProfile As String = "PROFILE"
        Public Const csUserScores As String = "SCORES"
        Public Const csUserAvatar As String = "AVATAR"
        Public Const csBlocPanel As String = "PANEL"
        Public Const csBlocSign As String = "SIGN"
        Public Const csBlocBuilding As String = "BUILD"
        Public Const csBlocFlat As String = "FLAT"
        Public Const csBlocShop As String = "SHOP"
        Public Const csBlocCargo As String = "CARGO"
        Public Const csBlocBoat As String = "YACHT"
        Public Const csBlocInflat As String = "INFLATABLE"
        Public Const csBlocAirShip As String = "AIRSHIP"
        Public Const csBlocMod As String = "MOD"
        Public Const csSkin As String = "SKIN"
        Public Const csSkin3D As String = "SKIN_3D"
        Public Const csTMUPLink As String = "TMUP_LIST"
        Public Const csTMUPPack As String = "TMUP_PACK"
        Public Const csUnknown As String = "UNK"
    End Structure

    Public Class clsTools
        Public Shared Function NadeoDecode(sCode As String) As String
            Dim sBuffer As String, sCar As String = ""

            Dim lCmp As Integer
            Dim sCmp As String

            lCmp = 0
            ' Each character is taken as a one-character string. lCmp is the countdown: 0 means
            ' plain text, and a "$" sets it to 3 so up to three following hex digits are
            ' swallowed.
            For Each sBuffer In sCode
                If lCmp = 0 And sBuffer = "$" Then
                    lCmp = 3
                ElseIf lCmp > 0 Then
                    ' Lower-casing makes the checks below case-insensitive, so "$I" and "$F00"
                    ' behave like "$i" and "$f00".
                    sCmp = sBuffer.ToLower()
                    ' One of these letters completes a code: it is dropped and plain text resumes.
                    If (sCmp = "i" _
                        OrElse sCmp = "s" _
                        OrElse sCmp = "w" _
                        OrElse sCmp = "n" _
                        OrElse sCmp = "m" _
                        OrElse sCmp = "g" _
                        OrElse sCmp = "z") Then
                        sCar = sCar & ""
                        lCmp = 0
                    ElseIf sCmp = "$" Then
                        ' A doubled "$" outputs a single "$", so "$$5" becomes "$5".
                        sCar = sCar & "$"
                        lCmp = 0
                    ElseIf (sCmp = "0" _
                        OrElse sCmp = "1" _
                        OrElse sCmp = "2" _
                        OrElse sCmp = "3" _
                        OrElse sCmp = "4" _
                        OrElse sCmp = "5" _
                        OrElse sCmp = "6" _
                        OrElse sCmp = "7" _
                        OrElse sCmp = "8" _
                        OrElse sCmp = "9" _
                        OrElse sCmp = "a" _
                        OrElse sCmp = "b" _
                        OrElse sCmp = "c" _
                        OrElse sCmp = "d" _
                        OrElse sCmp = "e" _
                        OrElse sCmp = "f") Then
                        ' Each hex digit is dropped and counts down: in "$f00Red" the "$" sets 3,
                        ' then "f", "0", "0" take it to 2, 1, 0, so "Red" is kept whole.
                        sCar = sCar & ""
                        lCmp = lCmp - 1
                    Else
                        ' Any other character inside a code is dropped too and ends the code.
                        sCar = sCar & ""
                        lCmp = 0
                    End If
                Else
                    sCar = sCar & sBuffer
                End If
            Next

            Return sCar

        End Function
    End Class
    Public Class FileType
        ''' <summary>
        ''' Both paths are templates fixed at construction; msZipPath may hold "[ENV]", msOutPath
        ''' also "[CARENV]".
        ''' </summary>
        Private msType As String

        Private msOutPath As String
        Private msZipPath As String

        ''' <summary>
        ''' mbLoc is only exposed through UseLocator and nothing here acts on it; mbUserFolder
        ''' decides whether Path appends the user subfolder.
        ''' </summary>
        Private mbLoc As Boolean
        Private mbUserFolder As Boolean

        Public Sub New(ByVal sType As String, ByVal sOut As String, ByVal sZip As String, ByVal bLoc As Boolean, Optional ByVal bUserFolder As Boolean = False)
            msType = sType
            msOutPath = sOut
            msZipPath = sZip
            mbLoc = bLoc
            mbUserFolder = bUserFolder

        End Sub
        Public ReadOnly Property Type As String
            Get
                Return msType
            End Get
        End Property
        Public ReadOnly Property UseLocator As Boolean
            Get
                Return mbLoc
            End Get
        End Property
        Public ReadOnly Property UseUserFolder As Boolean
            Get
                Return mbUserFolder
            End Get
        End Property
        ''' <summary>
        ''' Returns the raw template with placeholders still in place; the other Path overloads
        ''' start from it.
        ''' </summary>
        Public Function Path() As String
            Return msOutPath
        End Function
        ''' <summary>
        ''' Only "[ENV]" is replaced here. With template "Zip\[ENV]", sEnv "BAY" and sFile "a" the
        ''' result is "Zip\BAY\a"; an empty or Nothing sFile, which VB compares equal to "", returns
        ''' just the folder.
        ''' </summary>
        Public Function ZipPath(ByVal sEnv As String, ByVal sFile As String) As String
            Dim sOut As String

            sOut = msZipPath.Replace("[ENV]", sEnv)

            If sFile <> "" Then
                sOut = System.IO.Path.Combine(sOut, sFile)
            End If

            Return sOut
        End Function
        Public Function Path(ByVal sEnv As String, Optional ByVal sUserSubFolder As String = "", Optional ByVal sFile As String = "") As String
            Dim sOut As String, sCarEnvir As String

            sOut = Path()
            sCarEnvir = ""
            ' Maps an environment code to its car folder name; any code not listed, including the
            ' game codes and csUnknown, leaves sCarEnvir empty, so "[CARENV]" is removed.
            Select Case sEnv
                Case cEnvir.csStadium
                    sCarEnvir = "StadiumCar"
                Case cEnvir.csIsland
                    sCarEnvir = "SportCar"
                Case cEnvir.csCoast
                    sCarEnvir = "CoastCar"
                Case cEnvir.csBay
                    sCarEnvir = "BayCar"
                Case cEnvir.csDesert
                    sCarEnvir = "American"
                Case cEnvir.csSnow
                    sCarEnvir = "SnowCar"
                Case cEnvir.csRally
                    sCarEnvir = "Rally"
            End Select

            sOut = sOut.Replace("[ENV]", sEnv)
            sOut = sOut.Replace("[CARENV]", sCarEnvir)

            ' The subfolder is added only when built with bUserFolder True, else ignored. For
            ' "Skins\[CARENV]" with "ISLAND", subfolder "me" and file "x" the result is
            ' "Skins\SportCar\me\x".
            If mbUserFolder And sUserSubFolder <> "" Then
                sOut = System.IO.Path.Combine(sOut, sUserSubFolder)
            End If
            If sFile <> "" Then
                sOut = System.IO.Path.Combine(sOut, sFile)
            End If

            Return sOut
        End Function

        Public Function Path(ByRef oGame As Game.TMGame, ByVal sEnv As String, Optional ByVal sUserSubFolder As String = "", Optional ByVal sFile As String = "") As String
            ' Path.Combine returns its second argument unchanged when that is rooted, so an
            ' absolute template is not placed under PathUser.
            Return System.IO.Path.Combine(oGame.PathUser, Me.Path(sEnv, sUserSubFolder, sFile))
        End Function
    End Class
End Namespace
