''' <summary>Adding a procedure or a template to the order, with the checks the add makes.</summary>
Public Class AddItemTests
    ''' <summary>
    ''' Posts the name of the row's Add image button with ".x" appended, which is how ASP.NET
    ''' recognises an image-button click. The row number indexes the selection grid, and changes
    ''' carries any extra form fields, such as a confirmation answer.
    ''' </summary>
    Private Shared Function Add(page As Site, row As Integer, Optional changes As Dictionary(Of String, String) = Nothing) As String
        Return page.Post(page.FieldName("grdItemSelection", "btnAdd", row) & ".x", changes)
    End Function

    <Fact>
    Public Sub AddingAProcedureAppendsItsRowWithItsRateAndCount()
        Dim page = Site.Open("V001", "P001")
        Add(page, 1)
        ' Visit V001 starts with two saved rows, so the added Lipid Profile becomes the third row.
        Assert.Equal({"Complete Blood Count", "Chest X-Ray", "Lipid Profile"}, page.Rows("grdItem"))
        ' The element id is built from the posted name by swapping "$" for "_" and adding the row
        ' index. The literal ids below follow the same form, where row 0 is ctl02 and row 1 is
        ' ctl03.
        Assert.Equal("80.00", page.Value(page.FieldName("grdItem", "txtRate", 2).Replace("$", "_") & "_2"))
        Assert.Equal("50.00", page.Value("grdItem_ctl02_txtRate_0"))
        Assert.Equal("120.00", page.Value("grdItem_ctl03_txtRate_1"))
        Assert.Contains("$('#lblProCount').text('3');", page.Html)
    End Sub

    <Fact>
    Public Sub AddingATemplateAddsItsItemsAndWarnsOfOnesAlreadyRequested()
        ' Template 90 holds two items. Template 91 holds only R001, which is already one of the
        ' visit's saved rows.
        Db.Execute("INSERT INTO TEMPLATE (TM_CODE, TMC_DESC, DO_CODE) VALUES (90, 'Fever panel', ''), (91, 'Chest panel', '')")
        Db.Execute("INSERT INTO TEMPLATEITEM VALUES (90, 'L002', 1), (90, 'T001', 2), (91, 'R001', 1)")
        Try
            Dim page = Site.Open("V001", "P001", type:=0)
            Add(page, 1)
            Assert.Equal({"Complete Blood Count", "Chest X-Ray", "Lipid Profile", "Nebulisation"}, page.Rows("grdItem"))
            ' Nebulisation arrives with quantity 2, the third value stored for T001 in its
            ' template item row.
            Assert.Equal("2", page.Value("grdItem_ctl05_txtQty_3"))
            Dim unbilled As String = page.Value("lblUnbilledAmt")
            ' Adding the same template again finds both of its items already on the order, so it
            ' only warns.
            Add(page, 1)
            Assert.Contains("Lipid Profile , Nebulisation already requested", page.Html)
            ' The unbilled total read before the repeat add must be unchanged, which shows that
            ' neither item was appended a second time.
            Assert.Equal(unbilled, page.Value("lblUnbilledAmt"))
            page = Site.Open("V001", "P001", type:=0)
            ' On a fresh page, row 0 is the Chest panel. Its only item is already requested, so
            ' the warning shows and no row is added.
            Add(page, 0)
            Assert.Contains("ShowError('Warning','Chest X-Ray already requested ')", page.Html)
            Assert.Equal({"Complete Blood Count", "Chest X-Ray"}, page.Rows("grdItem"))
        Finally
            ' Template items are removed before their templates, in the reverse order of the
            ' inserts.
            Db.Execute("DELETE FROM TEMPLATEITEM WHERE TM_CODE IN (90, 91)")
            Db.Execute("DELETE FROM TEMPLATE WHERE TM_CODE IN (90, 91)")
        End Try
    End Sub

    <Fact>
    Public Sub UnderAllWithATemplateListedFirstAProcedureKeepsItsTaxFractions()
        Db.Execute("INSERT INTO TEMPLATE (TM_CODE, TMC_DESC, DO_CODE) VALUES (90, 'Fever panel', '')")
        Try
            Dim page = Site.Open("V001", "P001", type:=0)
            ' With a template present, the template's code sits in row 0 of the selection grid,
            ' ahead of the procedures.
            Assert.Equal("90", page.Value("grdItemSelection_ctl02_hdnPdCode_0"))
            Add(page, 4)
            Assert.Equal("Lipid Profile", page.Rows("grdItem")(2))
            ' Before the add the unbilled total is 126.00. The Lipid Profile row at rate 80.00
            ' adds 84.80, giving 210.80, the same result as when no template is listed.
            Assert.Equal("210.80", page.Value("lblUnbilledAmt"))
        Finally
            Db.Execute("DELETE FROM TEMPLATE WHERE TM_CODE = 90")
        End Try
    End Sub

    <Fact>
    Public Sub WithinTheRepeatIntervalTheAddAsksAndOnlyYesAdds()
        ' Marks the saved Complete Blood Count as billed two days ago. That is inside its repeat
        ' duration of 7, which the finally block restores.
        Db.Execute("UPDATE INVESTIGATION SET BILLDATE = @p0 WHERE PD_CODE = 'L001' AND VISIT_NO = 'V001'",
                   Date.Now.AddDays(-2).ToString("dd/MM/yyyy hh:mm:ss tt", Globalization.CultureInfo.InvariantCulture))
        Try
            Dim page = Site.Open("V001", "P001")
            Add(page, 0)
            Assert.Contains("ShowDialogforTestperiod('L001');", page.Html)
            Assert.Equal(2, page.Rows("grdItem").Count)
            ' Answering No leaves the grid at two rows and the unbilled total at its opening
            ' 126.00.
            Add(page, 0, New Dictionary(Of String, String) From {{"hdntimeperiod", "No"}})
            Assert.Equal(2, page.Rows("grdItem").Count)
            Assert.Equal("126.00", page.Value("lblUnbilledAmt"))
            Add(page, 0, New Dictionary(Of String, String) From {{"hdntimeperiod", "Yes"}})
            Assert.Equal({"Complete Blood Count", "Chest X-Ray", "Complete Blood Count"}, page.Rows("grdItem"))

            page = Site.Open("V001", "P001")
            ' The duration is cleared after this page was opened, yet the add goes through without
            ' a prompt, so the value is read when the add is posted.
            Db.Execute("UPDATE PROCEDURES SET PDN_REPEATDURATION = NULL WHERE PD_CODE = 'L001'")
            Add(page, 0)
            Assert.Equal(3, page.Rows("grdItem").Count)
        Finally
            Db.Execute("UPDATE PROCEDURES SET PDN_REPEATDURATION = 7 WHERE PD_CODE = 'L001'")
            Db.Execute("UPDATE INVESTIGATION SET BILLDATE = '13/12/2026 09:30:00 AM' WHERE PD_CODE = 'L001' AND VISIT_NO = 'V001'")
        End Try
    End Sub

    <Fact>
    Public Sub AnEarlierOrderIsAnnouncedBeforeTheAdd()
        ' Turns on the earlier-order alert for every doctor row; the finally block turns it off
        ' again.
        Db.Execute("UPDATE DOCTOR SET PREVINVGSTALERT = 'Y'")
        Try
            Dim page = Site.Open("V001", "P001", type:=2)
            Add(page, 0)
            Assert.Contains("Chest X-Ray is already ordered by Dr.Dr. Sara Demo on 13/12/2026 09:00:00 AM from Main Hospital.", page.Html)
            ' The add waits for this confirmation, so the grid still holds only the two saved
            ' rows.
            Assert.Contains("ProcedureConfirm('R001');", page.Html)
            Assert.Equal(2, page.Rows("grdItem").Count)
            ' With hdnprocdate set to Yes the add goes through, giving a third row even though
            ' Chest X-Ray is already one of the saved rows.
            Add(page, 0, New Dictionary(Of String, String) From {{"hdnprocdate", "Yes"}})
            Assert.Equal(3, page.Rows("grdItem").Count)
        Finally
            Db.Execute("UPDATE DOCTOR SET PREVINVGSTALERT = 'N'")
        End Try
    End Sub

    <Fact>
    Public Sub AProcedureNotMappedToTheDiagnosesAsksAndItsConfirmationAdds()
        Db.Execute("UPDATE DOCTOR SET SHOWPROCVIAICD = 'Y'")
        Try
            Dim page = Site.Open("V001", "P001")
            Add(page, 1)
            ' Lipid Profile is not mapped to the visit's diagnoses, so the page asks first and
            ' adds nothing yet.
            Assert.Contains("DisplayUnmappedICDProcAlert();", page.Html)
            Assert.Equal(2, page.Rows("grdItem").Count)
            ' Posting the confirmation button as an update of UpdatePanel1 adds the held item with
            ' quantity 1.
            page.Post("target:btnAddUnmappedICDProc", panel:="UpdatePanel1")
            Assert.Equal({"Complete Blood Count", "Chest X-Ray", "Lipid Profile"}, page.Rows("grdItem"))
            Assert.Equal("1", page.Value("grdItem_ctl04_txtQty_2"))
        Finally
            Db.Execute("UPDATE DOCTOR SET SHOWPROCVIAICD = 'N'")
        End Try
    End Sub
End Class
