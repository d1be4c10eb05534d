''' <summary>Editing the ordered rows, the pathology request, the external lab and the billed check.</summary>
Public Class EditRowTests
    ''' <summary>
    ''' Built day-first with the invariant culture, so it compares equal to the future date the page
    ''' fills in.
    ''' </summary>
    Private Shared ReadOnly Tomorrow As String = Date.Today.AddDays(1).ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)

    <Fact>
    Public Sub RemovingASavedRowHidesItAndANewRowGoes()
        Dim page = Site.Open("V001", "P001")
        ' Adds Lipid Profile as unsaved row 2, next to the two saved rows.
        page.Post(page.FieldName("grdItemSelection", "btnAdd", 1) & ".x")
        ' An unsaved row is simply dropped from the grid.
        page.Post(page.FieldName("grdItem", "btnRemove", 2) & ".x")
        Assert.Equal({"Complete Blood Count", "Chest X-Ray"}, page.Rows("grdItem"))
        ' The saved, unbilled Chest X-Ray leaves the list too; its stored row goes only on the
        ' next save, as SaveTests shows.
        page.Post(page.FieldName("grdItem", "btnRemove", 1) & ".x")
        Assert.Equal({"Complete Blood Count"}, page.Rows("grdItem"))
        Assert.Contains("$('#lblProCount').text('1');", page.Html)
        ' Removing it takes the unbilled total from 126.00 to 0.00.
        Assert.Equal("0.00", page.Value("lblUnbilledAmt"))
    End Sub

    <Fact>
    Public Sub ABilledRowCannotBeRemoved()
        Dim page = Site.Open("V001", "P001")
        ' The billed row renders no remove button, so the button's name is posted directly. The
        ' row and the billed total of 52.50 still stay.
        page.Post("grdItem$ctl02$btnRemove.x")
        Assert.Equal({"Complete Blood Count", "Chest X-Ray"}, page.Rows("grdItem"))
        Assert.Equal("52.50", page.Value("lblBilledAmt"))
    End Sub

    <Fact>
    Public Sub ChangingAQuantityRecountsTheAmount()
        Dim page = Site.Open("V001", "P001")
        ' The hidden quantity-change button posts the new quantity: 3 × 126.00 gives the expected
        ' 378.00.
        page.Post(page.FieldName("grdItem", "btnhidQtyChange", 1), New Dictionary(Of String, String) From {{page.FieldName("grdItem", "txtQty", 1), "3"}})
        Assert.Equal("3", page.Value("grdItem_ctl03_txtQty_1"))
        Assert.Equal("378.00", page.Value("lblUnbilledAmt"))
    End Sub

    <Fact>
    Public Sub ChangeToFutureTogglesTomorrowAndBack()
        Dim page = Site.Open("V001", "P001")
        ' The first press fills tomorrow's date and sets the report type to N; the second press
        ' clears the date.
        page.Post(page.FieldName("grdItem", "btnfuturereq", 1) & ".x")
        Assert.Equal(Tomorrow, page.Value("grdItem_ctl03_txtfuturedate_1"))
        Assert.Equal("N", page.Value("grdItem_ctl03_hdnReportType_1"))
        page.Post(page.FieldName("grdItem", "btnfuturereq", 1) & ".x")
        Assert.Equal("", page.Value("grdItem_ctl03_txtfuturedate_1"))
    End Sub

    <Fact>
    Public Sub TheRadiologyChecklistOpensForItsRowAndKeepsWhatIsFilled()
        Dim page = Site.Open("V001", "P001")
        page.Post(page.FieldName("grdItem", "btnRadChecklist", 1) & ".x")
        ' The row's checklist id is taken from the show script, which allows any text between the
        ' grid prefix and divRadChecklist_1. That id must then exist in the markup.
        Dim shown As Match = Regex.Match(page.Html, "\$\('#(grdItem_\w*divRadChecklist_1)'\)\.show\(\);")
        Assert.True(shown.Success, "No script shows the row's checklist")
        Assert.Contains("id=""" & shown.Groups(1).Value & """", page.Html)
        ' The quantity-change button is used only to post back the checklist fields; the remark
        ' holds the literal characters "&lt;".
        page.Post(page.FieldName("grdItem", "btnhidQtyChange", 1), New Dictionary(Of String, String) From {
            {page.FieldName("grdItem", "hdnIVContrast", 1), "Y"}, {page.FieldName("grdItem", "txtMannitol", 1), "100 ml &lt;1 h"}})
        Assert.Equal("Y", page.Value("grdItem_ctl03_hdnIVContrast_1"))
        ' The ampersand is encoded once, so the field shows "&lt;" as typed rather than "<".
        Assert.Contains(">100 ml &amp;lt;1 h</textarea>", page.Html)
    End Sub

    <Fact>
    Public Sub APathologyRequestOpensForItsRowAndIsKeptForTheOrder()
        Dim page = Site.Open("V001", "P001")
        ' Histopathology Biopsy is listed only when all procedures are shown.
        page.Post("chkDispAll", New Dictionary(Of String, String) From {{"chkDispAll", "on"}, {"__EVENTTARGET", "chkDispAll"}})
        page.Post(page.FieldName("grdItemSelection", "btnAdd", 1) & ".x")
        Assert.Equal("Histopathology Biopsy", page.Rows("grdItem")(2))
        page.Post(page.FieldName("grdItem", "btnPathRequest", 2) & ".x")
        ' The request opens filled with the visit's diagnoses, and \s+ lets the words be split by
        ' any whitespace.
        Assert.Matches("Pneumonia\s+unspecified\(J18\.9\)\s+Fever\s+unspecified\(R50\.9\)</textarea>", page.Html)
        Assert.Contains("$('#divPathologyExam').show();", page.Html)

        page.Post("target:btnSavePathRequest", New Dictionary(Of String, String) From {{"txtSpecimen", "Skin punch"}})
        Assert.Contains("ShowError('Warning','Select pathology examination type.');", page.Html)
        ' Both detail fields are posted empty, so only the request type is present and the save is
        ' refused.
        page.Post("target:btnSavePathRequest", New Dictionary(Of String, String) From {{"rbtnlrequesttype", "C"}, {"txtSpecimen", ""}, {"txtClinicaldetail", ""}})
        Assert.Contains("ShowError('Warning','Enter any details for saving.');", page.Html)
        page.Post("target:btnSavePathRequest", New Dictionary(Of String, String) From {{"rbtnlrequesttype", "C"}, {"txtSpecimen", "Skin punch"}, {"txtDatetime", Tomorrow & " 09:30 AM"}})
        ' The request is held in the page for the order's save and not written yet; SaveTests
        ' finds it in PATHOLOGYREQUEST after btSave.
        Assert.Contains("ShowError('Info','Request added for saving');", page.Html)

        ' Reopening the row's request shows the held specimen and date-time.
        page.Post(page.FieldName("grdItem", "btnPathRequest", 2) & ".x")
        Assert.Contains(">Skin punch</textarea>", page.Html)
        Assert.Equal(Tomorrow & " 09:30 AM", page.Value("txtDatetime"))

        ' A stored request for Histopathology Biopsy (L003) on this visit, inserted without any
        ' date-time column.
        Db.Execute("INSERT INTO PATHOLOGYREQUEST (PR_SLNO, PT_NO, VISIT_NO, DO_CODE, PD_CODE, PAC_REQUESTTYPE, PA_SPECMEN) VALUES (9, 'P001', 'V001', 'D001', 'L003', 'B', 'Stored')")
        Try
            page = Site.Open("V001", "P001")
            page.Post("chkDispAll", New Dictionary(Of String, String) From {{"chkDispAll", "on"}, {"__EVENTTARGET", "chkDispAll"}})
            page.Post(page.FieldName("grdItemSelection", "btnAdd", 1) & ".x")
            page.Post(page.FieldName("grdItem", "btnPathRequest", 2) & ".x")
            Assert.Contains(">Stored</textarea>", page.Html)
            ' Only the shape of the filled date-time is checked: day-first, with a two-digit hour
            ' and AM or PM.
            Assert.Matches("^\d\d/\d\d/\d{4} \d\d:\d\d [AP]M$", page.Value("txtDatetime"))
        Finally
            Db.Execute("DELETE FROM PATHOLOGYREQUEST WHERE PR_SLNO = 9")
        End Try
    End Sub

    <Fact>
    Public Sub ChoosingAnExternalLabPutsItsEmailOnThePage()
        Dim page = Site.Open("V001", "P001")
        ' The selection change posts cmbLab as the target, and the page answers with a script that
        ' fills in the chosen lab's address.
        page.Post("target:cmbLab", New Dictionary(Of String, String) From {{"cmbLab", "LAB2"}})
        Assert.Contains("$('#txtLabmailID').val('desk@northpath.example')", page.Html)
    End Sub

    <Fact>
    Public Sub CheckBilledAnswersForARowAsThePageScriptAsks()
        ' A bare Site, not opened on any visit, posts the JSON body to the page method.
        Dim page As New Site()
        ' Replace swaps every "PR", and the key names are lowercase, so only the prslno value
        ' changes.
        Const Row As String = "{""paramData"":{""pdcode"":""L001"",""docode"":""D001"",""ptno"":""P001"",""visitno"":""V001"",""prslno"":""PR"",""itemslno"":""1""}}"
        ' For L001 with item 1, the value 1 answers Y, while 2 and an empty value answer N.
        Assert.Equal("{""d"":""Y""}", page.PostJson("/EMR/Investigation.aspx/CheckBilled", Row.Replace("PR", "1")))
        Assert.Equal("{""d"":""N""}", page.PostJson("/EMR/Investigation.aspx/CheckBilled", Row.Replace("PR", "2")))
        Assert.Equal("{""d"":""N""}", page.PostJson("/EMR/Investigation.aspx/CheckBilled", Row.Replace("PR", "")))
    End Sub
End Class
