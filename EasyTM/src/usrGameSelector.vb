Imports TMComLib

Public Class usrGameSelector

#Region "Declaration"

    ''' <summary>
    ''' Raised on each selection change with the newly selected game, which is passed ByRef.
    ''' </summary>
    Public Event eChangeGame(ByRef oNewGame As TMComLib.Game.TMGame)
#End Region

#Region "Form"

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()


        'Add any initialization after the InitializeComponent() call.
        Try


            ' Any exception while filling the list is swallowed, which can leave the combo partly
            ' filled or with nothing selected.
            InitCtrl()

        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Tools"

    Private Sub InitCtrl()


        ' Games are added in the fixed order TMU, TMN, TMS, TMO, each only if its Present flag is
        ' set.
        With CType(AppGlobals.goGames.Item("TMU"), TMComLib.Game.TMGame)
            If .Present Then
                Me.cboGames.Items.Add(CType(AppGlobals.goGames.Item("TMU"), TMComLib.Game.TMGame))
            End If
        End With
        With CType(AppGlobals.goGames.Item("TMN"), TMComLib.Game.TMGame)
            If .Present Then
                Me.cboGames.Items.Add(CType(AppGlobals.goGames.Item("TMN"), TMComLib.Game.TMGame))
            End If
        End With
        With CType(AppGlobals.goGames.Item("TMS"), TMComLib.Game.TMGame)
            If .Present Then
                Me.cboGames.Items.Add(CType(AppGlobals.goGames.Item("TMS"), TMComLib.Game.TMGame))
            End If
        End With
        With CType(AppGlobals.goGames.Item("TMO"), TMComLib.Game.TMGame)
            If .Present Then
                Me.cboGames.Items.Add(CType(AppGlobals.goGames.Item("TMO"), TMComLib.Game.TMGame))
            End If
        End With


        ' DispMode "1" drops TMU, and "2" drops the other three, so at most TMU remains.
        If AppGlobals.goPar.Param("DispMode") = "1" Then 'Challenger
            HideGame("TMU")
        End If
        If AppGlobals.goPar.Param("DispMode") = "2" Then 'others
            HideGame("TMO")
            HideGame("TMS")
            HideGame("TMN")
        End If

        ' This raises SelectedIndexChanged during construction. If no game was added, it throws,
        ' and the constructor's Try catches it.
        cboGames.SelectedIndex = 0

    End Sub

    Public Sub HideGame(ByVal sGameCode As String)
        Try            
            ' Removes the same object that InitCtrl added from goGames.
            cboGames.Items.Remove(AppGlobals.goGames.Item(sGameCode))
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Control"

    Private Sub cboGames_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboGames.SelectedIndexChanged
        ' Resetting the index re-enters this handler, so eChangeGame fires once from the nested
        ' call and again below, both times with the first game.
        If Selected Is Nothing Then
            cboGames.SelectedIndex = 0
        End If

        RaiseEvent eChangeGame(Selected)
    End Sub

#End Region

#Region "Property"

    Public Property Selected() As TMComLib.Game.TMGame
        Get
            Return CType(cboGames.SelectedItem, TMComLib.Game.TMGame)
        End Get
        Set(ByVal Value As TMComLib.Game.TMGame)
            cboGames.SelectedItem = Value
        End Set
    End Property

#End Region

End Class
