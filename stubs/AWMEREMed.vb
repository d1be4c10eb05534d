' Stand-in for the claim edit check web service (AddVantageWS), which is not rebuilt here.
' It calls no address: it reads the claim it is sent and answers with the edits ClaimEdits finds.
Namespace AWMEREMed
    Public Class AddVantageWS
        ''' <summary>"1" with the edits (an empty set when the claim passes); the reason when the claim cannot be read.</summary>
        Public Function AddVantageEditCheckS(serviceId As String, claimXml As String, userName As String, password As String, ByRef edits As Object(), ByRef responseXml As String) As String
            Dim reason As String = ""
            Dim doc As System.Xml.XmlDocument = ClaimEdits.Read(claimXml, reason)
            If doc Is Nothing Then
                responseXml = reason
                Return "Rejected"
            End If
            edits = ClaimEdits.Answer(ClaimEdits.Check(doc), True)
            Return "1"
        End Function

        ''' <summary>"1" when the claim can be read for the cross-walk edits, else the reason.</summary>
        Public Function AddVantage_CrossWalkEdits(serviceId As Integer, claimXml As String, userName As String, password As String) As String
            Dim reason As String = ""
            Return If(ClaimEdits.Read(claimXml, reason) Is Nothing, reason, "1")
        End Function
    End Class
End Namespace
