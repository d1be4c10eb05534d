' Saves investigation data when the save button is clicked. Requests marked "IP" or "DS" first
' pass a discharge check and go to SaveDischargeInvestigation; all others go to SaveInvestigation.
' Feedback reaches the browser as client script registered through RunScript.
Imports System.Web.UI
Imports Microsoft.VisualBasic
Imports System.Web.UI.WebControls
Imports System.Web.Services
Imports DatamateFx40.Mediware.CAS.Core
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports SharedLibrary
Imports System.IO
Imports Datamate.Mediware.CAS.Domain

Partial Class EMR_Investigation
	Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState


    Protected Sub btnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btSave.Click
        Try
            If Request("OPIP") = "IP" Or Request("OPIP") = "DS" Then
                Dim objIpDischargeBLL As New IPDischargeBLL
                Dim strErrorMessage As String = objIpDischargeBLL.CheckDischarge(Request("IPNo"))
                If strErrorMessage = "" Then
                    ' An empty string from CheckDischarge means the save is refused, and
                    ' ApprovalReqdChangeRights is skipped as well.
                    RunScript("ShowError('Warning','Entry allowed only after patient discharge.');", False)
                    Exit Sub
                End If
                SaveDischargeInvestigation()
            Else
                SaveInvestigation()
            End If
            ' Runs after either save path, but not after the early exit.
            ApprovalReqdChangeRights()

        Catch ex As Exception
            ' The exception is logged with the request URL and shown, not rethrown.
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Error','Failed to Save Investigation');", False)
        End Try
    End Sub


    Private Sub RunScript(ByVal Script As String, Optional ByVal addScriptTag As Boolean = False)
        If addScriptTag = True Then
            ' Wraps the script so it runs after the page's DOM is ready. The script tag itself
            ' comes from RegisterClientScriptBlock's final True argument.
            Script = "$(document).ready(function() {   " + Script + "});"
        End If
        ' Scripts sharing a key register only once, so the key adds Rnd to the second-level
        ' timestamp to keep calls within the same second apart.
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType, DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), Script, True)
    End Sub

End Class
