''' <summary>Browsing the procedure list: type, search, display all, scheme only and paging, and the rules under GetItems.</summary>
Public Class SelectionTests
    <Fact>
    Public Sub TypeChangeSearchAndDisplayAllShowTheMatchingProcedures()
        Dim page = Site.Open("V001", "P001")
        ' The "target:" prefix makes Post send rbtnlType$2 as __EVENTTARGET, acting like the radio
        ' list's auto-postback, and the change sets the value that is posted.
        page.Post("target:rbtnlType$2", New Dictionary(Of String, String) From {{"rbtnlType", "2"}})
        Assert.Equal({"Chest X-Ray"}, page.Rows("grdItemSelection"))
        ' Post first sets chkDispAll to "x", then the changes replace it with "on" and name the
        ' checkbox as __EVENTTARGET, so the server sees a checked box that caused the postback.
        page.Post("chkDispAll", New Dictionary(Of String, String) From {{"chkDispAll", "on"}, {"__EVENTTARGET", "chkDispAll"}})
        Assert.Equal({"CT Abdomen with Contrast", "Chest X-Ray"}, page.Rows("grdItemSelection"))
        ' The lowercase term still finds the capitalised description, so the test expects search
        ' to ignore case.
        page.Post("btnSearch", New Dictionary(Of String, String) From {{"txtSearch", "abdomen"}})
        Assert.Equal({"CT Abdomen with Contrast"}, page.Rows("grdItemSelection"))
    End Sub

    <Fact>
    Public Sub AllListsEveryTypeAndTheTemplatesTemplateOnlyTheTemplates()
        ' Only template 90 is expected to appear: it has an empty DO_CODE, while Open always signs
        ' in as doctor D001 and template 91 belongs to D999.
        Db.Execute("INSERT INTO TEMPLATE (TM_CODE, TMC_DESC, DO_CODE) VALUES (90, 'Fever panel', ''), (91, 'Other doctor panel', 'D999')")
        Try
            Dim page = Site.Open("V001", "P001", type:=0)
            Assert.Equal({"Fever panel", "Chest X-Ray", "Complete Blood Count", "Electrocardiogram", "Lipid Profile"}, page.Rows("grdItemSelection"))
            ' Row controls are numbered from ctl02, so this reads the hidden template flag of the
            ' first row, the template.
            Assert.Contains("value=""Y"" />", Regex.Match(page.Html, "name=""grdItemSelection\$ctl02\$hdnTemplate""[^>]*>").Value)
            page.Post("target:rbtnlType$5", New Dictionary(Of String, String) From {{"rbtnlType", "7"}})
            Assert.Equal({"Fever panel"}, page.Rows("grdItemSelection"))
        Finally
            ' Tests share one database and run one at a time, so each test removes the rows it
            ' added.
            Db.Execute("DELETE FROM TEMPLATE WHERE TM_CODE IN (90, 91)")
        End Try
    End Sub

    <Fact>
    Public Sub AnInsuredVisitGetsTheSchemeRateAndFlagsAndCanShowSchemeItemsOnly()
        Dim page = Site.Open("V002", "P002", type:=0)
        page.Post("chkDispAll", New Dictionary(Of String, String) From {{"chkDispAll", "on"}, {"__EVENTTARGET", "chkDispAll"}})
        ' Singleline lets .*? cross line breaks up to the row's closing </tr>, so the check sees
        ' only that row's cells.
        Dim cbc As String = Regex.Match(page.Html, "Complete Blood Count.*?</tr>", RegexOptions.Singleline).Value
        Assert.Contains(">45.00<", cbc)
        Dim ct As String = Regex.Match(page.Html, "CT Abdomen with Contrast.*?</tr>", RegexOptions.Singleline).Value
        Assert.Contains(">850.00<", ct)
        Assert.Matches("name=""grdItemSelection\$ctl\d+\$txtScheme"" [^>]*value=""I""", page.Html)
        Assert.Matches("name=""grdItemSelection\$ctl\d+\$txtApprovalRequired"" [^>]*value=""Y""", page.Html)
        Assert.Contains("$('#ImgInsuredFilterHide').show()", page.Html)
        ' Ticking scheme-only narrows the list to the scheme's items and switches which filter
        ' image the script shows.
        page.Post("target:chkSchemeOnly", New Dictionary(Of String, String) From {{"chkSchemeOnly", "on"}})
        Assert.Equal({"CT Abdomen with Contrast", "Complete Blood Count"}, page.Rows("grdItemSelection"))
        Assert.Contains("$('#ImgInsuredFilterShow').show()", page.Html)
    End Sub

    <Fact>
    Public Sub ProceduresMappedToTheDiagnosesComeFirstWhenTheDoctorAsks()
        ' Both updates have no WHERE clause and change every doctor. The Finally block sets every
        ' doctor back to 'N'.
        Db.Execute("UPDATE DOCTOR SET SHOWPROCVIAICD = 'Y', SHOWALLINVGST = 'Y'")
        Db.Execute("INSERT INTO ICDPROCMAP VALUES ('J18.9', 'L003')")
        Try
            Dim page = Site.Open("V001", "P001")
            Assert.Equal({"Complete Blood Count", "Histopathology Biopsy", "Lipid Profile"}, page.Rows("grdItemSelection"))
            Assert.Equal(2, Regex.Matches(page.Html, "title='Investigations mapped with ICD'").Count)
        Finally
            Db.Execute("UPDATE DOCTOR SET SHOWPROCVIAICD = 'N', SHOWALLINVGST = 'N'")
            Db.Execute("DELETE FROM ICDPROCMAP WHERE PD_CODE = 'L003'")
        End Try
    End Sub

    <Fact>
    Public Sub PagingShowsTheSecondHundred()
        ' The recursive CTE yields i = 1 to 105. Each description is 1000 + i, so text order
        ' matches number order: "Zeta test 1002" sorts before "Zeta test 1010".
        Db.Execute("WITH RECURSIVE n(i) AS (SELECT 1 UNION ALL SELECT i + 1 FROM n WHERE i < 105) " &
                   "INSERT INTO PROCEDURES (PD_CODE, PDC_DESC, CPT, TYPE, PDN_RATE, TXN_SALPER, TXN_CESSPER) SELECT 'Z' || i, 'Zeta test ' || (1000 + i), '', 3, 1, 0, 0 FROM n")
        Try
            Dim page = Site.Open("V001", "P001", type:=3)
            page.Post("chkDispAll", New Dictionary(Of String, String) From {{"chkDispAll", "on"}, {"__EVENTTARGET", "chkDispAll"}})
            Assert.Equal(100, page.Rows("grdItemSelection").Count)
            ' Page$2 is the grid's paging argument for its second page.
            page.Post("target:grdItemSelection", argument:="Page$2")
            ' With 100 rows on page one and one other row listed ahead of the Zeta rows, page two
            ' holds 1100 to 1105.
            Assert.Equal({"Zeta test 1100", "Zeta test 1101", "Zeta test 1102", "Zeta test 1103", "Zeta test 1104", "Zeta test 1105"}, page.Rows("grdItemSelection"))
        Finally
            Db.Execute("DELETE FROM PROCEDURES WHERE PD_CODE LIKE 'Z%'")
        End Try
    End Sub
End Class
