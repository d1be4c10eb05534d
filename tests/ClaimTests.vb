''' <summary>The insurance claim checks on save, their responses, and cancelling an eAuthorization.</summary>
Public Class ClaimTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test. Every test therefore starts with insured visit
    ''' V004 for P002 and its consultation key 40, which Dispose removes.
    ''' </summary>
    Public Sub New()
        Db.Execute("INSERT INTO VISIT VALUES ('V004', 'P002', 'D001', '2026-12-15', 'INS1', 'C01', 'Y', 'O', 'N', 'N', 'Y')")
        Db.Execute("INSERT INTO OPCONSULT (OPN_KEY, VISIT_NO, PT_NO, DO_CODE, OTHERDIAGNOSIS, OPC_DRAFT, EAUTHID, EAUTHFILENAME) VALUES (40, 'V004', 'P002', 'D001', '', 'N', '', '')")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Switches off all three claim checks, whichever one the test turned on. It then deletes
        ' the visit's rows, with VISIT last, and the diagnoses tied to consultation 40.
        Db.Execute("UPDATE MULTIHOSPITAL SET ENABLECEED = 'N', ENABLEWINSOFT = 'N'")
        Db.Execute("UPDATE HOSPITALSETTINGS SET ENABLEEAUTH = 'N'")
        For Each table In {"INVESTIGATION", "OPCONSULT", "CEEDLOG", "VISIT"}
            Db.Execute("DELETE FROM " & table & " WHERE VISIT_NO = 'V004'")
        Next
        Db.Execute("DELETE FROM DIAGNOSIS WHERE OPN_KEY = 40")
    End Sub

    ''' <summary>Orders a chest X-ray and a CT for the insured visit V004 and saves.</summary>
    Private Shared Function Save(Optional page As Site = Nothing) As Site
        ' A page passed in is reused; otherwise the visit is opened under type 2.
        page = If(page, Site.Open("V004", "P002", type:=2))
        ' Showing all procedures puts the chest X-ray at row 0 and the CT at row 1 of the
        ' selection grid.
        page.Post("chkDispAll", New Dictionary(Of String, String) From {{"chkDispAll", "on"}, {"__EVENTTARGET", "chkDispAll"}})
        For Each row In {0, 1}
            page.Post(page.FieldName("grdItemSelection", "btnAdd", row) & ".x")
        Next
        ' Both rows are marked plain, which takes the save past the radiology checklist check that
        ' SaveTests shows for the CT.
        page.Post("target:btSave", New Dictionary(Of String, String) From {{page.FieldName("grdItem", "hdnPlain", 0), "Y"}, {page.FieldName("grdItem", "hdnPlain", 1), "Y"}})
        Return page
    End Function

    <Fact>
    Public Sub TheClaimEditGatewayAcceptsAGoodClaimAndListsTheEditsOfAnother()
        Db.Execute("UPDATE MULTIHOSPITAL SET ENABLECEED = 'Y'")
        Dim page = Save()
        Assert.Contains("CPT Code : 74177", page.Html)
        Assert.Contains("Principal diagnosis is required:", page.Html)
        ' The edits are shown, yet both items are still stored.
        Assert.Equal(2L, Db.Scalar("SELECT COUNT(*) FROM INVESTIGATION WHERE VISIT_NO = 'V004'"))

        Db.Execute("DELETE FROM INVESTIGATION WHERE VISIT_NO = 'V004'")
        ' The rows are cleared so the second save starts over. This diagnosis carries 1 in its
        ' last column, while the next test's 2 still draws the principal diagnosis edit.
        Db.Execute("INSERT INTO DIAGNOSIS VALUES ('P002', 40, 'D001', 'R50.9', 1)")
        page = Save()
        Assert.Contains("ShowSuccess('Success');", page.Html)
        ' Each save logs a row, so the newest one is taken by descending ROWID.
        Assert.Equal("Success", Db.Scalar("SELECT CLC_MSG FROM CEEDLOG WHERE VISIT_NO = 'V004' ORDER BY ROWID DESC"))
    End Sub

    <Fact>
    Public Sub TheClaimEditCheckShowsASuggestedDiagnosisAndLogsIt()
        Db.Execute("UPDATE MULTIHOSPITAL SET ENABLEWINSOFT = 'Y'")
        Db.Execute("INSERT INTO DIAGNOSIS VALUES ('P002', 40, 'D001', 'R50.9', 2)")
        Dim page = Save()
        Assert.Contains("Principal diagnosis is required:R50.9 Fever, unspecified", page.Html)
        Assert.Contains("Principal diagnosis is required:R50.9 Fever, unspecified", Db.Scalar("SELECT CLC_MSG FROM CEEDLOG WHERE VISIT_NO = 'V004'").ToString())

        Dim responses As String = Regex.Unescape(page.PostJson("/EMR/Investigation.aspx/LoadResponse", "{""paramData"":{""ptno"":""P002"",""doCode"":""D001"",""visitNo"":""V004""}}"))
        Assert.Contains("<th>Message</th>", responses)
        Assert.Contains("Principal diagnosis is required:R50.9 Fever, unspecified", responses)
    End Sub

    <Fact>
    Public Sub AnEAuthorizationLocksThePageUntilItIsCancelled()
        Db.Execute("UPDATE HOSPITALSETTINGS SET ENABLEEAUTH = 'Y'")
        Db.Execute("INSERT INTO DIAGNOSIS VALUES ('P002', 40, 'D001', 'J18.9', 1)")
        Save()
        ' An accepted request stores an id that begins with the visit number.
        Assert.StartsWith("EA-V004-", Db.Scalar("SELECT EAUTHID FROM OPCONSULT WHERE OPN_KEY = 40").ToString())
        Assert.Contains(" accepted.", Db.Scalar("SELECT CLC_MSG FROM CEEDLOG WHERE VISIT_NO = 'V004'").ToString())

        Dim page = Site.Open("V004", "P002", type:=2)
        ' While an id is stored, the page hides Save and offers only the cancel button.
        Assert.Contains("$('#btSave').hide();$('#btCanceleAuth').show();", page.Html)
        page.Post("target:btCanceleAuth")
        Assert.Contains("$('#btSave').show();$('#btCanceleAuth').hide();", page.Html)
        Assert.Equal("", Db.Scalar("SELECT EAUTHID FROM OPCONSULT WHERE OPN_KEY = 40"))
        ' A fresh open confirms the cleared id, not just the posted response.
        Assert.DoesNotContain("$('#btCanceleAuth').show();", Site.Open("V004", "P002", type:=2).Html)
    End Sub

    <Fact>
    Public Sub ARejectedEAuthorizationIsLoggedWithItsErrors()
        Db.Execute("UPDATE HOSPITALSETTINGS SET ENABLEEAUTH = 'Y'")
        ' No diagnosis is inserted, so the request is rejected and the log keeps each error.
        Save()
        Dim log As String = Db.Scalar("SELECT CLC_MSG FROM CEEDLOG WHERE VISIT_NO = 'V004'").ToString()
        Assert.Contains(" rejected.", log)
        Assert.Contains("Activity > Principal diagnosis is required", log)
    End Sub

    <Fact>
    Public Sub CancellingWithNoItemsIsRefused()
        Dim page = Site.Open("V004", "P002", type:=2)
        ' The constructor's visit has no ordered items, so there is nothing to cancel.
        page.Post("target:btCanceleAuth")
        Assert.Contains("ShowError('Warning','No Procedures for cancellation.');", page.Html)
    End Sub
End Class
