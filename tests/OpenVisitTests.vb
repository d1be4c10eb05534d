''' <summary>Opening the page for an outpatient visit, and the rules that load rests on.</summary>
Public Class OpenVisitTests
    <Fact>
    Public Sub OpensTheVisitWithItsSavedItemsAmountsAndProcedureList()
        ' Visit V001 holds Complete Blood Count billed at 52.50 and Chest X-Ray unbilled at
        ' 126.00; other tests start from these totals.
        Dim page = Site.Open("V001", "P001")
        Assert.Equal({"Complete Blood Count", "Chest X-Ray"}, page.Rows("grdItem"))
        Assert.Equal("52.50", page.Value("lblBilledAmt"))
        Assert.Equal("126.00", page.Value("lblUnbilledAmt"))
        ' Under the default type, the selection grid lists these two procedures only.
        Assert.Equal({"Complete Blood Count", "Lipid Profile"}, page.Rows("grdItemSelection"))
    End Sub

    <Fact>
    Public Sub StoredRemarksAndTheLabEmailShowAsTheyWereWritten()
        ' The stored remark holds the literal "&lt;", and the lab address contains an apostrophe,
        ' doubled in the SQL literal.
        Db.Execute("UPDATE INVESTIGATION SET REMARKS = 'Hb &lt; 10' WHERE PD_CODE = 'R001' AND VISIT_NO = 'V001'")
        Db.Execute("UPDATE EXTERNALLAB SET LBC_EMAIL = 'o''brien@cityreflab.example' WHERE LB_CODE = 'LAB1'")
        Try
            Dim page = Site.Open("V001", "P001")
            ' The remark is encoded once, so "&lt;" shows as typed.
            Assert.Contains(">Hb &amp;lt; 10</textarea>", page.Html)
            Assert.Contains("$('#txtLabmailID').val('o\u0027brien@cityreflab.example');", page.Html)
        Finally
            ' Restores both seed values so that later tests see the original data.
            Db.Execute("UPDATE INVESTIGATION SET REMARKS = 'Fever for 3 days' WHERE PD_CODE = 'R001' AND VISIT_NO = 'V001'")
            Db.Execute("UPDATE EXTERNALLAB SET LBC_EMAIL = 'orders@cityreflab.example' WHERE LB_CODE = 'LAB1'")
        End Try
    End Sub

    <Fact>
    Public Sub ABilledRowIsLockedAndAnUnbilledOneIsNot()
        Dim page = Site.Open("V001", "P001")
        ' Row 0 is billed: its quantity is disabled and no remove button is rendered. Row 1 is
        ' unbilled and keeps both.
        Assert.Matches("id=""grdItem_ctl02_txtQty_0""[^>]*disabled=""disabled""", page.Html)
        Assert.DoesNotMatch("id=""grdItem_ctl02_btnRemove_0""", page.Html)
        Assert.DoesNotMatch("id=""grdItem_ctl03_txtQty_1""[^>]*disabled", page.Html)
        Assert.Matches("id=""grdItem_ctl03_btnRemove_1""", page.Html)
    End Sub

    <Fact>
    Public Sub PrincipalDiagnosisIsRequiredWhenTheDoctorAsksForIt()
        Db.Execute("UPDATE DOCTOR SET DOCTORDIAGMANDATORY = 'Y'")
        Try
            ' V002 has no principal diagnosis, so its page shows the refusal, while V001 opens
            ' normally.
            Assert.Contains("Investigation not allowed without  principal diagnosis.", Site.Open("V002", "P002").Html)
            Assert.DoesNotContain("Investigation not allowed without", Site.Open("V001", "P001").Html)
        Finally
            Db.Execute("UPDATE DOCTOR SET DOCTORDIAGMANDATORY = 'N'")
        End Try
    End Sub

    <Fact>
    Public Sub ADraftOrderOpensInDraftState()
        Assert.Contains("$('#background,#btnDraft').hide()", Site.Open("V001", "P001").Html)
        ' Setting the draft flag on consultation 1 puts V001's page into draft state.
        Db.Execute("UPDATE OPCONSULT SET OPC_DRAFT = 'Y' WHERE OPN_KEY = 1")
        Try
            Dim page = Site.Open("V001", "P001")
            Assert.Contains("$('#background').show();$('#divItemSelection').addClass('clsDraft')", page.Html)
            Assert.Equal("Y", page.Value("hdnPrevDraft"))
        Finally
            Db.Execute("UPDATE OPCONSULT SET OPC_DRAFT = 'N' WHERE OPN_KEY = 1")
        End Try
    End Sub

    <Fact>
    Public Sub CreditLimitWarnsPastTheCustomerLimitAndTheInsuranceLimit()
        Const Warning As String = "$('#MaxLimitDiv').addClass('MaxLimit');"
        ' An unbilled 850 insured item for V002, tagged with status T so the finally block can
        ' find it, plus its consultation 99.
        Db.Execute("INSERT INTO INVESTIGATION (OPN_KEY, PT_NO, VISIT_NO, DO_CODE, PD_CODE, ITEMSLNO, QTY, RATE, SCHEME, BILLED, STATUS) VALUES (99, 'P002', 'V002', 'D001', 'L001', 1, 1, 850, 'I', 'N', 'T')")
        Db.Execute("INSERT INTO OPCONSULT (OPN_KEY, VISIT_NO, PT_NO, DO_CODE, OTHERDIAGNOSIS, OPC_DRAFT, EAUTHID) VALUES (99, 'V002', 'P002', 'D001', '', 'N', '')")
        Try
            ' With the customer limit of 1000, the 850 item does not warn.
            Assert.DoesNotContain(Warning, Site.Open("V002", "P002", "&CreditCheck=Y").Html)
            Db.Execute("UPDATE CUSTOMER SET CREDITLIMIT = 800 WHERE CU_CODE = 'C01'")
            ' At a limit of 800, the 850 item is over it.
            Assert.Contains(Warning, Site.Open("V002", "P002", "&CreditCheck=Y").Html)
            Db.Execute("UPDATE CUSTOMER SET CREDITLIMIT = 0 WHERE CU_CODE = 'C01'")
            ' A limit of 0 still warns rather than turning the check off.
            Assert.Contains(Warning, Site.Open("V002", "P002", "&CreditCheck=Y").Html)

            Db.Execute("UPDATE INVESTIGATION SET RATE = 400 WHERE STATUS = 'T'")
            ' This open has no CreditCheck flag. With the item at 400, the page shows 500.00 and
            ' gives no warning.
            Dim page = Site.Open("V002", "P002")
            Assert.Equal("500.00", page.Value("lblMaxCreditLimit"))
            Assert.DoesNotContain(Warning, page.Html)
            Db.Execute("INSERT INTO INSUREDORDER VALUES ('V002', 'P002', 'D001', 'PHARMACY', 150)")
            ' The 150 pharmacy order brings the insured total to 550, past the 500.00 shown, so
            ' the warning appears.
            Assert.Contains(Warning, Site.Open("V002", "P002").Html)
        Finally
            Db.Execute("DELETE FROM INVESTIGATION WHERE STATUS = 'T'")
            Db.Execute("DELETE FROM OPCONSULT WHERE OPN_KEY = 99")
            ' Clears every insured order, not only this visit's.
            Db.Execute("DELETE FROM INSUREDORDER")
            Db.Execute("UPDATE CUSTOMER SET CREDITLIMIT = 1000 WHERE CU_CODE = 'C01'")
        End Try
    End Sub

    <Fact>
    Public Sub AnInvalidVisitDateLoadsNothing()
        ' A year-first visit date, unlike the day-first VisitDate used in SaveTests, is refused
        ' and no rows load.
        Dim page = Site.Open("V001", "P001", visitDate:="2026-12-15")
        Assert.Contains("ShowError('Error','Failed to Load Investigation. Invalid Visit Date.');", page.Html)
        Assert.Empty(page.Rows("grdItem"))
    End Sub
End Class
