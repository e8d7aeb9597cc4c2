Partial Class FrmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents CtlMenus1 As CtlMenus
    Friend WithEvents CtlMonitors1 As CtlMonitors
    Friend WithEvents CDgvMain As MireRen.CtlDataGridViewEx
    Friend WithEvents colType As MireRen.DataGridViewColumnEx
    Friend WithEvents colDate As MireRen.DataGridViewColumnEx
    Friend WithEvents colDeviceName As MireRen.DataGridViewColumnEx
    Friend WithEvents colChannelNo As MireRen.DataGridViewColumnEx
    Friend WithEvents colUserName As MireRen.DataGridViewColumnEx
    Friend WithEvents colRemarks As MireRen.DataGridViewColumnEx
    Friend WithEvents CtlSADPList3 As CtlSADPList
    Friend WithEvents TabMain As System.Windows.Forms.TabControl
    Friend WithEvents TpMonitors As System.Windows.Forms.TabPage
    Friend WithEvents TpLocalPlayBack As System.Windows.Forms.TabPage
    Friend WithEvents TpDeviceSearch As System.Windows.Forms.TabPage
    Friend WithEvents TpMonitorPoints As System.Windows.Forms.TabPage
    Friend WithEvents CtlMonitorPoints1 As CtlMonitorPoints
    Friend WithEvents TpClientConfig As System.Windows.Forms.TabPage
    Friend WithEvents CtlConfig1 As CtlConfig
    Friend WithEvents SsMain As System.Windows.Forms.StatusStrip
    Friend WithEvents TsslblMsg As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents CtlSADPList1 As CtlSADPList
    Friend WithEvents ScMonitorPoints As System.Windows.Forms.SplitContainer
    Friend WithEvents TmrMain As System.Windows.Forms.Timer
    Friend WithEvents CtlLocalPlayBackList1 As CtlLocalPlayBackList
    Friend WithEvents TpUserManager As System.Windows.Forms.TabPage
    Friend WithEvents TabUserManager As System.Windows.Forms.TabControl
    Friend WithEvents TpUserList As System.Windows.Forms.TabPage
    Friend WithEvents CtlUsers1 As CtlUsers
    Friend WithEvents TpUserInfo As System.Windows.Forms.TabPage
    Friend WithEvents CtlUserInfo1 As CtlUserInfo
    Friend WithEvents TpAbout As System.Windows.Forms.TabPage
    Friend WithEvents CtlAbout1 As CtlAbout
    Friend WithEvents ImglstMonitors As System.Windows.Forms.ImageList
    Friend WithEvents CtlLocalPlayBack1 As CtlLocalPlayBack
    Friend WithEvents PlButton As System.Windows.Forms.Panel
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
    Friend WithEvents BtnConfirm As System.Windows.Forms.Button
    Friend WithEvents TpStoPlans As System.Windows.Forms.TabPage
End Class
