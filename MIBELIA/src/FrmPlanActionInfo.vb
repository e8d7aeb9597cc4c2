' Hosts a plan-action editing control in a dialog. Init stores the plan date ID, action type and
' optional existing action, then prepares the control; the Load handler passes those stored values
' to it. When the control reports a change, the form keeps the result in PlanAction, re-raises the
' event to its own subscribers and closes with OK; cancel closes with Cancel.
Imports NorneTia
Public Class FrmPlanActionInfo

    Public Event PlanActionModifiedEvent(plandateid As Integer, planact As ClsPlanActions.PlanActionInfo)
    Private m_PlanDateID As Integer
    Private m_ActionType As Integer
    Private m_PlanAction As ClsPlanActions.PlanActionInfo
    Public Property PlanAction As ClsPlanActions.PlanActionInfo
    ''' <summary>
    ''' Call this before showing the form, because Load reads these fields. A planact left as
    ''' Nothing is handed to the control unchanged.
    ''' </summary>
    Public Sub Init(plandateid As Integer, acttype As Integer, Optional planact As ClsPlanActions.PlanActionInfo = Nothing)
        m_PlanDateID = plandateid
        m_ActionType = acttype
        m_PlanAction = planact

        CtlPlanActionInfo1.Init()

        SetLang()
    End Sub
    Public Sub LoadPlanAction()
        CtlPlanActionInfo1.LoadPlanAction(m_PlanDateID, m_ActionType, m_PlanAction)
    End Sub

    Private Sub CtlPlanActionInfo1_CancelClickEvent() Handles CtlPlanActionInfo1.CancelClickEvent
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub CtlPlanActionInfo1_PlanActionModifiedEvent(plandateid As Integer, planact As ClsPlanActions.PlanActionInfo) Handles CtlPlanActionInfo1.PlanActionModifiedEvent
        PlanAction = planact
        RaiseEvent PlanActionModifiedEvent(plandateid, planact)
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub FrmPlanActionInfo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadPlanAction()
    End Sub

    Public Sub SetLang()
        Text = G_LangWK.GetUnit("forms").GetUnit("FrmPlanActionInfo").GetText()
        CtlPlanActionInfo1.SetLang()
    End Sub
End Class
