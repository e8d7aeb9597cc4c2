' A small network form: SetNetwork pre-fills the IP, mask and gateway boxes, and SetLang localizes
' the labels. Confirm hands the three texts, as typed, to the host through ConfirmEvent, and
' Cancel raises CancelEvent.
Imports MireRen

Public Class CtlICamForceIP
	''' <summary>
	''' The three values are passed as raw text, with no validation in this control.
	''' </summary>
	Event ConfirmEvent(ip As String, mask As String, gateway As String)
	Event CancelEvent()
	
	''' <summary>
	''' 设备类型
	''' </summary>
	Public Property DeviceType As Integer
	
	''' <summary>
	''' The device type is only stored here; nothing in this class reads it.
	''' </summary>
	Public Sub SetNetwork(devicetype As Integer, ip As String, mask As String, gateway As String)
		Me.DeviceType = devicetype
		Me.CTxtIP.Text = ip
		Me.CTxtMask.Text = mask
		Me.CTxtGateway.Text = gateway
	end sub

	Public Sub SetLang()
		' Button texts come from the "commons" unit, and the field captions come from its
		' "network" child.
		Dim CmmUnit As GSLang.ClsLangUnit = G_LangWK.GetUnit("commons")
		BtnConfirm.Text = CmmUnit.GetUnit("confirm").GetText
		BtnCancel.Text = CmmUnit.GetUnit("cancel").GetText
		
		Me.CTxtIP.CaptionL = CmmUnit.GetUnit("network").GetUnit("ip").GetText
		Me.CTxtMask.CaptionL = CmmUnit.GetUnit("network").GetUnit("SubnetMask").GetText
		Me.CTxtGateway.CaptionL = CmmUnit.GetUnit("network").GetUnit("Gateway").GetText
	End Sub
	
	Private Sub BtnConfirm_Click(sender As Object, e As System.EventArgs) Handles BtnConfirm.Click
		RaiseEvent ConfirmEvent(Me.CTxtIP.Text, Me.CTxtMask.Text, Me.CTxtGateway.Text)
	End Sub

	Private Sub BtnCancel_Click(sender As Object, e As System.EventArgs) Handles BtnCancel.Click
		RaiseEvent CancelEvent
	End Sub
End Class
