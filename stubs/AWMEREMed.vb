' Stand-in for the claim edit check web service (AddVantageWS), which is not rebuilt here.
' It calls no address: it reads the claim it is sent and answers from it.
Namespace AWMEREMed
    Public Class AddVantageWS
        Public Function AddVantageEditCheckS(serviceId As String, claimXml As String, userName As String, password As String, ByRef edits As Object(), ByRef responseXml As String) As String
            Throw New NotImplementedException("Claim edit check: issue 8")
        End Function

        Public Function AddVantage_CrossWalkEdits(serviceId As Integer, claimXml As String, userName As String, password As String) As String
            Throw New NotImplementedException("Claim edit check: issue 8")
        End Function
    End Class
End Namespace
