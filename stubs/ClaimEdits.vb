' Part of the insurance-service stand-ins (CEEDService, AWMEREMed, eAuthorization): the checks they make on
' the claim XML they are sent. Each finding is an edit: a comment ("text: suggested codes") and the activities
' it concerns.
Friend NotInheritable Class ClaimEdits
    ''' <summary>The claim read from its text, or Nothing with the reason when it cannot be read.</summary>
    Shared Function Read(claim As String, ByRef reason As String) As System.Xml.XmlDocument
        Dim doc As New System.Xml.XmlDocument
        Try
            doc.LoadXml(claim)
            Return doc
        Catch ex As System.Xml.XmlException
            reason = "Invalid claim: " & ex.Message
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' A claim needs a principal diagnosis (the secondary codes are suggested), and each activity a code and a
    ''' quantity above zero.
    ''' </summary>
    Shared Function Check(doc As System.Xml.XmlDocument) As List(Of KeyValuePair(Of String, List(Of System.Xml.XmlNode)))
        Dim edits As New List(Of KeyValuePair(Of String, List(Of System.Xml.XmlNode)))
        Dim activities = doc.SelectNodes("//Activity").Cast(Of System.Xml.XmlNode)().ToList()
        If doc.SelectSingleNode("//Diagnosis[Type='Principal']") Is Nothing Then
            Dim codes = doc.SelectNodes("//Diagnosis/Code").Cast(Of System.Xml.XmlNode)().Select(Function(c) c.InnerText)
            edits.Add(New KeyValuePair(Of String, List(Of System.Xml.XmlNode))("Principal diagnosis is required:" & String.Join(",", codes), activities))
        End If
        Dim incomplete = activities.Where(Function(a) a("Code") Is Nothing OrElse a("Code").InnerText = "" OrElse Val(a("Quantity")?.InnerText) <= 0).ToList()
        If incomplete.Count > 0 Then edits.Add(New KeyValuePair(Of String, List(Of System.Xml.XmlNode))("Activity code and quantity are required:", incomplete))
        Return edits
    End Function

    ''' <summary>The edits as a service returns them: Edit and ActivityEdit elements, each wrapped as the SOAP "any" content.</summary>
    Shared Function Answer(edits As List(Of KeyValuePair(Of String, List(Of System.Xml.XmlNode))), nested As Boolean) As Object()
        Dim doc As New System.Xml.XmlDocument
        Dim result As New List(Of Object)
        Dim outer As System.Xml.XmlElement = doc.CreateElement("Edit")
        For i As Integer = 0 To edits.Count - 1
            Dim edit As System.Xml.XmlElement = doc.CreateElement("Edit")
            edit.AppendChild(doc.CreateElement("ID")).InnerText = (i + 1).ToString()
            edit.AppendChild(doc.CreateElement("Comment")).InnerText = edits(i).Key
            If nested Then outer.AppendChild(edit) Else result.Add(New System.Xml.XmlNode() {edit})
            For Each activity In edits(i).Value
                Dim link As System.Xml.XmlElement = doc.CreateElement("ActivityEdit")
                link.AppendChild(doc.CreateElement("EditId")).InnerText = (i + 1).ToString()
                link.AppendChild(doc.CreateElement("ID")).InnerText = activity("ID")?.InnerText
                link.AppendChild(doc.CreateElement("Code")).InnerText = activity("Code")?.InnerText
                result.Add(New System.Xml.XmlNode() {link})
            Next
        Next
        If nested AndAlso edits.Count > 0 Then result.Insert(0, New System.Xml.XmlNode() {outer})
        Return result.ToArray()
    End Function
End Class
