''' <summary>Ordering for an admission (OPIP=IP) or a discharge (OPIP=DS).</summary>
Public Class InpatientTests
    Implements IDisposable

    ''' <summary>
    ''' Day-first with the invariant culture, matching the review dates the page shows back.
    ''' </summary>
    Private Shared ReadOnly Tomorrow As String = Date.Today.AddDays(1).ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)

    ''' <summary>
    ''' Each test ends by deleting every investigation of admission IP001 and clearing the
    ''' discharge-summary lock on all admissions.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Db.Execute("DELETE FROM INVESTIGATION WHERE IP_NO = 'IP001'")
        Db.Execute("UPDATE IPADMISSION SET DS_USER_OPEN = ''")
    End Sub

    Private Shared Function Open(Optional opip As String = "IP", Optional ipNo As String = "IP001") As Site
        ' No visit number is given. The admission, its kind (IP or DS) and CvSlno=1 go in the
        ' query string, under type 0.
        Return Site.Open("", "P001", "&OPIP=" & opip & "&IPNo=" & ipNo & "&CvSlno=1", type:=0)
    End Function

    <Fact>
    Public Sub AnAdmissionsOrderIsSavedAndShownAgain()
        Dim page = Open()
        ' Admission IP001 is discharged, so the controls are enabled.
        Assert.Contains("$('input, select,  textarea, #btnPrint, #btnSave').removeAttr('disabled');", page.Html)
        ' Selection row 3 is added first, so Lipid Profile becomes grid row 0 and
        ' Electrocardiogram grid row 1.
        For Each row In {3, 2}
            page.Post(page.FieldName("grdItemSelection", "btnAdd", row) & ".x")
        Next
        ' The Singleline match runs from the second row's div to the end of its table row, where
        ' the 70.00 amount must sit.
        Assert.Matches(">\s*70.00\s*<", Regex.Match(page.Html, "id=""grdItem_ctl03_divItem_1"".*?</tr>", RegexOptions.Singleline).Value)
        Dim dates As New Dictionary(Of String, String) From {{page.FieldName("grdItem", "txtRemarks", 0), "Fasting"}}
        For Each row In {0, 1}
            ' Every row gets a review date, which the save requires.
            dates(page.FieldName("grdItem", "txtfuturedate", row)) = Tomorrow
        Next
        page.Post("target:btSave", dates)
        Assert.Contains("ShowSuccess();", page.Html)

        page = Open()
        ' The reopened order keeps the order in which the rows were added.
        Assert.Equal({"Lipid Profile", "Electrocardiogram"}, page.Rows("grdItem"))
        Assert.Equal(Tomorrow, page.Value("grdItem_ctl02_txtfuturedate_0"))
        Assert.Equal("Saved", page.Value("grdItem_ctl03_hdnStatus_1"))
    End Sub

    <Fact>
    Public Sub EveryProcedureNeedsAReviewDate()
        Dim page = Open()
        page.Post(page.FieldName("grdItemSelection", "btnAdd", 2) & ".x")
        ' The row has no review date, so the save is refused and nothing reaches INVESTIGATION.
        page.Post("target:btSave")
        Assert.Contains("ShowError('Warning','Select review date against every procedure')", page.Html)
        Assert.Equal(0L, Db.Scalar("SELECT COUNT(*) FROM INVESTIGATION WHERE IP_NO = 'IP001'"))
    End Sub

    <Fact>
    Public Sub EntryWaitsForTheDischarge()
        ' IP002 is not discharged, so the page warns and disables its inputs.
        Dim page = Open(ipNo:="IP002")
        Assert.Contains("ShowError('Warning','Entry allowed only after patient discharge.');", page.Html)
        Assert.Contains("$('input, select,  textarea, #btnPrint, #btnSave').attr('disabled','disabled');", page.Html)

        page = Open()
        page.Post(page.FieldName("grdItemSelection", "btnAdd", 2) & ".x")
        ' The discharge status is cleared after the page opened, so the refusal shows the save
        ' checks it again; the finally block restores D.
        Db.Execute("UPDATE IPADMISSION SET DISCHARGESTATUS = '' WHERE IP_NO = 'IP001'")
        Try
            page.Post("target:btSave", New Dictionary(Of String, String) From {{page.FieldName("grdItem", "txtfuturedate", 0), Tomorrow}})
            Assert.Contains("ShowError('Warning','Entry allowed only after patient discharge.');", page.Html)
            Assert.Equal(0L, Db.Scalar("SELECT COUNT(*) FROM INVESTIGATION WHERE IP_NO = 'IP001'"))
        Finally
            Db.Execute("UPDATE IPADMISSION SET DISCHARGESTATUS = 'D' WHERE IP_NO = 'IP001'")
        End Try
    End Sub

    <Fact>
    Public Sub ADischargeSummaryOpenByAnotherUserIsLockedAndTheUsersOwnIsReleased()
        ' Another user's id in DS_USER_OPEN locks the discharge summary.
        Db.Execute("UPDATE IPADMISSION SET DS_USER_OPEN = 'U002' WHERE IP_NO = 'IP001'")
        Assert.Contains("This Discharge Summary is already opened by Omar Other Cannot change until that user closed.", Open("DS").Html)
        Db.Execute("UPDATE IPADMISSION SET DS_USER_OPEN = '' WHERE IP_NO = 'IP001'")
        Dim page = Open("DS")
        Assert.DoesNotContain("already opened by", page.Html)
        ' Opening the summary records the signed-in user U001 as its holder.
        Assert.Equal("U001", Db.Scalar("SELECT DS_USER_OPEN FROM IPADMISSION WHERE IP_NO = 'IP001'"))
        ' The release button clears the holder again.
        page.Post("target:btnDSUser")
        Assert.Equal("", Db.Scalar("SELECT DS_USER_OPEN FROM IPADMISSION WHERE IP_NO = 'IP001'"))
    End Sub

    <Fact>
    Public Sub ABilledInpatientRowStays()
        ' A billed inpatient row with tomorrow's review date.
        Db.Execute("INSERT INTO INVESTIGATION (IP_NO, PT_NO, DO_CODE, PD_CODE, ITEMSLNO, QTY, RATE, SCHEME, BILLED, FUTUREDATE) VALUES ('IP001', 'P001', 'D001', 'L002', 1, 1, 90, 'N', 'Y', @p0)", Tomorrow)
        Dim page = Open()
        ' Posting the remove name directly still leaves the billed row in place, with billed
        ' status Y.
        page.Post("grdItem$ctl02$btnRemove.x")
        Assert.Equal({"Lipid Profile"}, page.Rows("grdItem"))
        Assert.Equal("Y", page.Value("grdItem_ctl02_txtBilledStatus_0"))
    End Sub
End Class
