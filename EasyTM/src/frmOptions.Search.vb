' Handles the search-engine list on the options form. Each list item carries its clsWiki engine in
' Tag, so the handlers work directly on those shared objects. Selecting one item fills the edit
' fields and enables editing and deleting, checking an item switches its engine's Active flag, and
' deleting removes the engine from clsWiki.SearchList and from the list. cmdCheck verifies the
' entered login and community code through a remote script.
Imports ICSharpCode.SharpZipLib.Zip
Imports DRABETRO.Data
Imports System.Xml.XmlNodeList

Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

    Private Sub cmdDel_Search_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDel_Search.Click
        If lstSearch.SelectedItems(0) IsNot Nothing Then
            Dim oWiki As clsWiki = DirectCast(lstSearch.SelectedItems(0).Tag, clsWiki)
            ' SearchList holds the engine objects. The list item is removed afterwards, while it is
            ' still the selected one.
            clsWiki.SearchList.Remove(oWiki)
            lstSearch.Items.Remove(lstSearch.SelectedItems(0))
        End If
    End Sub

    Private Sub lstSearch_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSearch.SelectedIndexChanged
        ' Edit and delete are enabled only for a single selection; with none or several selected
        ' they are disabled and the fields keep their last values.
        If lstSearch.SelectedItems.Count = 1 Then
            Dim oWiki As clsWiki = DirectCast(lstSearch.SelectedItems(0).Tag, clsWiki)
            txtSearchEngine.Text = oWiki.Name
            txtURLTitle.Text = oWiki.SearchTitle
            txtURLFull.Text = oWiki.SearchFullText
            chkAutoTM.Checked = oWiki.AutoAddTM
            cmdEdit_Search.Enabled = True
            cmdDel_Search.Enabled = True
        Else
            cmdEdit_Search.Enabled = False
            cmdDel_Search.Enabled = False
        End If
    End Sub

    Private Sub lstSearch_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles lstSearch.ItemChecked
        Dim oWiki As clsWiki
        oWiki = DirectCast(e.Item.Tag, clsWiki)
        ' Changes the shared engine object itself, so the new state applies at once.
        oWiki.Active = e.Item.Checked
    End Sub

    Private Sub cmdCheck_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCheck.Click
        Dim sURL As String

        sURL = "checkCommunityCode.php?login={0}&code={1}"
        Dim sResult() As String = RunNadeoScript(String.Format(sURL, txtTMULogin.Text, txtTMUCCode.Text)).Split(";"c)
        Try
            ' Both fields must match: 0;1 is accepted and 0;0 refused. And evaluates both sides,
            ' so a reply with one field, such as the empty string from a failed request, makes
            ' sResult(1) throw, and the Catch reports that as a refusal.
            If sResult(0) = "0" And sResult(1) = "1" Then
                MsgBox(moTrad.Trad("MSG_AUTHYES"), MsgBoxStyle.Information)
            Else
                MsgBox(moTrad.Trad("MSG_AUTHNO"), MsgBoxStyle.Exclamation)
            End If
        Catch ex As Exception
            MsgBox(moTrad.Trad("MSG_AUTHNO"), MsgBoxStyle.Exclamation)
        End Try
    End Sub
End Class
