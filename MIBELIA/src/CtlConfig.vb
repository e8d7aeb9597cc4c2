' Partial, designer-generated user control that declares events for OK, Cancel, GPS start and
' stop, and language changes, and holds a component container and an array of picture buttons.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CtlConfig
    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer

    Public Event OKButtonClicked As OKButtonClickedEventHandler
    Public Event CancelButtonClicked As CancelButtonClickedEventHandler
    Public Event GPSStartEvent As GPSStartEventEventHandler
    Public Event GPSStopEvent As GPSStopEventEventHandler
    Public Event LangChanged As LangChangedEventHandler

    Private m_PresetImages() As MireRen.CtlPicButton
End Class
