' Acts once when the target-info delay expires: starts the hold timer, flags the target info as
' shown in shared state, then displays it.
Imports System.Threading

Namespace BrainSchool
Partial Public Class frmBrainSchool : Inherits Form
#Region "Variable Declarations"
#End Region

    Private Sub timDelayB4WeDisplayTargetInfo_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timDelayB4WeDisplayTargetInfo.Tick
        ' Disabling the delay timer first makes this handler fire only once per enabling.
        timDelayB4WeDisplayTargetInfo.Enabled = False
        timDisplayLevelAndTargetInfoForAMomentLonger.Enabled = True
        _state.TargetInfoShown = True
        DisplayTargetInfo()
    End Sub

End Class
End Namespace
