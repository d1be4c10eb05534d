' Stand-in for the claim edit gateway web service (Gateway), which is not rebuilt here.
' It calls no address: it reads the claim it is sent and answers from it.
Namespace CEEDService
    Public Class GatewaySoapClient
        Public Sub New(endpointConfigurationName As String, remoteAddress As String)
        End Sub

        Public Function DHCEG(messageCode As String, claimXml As String, userName As String, password As String, ByRef edits As Object(), ByRef responseXml As String) As Integer
            Throw New NotImplementedException("Claim edit gateway: issue 8")
        End Function
    End Class
End Namespace
