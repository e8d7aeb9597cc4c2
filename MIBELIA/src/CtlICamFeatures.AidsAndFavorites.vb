' Routes status and firmware-upgrade updates to per-aid child controls kept in m_CtlAids, keyed by
' MAC address, and sets each aid tab's online or offline icon from the database. It also toggles
' the control's auto-hide pin and sends a software trigger command to the camera. A context menu
' adds or removes feature favorites for the current user and device, keeping the favorites panel
' and the saved store in step. Option Compare Text makes the ImageKey comparisons below
' case-insensitive.
Option Compare Text

Imports System.ComponentModel
Imports System.Reflection
Imports SysAid

Partial Public Class CtlICamFeatures
    Inherits System.Windows.Forms.UserControl

    Public Sub LoadAidStatus(aidInfo As ClsAid.ClsAidInfo)
        ' Returns quietly when the dictionary is Nothing or the MAC has no control, so status for
        ' such an aid is dropped.
        If m_CtlAids Is Nothing Then Return
        If Not m_CtlAids.ContainsKey(aidInfo.MAC) Then Return
        m_CtlAids(aidInfo.MAC).LoadStatus(aidInfo)
    End Sub

    Public Sub SetUpgradeProgress(mac As String, ip As String, total As Integer, progress As Integer, msg As String)
        ' An unknown MAC is ignored; the known aid control gets all the arguments unchanged.
        If m_CtlAids.ContainsKey(mac) Then m_CtlAids(mac).SetUpgradeProgress(mac, ip, total, progress, msg)
    End Sub

    Public Sub UpgradeCompleted(mac As String, ip As String)
        If m_CtlAids.ContainsKey(mac) Then m_CtlAids(mac).UpgradeCompleted()
    End Sub

    Private Sub PicAutoHide_Click(sender As Object, e As EventArgs) Handles PicAutoHide.Click
        AutoHide()
    End Sub

    Private Sub AutoHide()
        ' The Tag holds the current hidden state; an unset Tag converts to False, so the first
        ' click shows pin_v and stores True.
        Dim wasHidden As Boolean = CBool(Me.PicAutoHide.Tag)
        If wasHidden Then
            Me.PicAutoHide.Image = My.Resources.pin_h
        Else
            Me.PicAutoHide.Image = My.Resources.pin_v
        End If
        Me.PicAutoHide.Tag = Not wasHidden
        ' Listeners get the new state, not the old one.
        RaiseEvent AutoHideEvent(Not wasHidden)
        RaiseEvent TitleDoubleClick(Me, Me.Location)
    End Sub

    Private Sub CmsFavorites_Opening(sender As Object, e As CancelEventArgs) Handles CmsFavorites.Opening
        Dim node As TreeNode = TvFeatures.SelectedNode
        If node Is Nothing Then Return

        Dim panel As Panel = TryCast(CmsFavorites.SourceControl, Panel)
        ' The feature node is read from the Tag of the panel's first child, so every feature panel
        ' must keep its node there.
        Dim nodetag = DirectCast(panel.Controls(0).Tag, ClsICamCtrl.FeatureNode)

        ' Panels inside the favorites area offer only Remove; all others offer Add, disabled if
        ' this user and device already have the favorite.
        If panel.Parent.Name.StartsWith("PlFavorites") Then
            TsmiFavoritesAdd.Visible = False
            TsmiFavoritesRemove.Visible = True
        Else
            TsmiFavoritesAdd.Visible = True
            TsmiFavoritesRemove.Visible = False

            If ModMain.G_ICamFeatures.ContainsICamFavorite(nodetag.FeatureName, ModMain.G_Users.CurrentLoginUser.UserID, m_DeviceInfo.DeviceID) Then
                TsmiFavoritesAdd.Enabled = False
            Else
                TsmiFavoritesAdd.Enabled = True
            End If
        End If
    End Sub

    Private Sub TsmiFavoritesAdd_Click(sender As Object, e As EventArgs) Handles TsmiFavoritesAdd.Click
        Dim node As TreeNode = TvFeatures.SelectedNode
        If node Is Nothing Then Return

        Dim parentPanel As Panel = m_TreePanels("PlFavorites")
        Dim panel As Panel = TryCast(CmsFavorites.SourceControl, Panel)
        Dim nodetag = DirectCast(panel.Controls(0).Tag, ClsICamCtrl.FeatureNode)

        ' The check is repeated because the menu state may be stale; the panel is added and saved
        ' only when the store accepts the favorite.
        If ModMain.G_ICamFeatures.ContainsICamFavorite(nodetag.FeatureName, ModMain.G_Users.CurrentLoginUser.UserID, m_DeviceInfo.DeviceID) Then Return
        If ModMain.G_ICamFeatures.AddICamFavorite(nodetag.FeatureName, ModMain.G_Users.CurrentLoginUser.UserID, m_DeviceInfo.DeviceID) Then
            GetFeatureValue(AddFeature(parentPanel, nodetag), False)
            ModMain.G_ICamFeatures.SaveICamFeatures()
        End If
    End Sub

    Private Sub TsmiFavoritesRemove_Click(sender As Object, e As EventArgs) Handles TsmiFavoritesRemove.Click
        Dim node As TreeNode = TvFeatures.SelectedNode
        If node Is Nothing Then Return

        Dim parentPanel As Panel = m_TreePanels("PlFavorites")
        Dim panel As Panel = TryCast(CmsFavorites.SourceControl, Panel)

        ' Removing is allowed only for panels inside the favorites area.
        If panel.Parent.Name.StartsWith("PlFavorites") = False Then Return

        Dim nodetag = DirectCast(panel.Controls(0).Tag, ClsICamCtrl.FeatureNode)

        If ModMain.G_ICamFeatures.RemoveICamFavorite(nodetag.FeatureName, ModMain.G_Users.CurrentLoginUser.UserID, m_DeviceInfo.DeviceID) Then
            ' The m_Features key is the panel name without its first three characters, e.g.
            ' "abcGain" gives "Gain"; the panel is detached and the change saved only when that
            ' key exists.
            If m_Features.ContainsKey(panel.Name.Substring(3)) Then
                m_Features.Remove(panel.Name.Substring(3))
                panel.Parent.Controls.Remove(panel)
                ModMain.G_ICamFeatures.SaveICamFeatures()
            End If
        End If
    End Sub

    Public Sub UpdateAidsStatus()
        If m_DeviceInfo Is Nothing Then Return

        Dim aids As ClsDBAids.DBAidInfo() = ModMain.G_Aids.GetAidsByDeviceID(m_DeviceInfo.DeviceID).ToArray
        For Each aid As ClsDBAids.DBAidInfo In aids
            If m_CtlAids.ContainsKey(aid.AidMAC) Then
                Dim tp As TabPage = TryCast(m_CtlAids(aid.AidMAC).Parent, TabPage)
                ' Status 1 means online and any other value offline; ImageKey is written only when
                ' it differs, so unchanged tabs are not reassigned.
                If aid.AidStatus = 1 Then
                    If tp.ImageKey <> "aidonline" Then tp.ImageKey = "aidonline"
                Else
                    If tp.ImageKey <> "aidoffline" Then tp.ImageKey = "aidoffline"
                End If
            End If
        Next
    End Sub

    Public Sub TriggerSoftware()
        Dim nRet As Integer = m_DeviceInfo.ICam.SetCommandValue("TriggerSoftware")
        ' A return of 0 is success; other codes are logged in hex, e.g. 255 appears as FF.
        If nRet = 0 Then
            ModMain.G_Log.WriteLog(MethodBase.GetCurrentMethod().Name & " success,SetCommandValue-key=TriggerSoftware,nRet=" & Hex(nRet))
        Else
            ModMain.G_Log.WriteLog(MethodBase.GetCurrentMethod().Name & " fail,SetCommandValue-key=TriggerSoftware,nRet=" & Hex(nRet))
        End If
    End Sub
End Class
