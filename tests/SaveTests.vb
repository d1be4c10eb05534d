''' <summary>Saving an outpatient order and saving the order as a template, with the save's validations.</summary>
Public Class SaveTests
    Implements IDisposable

    ''' <summary>Each test orders for its own visit V003 of patient P003 (insured when asked), removed again after.</summary>
    Private Shared Function NewVisit(Optional insured As Boolean = False) As Site
        ' A plain visit uses P003 with customer CASH; an insured one uses P002 with insurer INS1
        ' and customer C01. The visit is inserted before the page is opened, so the open finds it.
        Db.Execute("INSERT INTO VISIT VALUES ('V003', @p0, 'D001', '2026-12-15', @p1, @p2, 'Y', 'O', 'N', 'N', 'Y')",
                   If(insured, "P002", "P003"), If(insured, "INS1", ""), If(insured, "C01", "CASH"))
        ' Opened under type 0, where templates are listed along with the procedures.
        Return Site.Open("V003", If(insured, "P002", "P003"), type:=0)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Runs after each test. It removes everything the test may have stored for V003 and any
        ' template whose description starts with "Test ".
        Db.Execute("DELETE FROM PATHOLOGYREQUEST WHERE VISIT_NO = 'V003'")
        Db.Execute("DELETE FROM INVESTIGATION WHERE VISIT_NO = 'V003'")
        Db.Execute("DELETE FROM OPCONSULT WHERE VISIT_NO = 'V003'")
        Db.Execute("DELETE FROM VISIT WHERE VISIT_NO = 'V003'")
        Db.Execute("DELETE FROM INSUREDORDER WHERE VISIT_NO = 'V003'")
        ' Template items are found through their template's description and deleted before the
        ' templates themselves.
        Db.Execute("DELETE FROM TEMPLATEITEM WHERE TM_CODE IN (SELECT TM_CODE FROM TEMPLATE WHERE TMC_DESC LIKE 'Test %')")
        Db.Execute("DELETE FROM TEMPLATE WHERE TMC_DESC LIKE 'Test %'")
    End Sub

    Private Shared Sub Add(page As Site, description As String)
        ' The row is looked up by description at each call, because showing all procedures or
        ' listing templates changes which row an item sits in.
        Dim row As Integer = page.Rows("grdItemSelection").IndexOf(description)
        page.Post(page.FieldName("grdItemSelection", "btnAdd", row) & ".x")
    End Sub

    Private Shared Sub DisplayAll(page As Site)
        ' Posting chkDispAll as __EVENTTARGET raises the checkbox's change postback, with the box
        ' checked.
        page.Post("chkDispAll", New Dictionary(Of String, String) From {{"chkDispAll", "on"}, {"__EVENTTARGET", "chkDispAll"}})
    End Sub

    <Fact>
    Public Sub SavingAnOrderKeepsItsItemsAndPathologyRequest()
        Dim page = NewVisit()
        DisplayAll(page)
        ' Complete Blood Count lands at grid row 0 and the biopsy at row 1, whose request is
        ' opened next.
        Add(page, "Complete Blood Count")
        Add(page, "Histopathology Biopsy")
        page.Post(page.FieldName("grdItem", "btnPathRequest", 1) & ".x")
        ' Request type B with a specimen is held for the order and written only by the save below.
        page.Post("target:btnSavePathRequest", New Dictionary(Of String, String) From {{"rbtnlrequesttype", "B"}, {"txtSpecimen", "Skin punch"}})
        page.Post("target:btSave", New Dictionary(Of String, String) From {{"txtComment", "Fasting sample"}})
        Assert.Contains("ShowSuccess();", page.Html)

        ' Reopened under the default type to read back what the save stored.
        page = Site.Open("V003", "P003")
        Assert.Equal({"Complete Blood Count", "Histopathology Biopsy"}, page.Rows("grdItem"))
        ' The biopsy row comes back marked Saved, and the comment keeps its text.
        Assert.Equal("Saved", page.Value("grdItem_ctl03_hdnStatus_1"))
        Assert.Contains(">Fasting sample</textarea>", page.Html)
        ' The request is stored against the biopsy code L003, with its type and specimen.
        Assert.Equal("Skin punch", Db.Scalar("SELECT PA_SPECMEN FROM PATHOLOGYREQUEST WHERE VISIT_NO = 'V003' AND PD_CODE = 'L003' AND PAC_REQUESTTYPE = 'B'"))
    End Sub

    <Fact>
    Public Sub SavingAsTemplateListsItAndRefusesADuplicateDescription()
        Dim page = NewVisit()
        Add(page, "Complete Blood Count")
        Add(page, "Chest X-Ray")
        ' The private flag ties the template to the visit's doctor, D001.
        page.Post("target:btnaddTemplate", New Dictionary(Of String, String) From {{"txttemplateDesc", "Test panel"}, {"chkPrivateTemplate", "on"}})
        Assert.Contains("ShowError('Info','Template saved successfully')", page.Html)
        Assert.Equal("D001", Db.Scalar("SELECT DO_CODE FROM TEMPLATE WHERE TMC_DESC = 'Test panel'"))
        ' A second template with the same description is refused, even without the private flag.
        page.Post("target:btnaddTemplate", New Dictionary(Of String, String) From {{"txttemplateDesc", "Test panel"}})
        Assert.Contains("ShowError('Warning','Description duplicated')", page.Html)

        ' Reopened under type 0 so that the new template is listed for selection.
        page = Site.Open("V003", "P003", type:=0)
        ' Adding the template puts both its items on the order.
        Add(page, "Test panel")
        Assert.Equal({"Complete Blood Count", "Chest X-Ray"}, page.Rows("grdItem"))
        ' A second add finds both items already requested, so the save still stores exactly two
        ' rows.
        Add(page, "Test panel")
        page.Post("target:btSave")
        Assert.Equal({"Complete Blood Count", "Chest X-Ray"}, Site.Open("V003", "P003").Rows("grdItem"))
    End Sub

    <Fact>
    Public Sub NothingSelectedOrNoLabOrNoQuantityIsRefused()
        Dim page = NewVisit()
        ' An empty order is refused before any row exists.
        page.Post("target:btSave")
        Assert.Contains("ShowError('Warning','No Procedures Selected.');", page.Html)
        Add(page, "Complete Blood Count")
        ' The added row's quantity is posted blank, which the save refuses, so nothing is stored.
        page.Post("target:btSave", New Dictionary(Of String, String) From {{page.FieldName("grdItem", "txtQty", 0), ""}})
        Assert.Contains("ShowError('Warning','Quantity Cannot be Empty.');", page.Html)
        Assert.Null(Db.Scalar("SELECT PD_CODE FROM INVESTIGATION WHERE VISIT_NO = 'V003'"))

        ' Copies the lab list aside and empties it, so the save has no external lab to choose. The
        ' finally block copies it back and drops the copy.
        Db.Execute("CREATE TABLE LABSAVED AS SELECT * FROM EXTERNALLAB")
        Db.Execute("DELETE FROM EXTERNALLAB")
        Try
            page = Site.Open("V003", "P003", type:=0)
            Add(page, "Complete Blood Count")
            page.Post("target:btSave")
            Assert.Contains("ShowError('Warning','Select External Lab');", page.Html)
        Finally
            Db.Execute("INSERT INTO EXTERNALLAB SELECT * FROM LABSAVED")
            Db.Execute("DROP TABLE LABSAVED")
        End Try
    End Sub

    <Fact>
    Public Sub MandatoryRemarksAndARequiredChecklistAreAskedFor()
        Dim page = NewVisit()
        DisplayAll(page)
        ' Lipid Profile is listed only when all procedures are shown; this first save stores it
        ' with remarks.
        Add(page, "Lipid Profile")
        page.Post("target:btSave", New Dictionary(Of String, String) From {{page.FieldName("grdItem", "txtRemarks", 0), "Fasting"}})
        page = Site.Open("V003", "P003", type:=0)
        ' On reopening, the saved row's remarks field carries the Mandatory class.
        Assert.Matches("txtRemarks_0""[^>]*class="" Dictionary Mandatory""", page.Html)
        ' Blank remarks on that row are refused.
        page.Post("target:btSave", New Dictionary(Of String, String) From {{page.FieldName("grdItem", "txtRemarks", 0), ""}})
        Assert.Contains("ShowError('Warning','Remarks Required.');", page.Html)

        DisplayAll(page)
        ' The CT becomes grid row 1, behind the saved Lipid Profile.
        Add(page, "CT Abdomen with Contrast")
        Dim remarks = New Dictionary(Of String, String) From {{page.FieldName("grdItem", "txtRemarks", 0), "Fasting"}}
        page.Post("target:btSave", remarks)
        ' The CT needs its radiology checklist, and remarks alone do not satisfy it.
        Assert.Contains("ShowError('Warning','Please enter Radiology checklist for CT Abdomen with Contrast')", page.Html)
        ' The same field set is reused, now also marking the CT row plain. That lets the save
        ' through, with PLAIN stored as Y.
        remarks(page.FieldName("grdItem", "hdnPlain", 1)) = "Y"
        page.Post("target:btSave", remarks)
        Assert.Equal("Y", Db.Scalar("SELECT PLAIN FROM INVESTIGATION WHERE VISIT_NO = 'V003' AND PD_CODE = 'R002'"))
    End Sub

    <Fact>
    Public Sub PastTheCreditLimitAnInsuredItemIsSavedForApproval()
        Dim page = NewVisit(insured:=True)
        ' Reloads the visit with CreditCheck=Y and today's day-first VisitDate, so the limit check
        ' applies to this page.
        page.Fetch("/EMR/Investigation.aspx?VisitNo=V003&pt_no=P002&DoCode=D001&Type=1&CreditCheck=Y&VisitDate=" & Date.Today.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture))
        Add(page, "Complete Blood Count")
        page.Post(page.FieldName("grdItem", "btnhidQtyChange", 0), New Dictionary(Of String, String) From {{page.FieldName("grdItem", "txtQty", 0), "30"}})
        ' 30 units give a scheme amount of 1,350.00, that is 45.00 per unit.
        Assert.Equal("1,350.00", page.Value("txtTotalSchemeAmount"))
        page.Post("target:btSave")
        ' Over the limit, the item is still saved but flagged for approval.
        Assert.Equal("Y", Db.Scalar("SELECT APPROVALREQUIRED FROM INVESTIGATION WHERE VISIT_NO = 'V003' AND PD_CODE = 'L001'"))

        Db.Execute("DELETE FROM INVESTIGATION WHERE VISIT_NO = 'V003'")
        ' With a 600 pharmacy order already on the visit, even a single unit needs approval, on a
        ' page opened without CreditCheck.
        Db.Execute("INSERT INTO INSUREDORDER VALUES ('V003', 'P002', 'D001', 'PHARMACY', 600)")
        page = Site.Open("V003", "P002", type:=0)
        Add(page, "Complete Blood Count")
        page.Post("target:btSave")
        Assert.Equal("Y", Db.Scalar("SELECT APPROVALREQUIRED FROM INVESTIGATION WHERE VISIT_NO = 'V003' AND PD_CODE = 'L001'"))
    End Sub

    <Fact>
    Public Sub ADraftIsSavedAsDraftAndARemovedSavedRowIsDeleted()
        Dim page = NewVisit()
        Add(page, "Complete Blood Count")
        Add(page, "Chest X-Ray")
        ' Setting hdnDraft to Y saves the order as a draft.
        page.Post("target:btSave", New Dictionary(Of String, String) From {{"hdnDraft", "Y"}})
        page = Site.Open("V003", "P003", type:=0)
        ' The reopened page shows the draft background.
        Assert.Contains("$('#background').show()", page.Html)

        ' The saved Chest X-Ray row is removed and the order is saved normally.
        page.Post(page.FieldName("grdItem", "btnRemove", 1) & ".x")
        page.Post("target:btSave")
        ' The removed row is deleted from INVESTIGATION, leaving one, and the normal save clears
        ' the draft flag.
        Assert.Equal(1L, Db.Scalar("SELECT COUNT(*) FROM INVESTIGATION WHERE VISIT_NO = 'V003'"))
        Assert.Equal("N", Db.Scalar("SELECT OPC_DRAFT FROM OPCONSULT WHERE VISIT_NO = 'V003'"))
    End Sub
End Class
