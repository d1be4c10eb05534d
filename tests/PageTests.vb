''' <summary>The page serves: signed in it opens with both grids and its script; without a session it sends the user to sign in.</summary>
Public Class PageTests
    <Fact>
    Public Sub SignedInGetShowsTheFormWithBothGridsAndTheScript()
        Dim page = Site.Open("V001", "P001")
        Assert.Contains("<form", page.Html)
        Assert.Contains("id=""grdItemSelection""", page.Html)
        Assert.Contains("id=""grdItem""", page.Html)
        Assert.Contains("function ShowError(title, message)", page.Html)
        Assert.Contains("var PtNo = 'P001';", page.Html)
    End Sub

    <Fact>
    Public Sub GetWithoutSessionLandsOnTheSignIn()
        Dim response = New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False}).GetAsync(Site.Root & "/EMR/Investigation.aspx?VisitNo=V001&pt_no=P001&DoCode=D001&Type=1").Result
        Assert.Equal(Net.HttpStatusCode.Found, response.StatusCode)
        Assert.StartsWith("/Login.aspx?ReturnUrl=", response.Headers.Location.OriginalString)
    End Sub
End Class
