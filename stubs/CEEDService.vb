' Stand-in for the claim edit gateway web service (Gateway), which is not rebuilt here.
' It calls no address: it reads the claim it is sent and answers with the edits ClaimEdits finds.
Namespace CEEDService
    Public Class GatewaySoapClient
        Public Sub New(endpointConfigurationName As String, remoteAddress As String)
        End Sub

        ''' <summary>1 with the edits (none when the claim passes) and no message; 0 with the reason when the claim cannot be read.</summary>
        Public Function DHCEG(messageCode As String, claimXml As String, userName As String, password As String, ByRef edits As Object(), ByRef responseXml As String) As Integer
            Dim doc As System.Xml.XmlDocument = ClaimEdits.Read(claimXml, responseXml)
            If doc Is Nothing Then Return 0
            Dim found = ClaimEdits.Check(doc)
            edits = If(found.Count = 0, Nothing, ClaimEdits.Answer(found, False))
            responseXml = Nothing
            Return 1
        End Function
    End Class
End Namespace
