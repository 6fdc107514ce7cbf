'*****************
'frmSolver.vb
'Just a fun form, to install puzzle solutions.
'DO-NOT-DISLODGE<Date>20080223</Date>
'*****************
Imports System.IO
Public Class frmSolver

#Region "Declarations"

    Private moTrad As DRABETRO.Data.Traductor
    Private Const csWebsite As String = "http://www.tm-community.com/"

    Private msReplayDir As String
    Private msProfileDir As String

    ''' <summary>
    ''' Each value is the position of its file extension in the Choose call of PGetFile.
    ''' </summary>
    Private Enum ReplayType
        Original = 1    'Download replay of the puzzle under this name
        TMC = 2         'A Flag file to indicate if the player did solved the puzzle or not
        Backup = 3      'Backup of the initial file
    End Enum

#End Region

#Region "Init"

    Public Sub New()

        MyBase.New()

        'The Following line is required By the Windows Form Designer
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Only this constructor sets the folders and fills the profile list; the parameterless one
    ''' leaves them unset.
    ''' </summary>
    Public Sub New(ByRef SUGame As TMComLib.Game.TMGame)

        Me.New()

        'Folders
        msReplayDir = System.IO.Path.Combine(SUGame.PathUser, "Tracks\Replays\Autosaves")
        msProfileDir = System.IO.Path.Combine(SUGame.PathUser, "Profiles")

        'Init
        AppGlobals.InitTrad(moTrad, Me, "Lang_Solver.xml")

        'init the rest
        InitForm()

    End Sub

    Private Sub InitForm()
        'Init Form
        Panel1.BackgroundImage = System.Drawing.Image.FromFile(CStr(AppGlobals.goListImg.Item("BAN_SOLVER")))

        'init profiles
        Dim sProfile As String
        Dim sProfiles() As String

        cboProfile.Items.Clear()
        ' With no profile files the list stays empty and no profile is selected below.
        sProfiles = Directory.GetFiles(Me.msProfileDir, "*.Profile.Gbx")

        For Each sProfile In sProfiles
            sProfile = System.IO.Path.GetFileNameWithoutExtension(sProfile)
            ' Called twice to strip both suffixes: "P1.Profile.Gbx" becomes "P1.Profile", then
            ' "P1".
            sProfile = System.IO.Path.GetFileNameWithoutExtension(sProfile)
            cboProfile.Items.Add(sProfile)
        Next

        'Set default selection 
        If cboProfile.Items.Count > 0 Then cboProfile.SelectedIndex = 0

    End Sub

    Private Sub frmSolver_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        InitTree()
        ' Selecting the first contest node raises AfterSelect, which expands it and disables
        ' cmdDL.
        tvwPuzzle.SelectedNode = tvwPuzzle.Nodes.Item(0)

    End Sub

    Private Sub InitTree()
        Dim oRoot As New TreeNode

        'Tree
        tvwPuzzle.Nodes.Clear()

        'Esea Puzzle Citadel
        'als grabbed from the esea Iso online.
        oRoot = NewNode(True, "Brain Teaser", tvwPuzzle.Nodes)
        NewNode(False, "Bay Starter", oRoot.Nodes)
        NewNode(False, "Buildings Ahead", oRoot.Nodes)
        NewNode(False, "Double Jump", oRoot.Nodes)
        NewNode(False, "Ideal 265", oRoot.Nodes)
        NewNode(False, "Tight Budget", oRoot.Nodes)


        'please note that the puzzle grabed on the SU gold cup are not included..
        oRoot = NewNode(True, "Riddle", tvwPuzzle.Nodes)
        NewNode(False, "4Roads", oRoot.Nodes)
        NewNode(False, "Tangram", oRoot.Nodes)
        NewNode(False, "Highs And Lows", oRoot.Nodes)
        NewNode(False, "Tangram2", oRoot.Nodes)
        NewNode(False, "Undulate Line", oRoot.Nodes)

        'Previous community contest
        'The community puzzle section, figuring out that what the puzzle should be
        oRoot = NewNode(True, "Question", tvwPuzzle.Nodes)
        NewNode(False, "Tilted Curves", oRoot.Nodes)
        NewNode(False, "Trident", oRoot.Nodes)
        NewNode(False, "The Right Speed", oRoot.Nodes)
        NewNode(False, "Smooth Slopes", oRoot.Nodes)
        NewNode(False, "Deadend Checkpoints", oRoot.Nodes)

        'Previous community contest, Brainstorm
        oRoot = NewNode(True, "Brainstorm", tvwPuzzle.Nodes)
        NewNode(False, "Meteor Crash", oRoot.Nodes)
        NewNode(False, "MiniG3", oRoot.Nodes)
        NewNode(False, "Tunneling", oRoot.Nodes)
        NewNode(False, "Harbor Ramps", oRoot.Nodes)
        NewNode(False, "Aim For The Top", oRoot.Nodes)

        'Enigma, previous community contest remade
        'I just like puzzle, a lot
        oRoot = NewNode(True, "Enigma", tvwPuzzle.Nodes)
        NewNode(False, "Big Bowl", oRoot.Nodes)
        NewNode(False, "Work Around", oRoot.Nodes)
        NewNode(False, "Drunken Tunnel", oRoot.Nodes)
        NewNode(False, "The Left Speed", oRoot.Nodes)
        NewNode(False, "Pillar Of Summer", oRoot.Nodes)

        'Mystery, previous community contest remade
        'Don't ask me if you can play them with a CS
        'as of 2.7, the import command for CS, of shortpath.gbx is broken : a bug was filled.
        oRoot = NewNode(True, "Mystery", tvwPuzzle.Nodes)
        NewNode(False, "PlotHoles", oRoot.Nodes)
        NewNode(False, "Simple Line", oRoot.Nodes)
        NewNode(False, "Water Pillar", oRoot.Nodes)
        NewNode(False, "Strange Motif", oRoot.Nodes)
        NewNode(False, "Rabbit Holes", oRoot.Nodes)

        'Koan, previous community contest remade
        oRoot = NewNode(True, "Koan", tvwPuzzle.Nodes)
        NewNode(False, "Final Speed", oRoot.Nodes)
        NewNode(False, "Mixed Line", oRoot.Nodes)
        NewNode(False, "Pyramid Of Doom", oRoot.Nodes)

    End Sub

    Private Function NewNode( _
     ByVal bRoot As Boolean, _
     ByVal sLib As String, _
     ByRef oNodes As TreeNodeCollection) _
     As TreeNode

        Dim oNode As New TreeNode

        ' The node must be added first, because oNode.TreeView is Nothing until then and the font
        ' line reads it.
        oNodes.Add(oNode)
        oNode.Text = sLib
        ' Contest nodes get no Tag, so GetActivePuzzle(True) returns "" for them and every handler
        ' treats them as no puzzle selected.
        If bRoot Then
            oNode.NodeFont = New Font(oNode.TreeView.Font.Name, oNode.TreeView.Font.Size, FontStyle.Underline)
        Else
            '        Tag, is the short pointer to the puzzle name
            oNode.Tag = sLib.Replace(" ", "")
        End If

        Return oNode

    End Function

    ''' <summary>
    ''' Return the short/long form of the actually selected puzzle
    ''' </summary>
    ''' <param name="bCode">Specify if you want the short or long form</param>
    Private Function GetActivePuzzle(ByVal bCode As Boolean) As String

        'Return the current puzzle short/long form
        'if nothing is selection, return EMPTY
        If tvwPuzzle.SelectedNode Is Nothing Then
            Return ""
        End If

        'return the short/long form of the selected nde
        Return CStr(IIf(bCode, tvwPuzzle.SelectedNode.Tag, tvwPuzzle.SelectedNode.Text))

    End Function

#End Region

#Region "Actions"

    ''' <summary>
    ''' Double-clicking a tree node opens the same web page as the button.
    ''' </summary>
    Private Sub cmdTMC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTMC.Click, tvwPuzzle.DoubleClick

        'if nothing is selected, do nothing
        If GetActivePuzzle(True) = "" Then Exit Sub

        'Else, goto tmc website to the selected puzzle page
        Try
            System.Diagnostics.Process.Start(csWebsite & "?page=puzzles&puzzle=" & GetActivePuzzle(True))
        Catch ex As Exception
            MsgBox(moTrad.Trad("ERR_NOWEB"), MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub tvwPuzzle_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvwPuzzle.AfterSelect

        'Si pas de puzzle sélectionné, alors on utilise l'event como un double-clic
        If GetActivePuzzle(True) = "" Then
            ' Refresh calls pass Nothing; this skips the collapse and expand, which need e.Node.
            If Not e Is Nothing Then
                tvwPuzzle.BeginUpdate()
                tvwPuzzle.CollapseAll()
                e.Node.ExpandAll()
                tvwPuzzle.EndUpdate()
                cmdDL.Text = moTrad.Trad("CMD_INSTALL")
                cmdDL.Enabled = False
            End If
            Exit Sub
        End If

        'Check the statu of the selected puzzle
        If PCheck(CStr(cboProfile.SelectedItem), GetActivePuzzle(False)) Then
            cmdDL.Text = moTrad.Trad("CMD_UNINSTALL")
        Else
            cmdDL.Text = moTrad.Trad("CMD_INSTALL")
        End If
        cmdDL.Enabled = True

    End Sub

    Private Sub cmdBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBackup.Click

        If MsgBox(moTrad.Trad("MSG_RESTORE", CStr(cboProfile.SelectedItem)), MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then

            Dim tn As TreeNode
            Dim Tn2 As TreeNode

            ' Disabled during the loop so the restore cannot start again before it ends.
            cmdBackup.Enabled = False

            'cherche un à un chaque fichier gbx replay
            'si on trouve un  fichier .tmc, puis on supprime le .tmc, l'original, et on deplace le backup.
            For Each tn In tvwPuzzle.Nodes
                For Each Tn2 In tn.Nodes
                    ' Only the second tree level holds puzzles, so two loops reach every one,
                    ' matching the long name used by PCheck.
                    If PCheck(CStr(cboProfile.SelectedItem), Tn2.Text) = True Then
                        PUninstall(CStr(cboProfile.SelectedItem), Tn2.Text)
                    End If
                Next
            Next
            'refresh tree
            tvwPuzzle_AfterSelect(Nothing, Nothing)
            'en fin de processus, on active bouton + tree
            cmdBackup.Enabled = True
        End If

    End Sub

    Private Sub cmdDL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDL.Click

        'si aucun puzzle à télécharger, alors on ne fait rien
        If GetActivePuzzle(True) = "" Then Exit Sub

        'processing : 
        cmdDL.Enabled = False
        If PCheck(CStr(cboProfile.SelectedItem), GetActivePuzzle(False)) Then
            PUninstall(CStr(cboProfile.SelectedItem), GetActivePuzzle(False))
        Else
            PInstall(CStr(cboProfile.SelectedItem), GetActivePuzzle(True), GetActivePuzzle(False))
        End If
        'refresh tree
        tvwPuzzle_AfterSelect(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' The backup move runs only when no backup exists yet, so a backup already on disk is never
    ''' overwritten by a later install.
    ''' </summary>
    Private Sub PInstall(ByVal sProfile As String, ByVal sShort As String, ByVal sLong As String)

        'si le replay est disponible mais pas de backup de   sauvegarde disponible, alors on le sauvegarde
        If (File.Exists(Me.PGetFile(sProfile, sLong, ReplayType.Original)) _
            And Not File.Exists(Me.PGetFile(sProfile, sLong, ReplayType.Backup))) Then
            'maintenant qu'on à un backup, on deplace l'original
            File.Move(Me.PGetFile(sProfile, sLong, ReplayType.Original), Me.PGetFile(sProfile, sLong, ReplayType.Backup))
        End If

        Dim sUrl As String
        ' For "Tight Budget" the short name gives "TMC_TightBudget.Replay.Gbx".
        sUrl = "http://www.tm-community.com/puzzles/replays/" & "TMC_" & sShort & ".Replay.Gbx"
        Try
            'Download the replay
            My.Computer.Network.DownloadFile(sUrl, Me.PGetFile(sProfile, sLong, ReplayType.Original), "", "", True, 5000, True, FileIO.UICancelOption.ThrowException)

            'On créer un nouveau fichier, tmc : ainsi, on sauvegarde si le puzzle a été fais par le joueur ou pas en solo.
            Dim oFile2 As StreamWriter = New StreamWriter(Me.PGetFile(sProfile, sLong, ReplayType.TMC), False, System.Text.Encoding.ASCII)
            ' Only the existence of this flag file is checked, by PCheck; its text is never read.
            oFile2.Write("Grabbed from TM-Community by Easy TM")
            oFile2.Close()

        Catch ex As Exception
            'si erreur, on restore en cas de pb, et on cancel
            If File.Exists(Me.PGetFile(sProfile, sLong, ReplayType.Backup)) Then
                ' If the download fails after the move, the backup is moved back so the player's
                ' replay is not lost.
                File.Move(Me.PGetFile(sProfile, sLong, ReplayType.Backup), Me.PGetFile(sProfile, sLong, ReplayType.Original))
            End If
            MsgBox(moTrad.Trad("MSG_ERRINST"), MsgBoxStyle.Critical)

        End Try

    End Sub

    ''' <summary>
    ''' The flag goes first, so if its delete throws, the replay files are left untouched.
    ''' </summary>
    Private Sub PUninstall(ByVal sProfile As String, ByVal sLong As String)
        Try
            'On supprime le replay, mais on laisse le .tmc
            File.Delete(Me.PGetFile(sProfile, sLong, ReplayType.TMC))
            'puis on supprime l'original
            File.Delete(Me.PGetFile(sProfile, sLong, ReplayType.Original))

            'et si il existe un backup, alors on le restore
            If File.Exists(Me.PGetFile(sProfile, sLong, ReplayType.Backup)) Then
                ' The original was deleted just above, which File.Move needs, since it fails when
                ' the target exists.
                File.Move(Me.PGetFile(sProfile, sLong, ReplayType.Backup), Me.PGetFile(sProfile, sLong, ReplayType.Original))
            End If
        Catch ex As Exception
            MsgBox(moTrad.Trad("MSG_ERRUNINST"), MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Installed state rests only on the .txt flag, not on the replay file.
    ''' </summary>
    Private Function PCheck(ByVal sProfile As String, ByVal sLong As String) As Boolean
        Return True = File.Exists(Me.PGetFile(sProfile, sLong, ReplayType.TMC))
    End Function

    ''' <summary>
    ''' The local path of the replay.
    ''' </summary>
    ''' <param name="sLong">The long name of the puzzle</param>
    ''' <param name="iFile">Specifie which version of the replay we want</param>
    Private Function PGetFile(ByVal sProfile As String, ByVal sLong As String, ByVal iFile As ReplayType) As String
        ' Choose picks by 1-based position, so the ReplayType values must stay 1, 2, 3 in this
        ' order. For profile "P1" and puzzle "Tight Budget", Backup gives "P1_Tight
        ' Budget.Replay.bak" in the Autosaves folder.
        Return Path.Combine(Me.msReplayDir, sProfile & "_" & sLong & ".Replay." & Choose(CDbl(iFile), "Gbx", "txt", "bak"))
    End Function

#End Region

End Class
