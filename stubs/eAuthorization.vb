' Stand-in for the eAuthorization upload web service (ValidateTransactions), which is not rebuilt here.
' It calls no address: it reads the prior authorization it is sent and accepts or rejects it.
Namespace eAuthorization
    Public Class ValidateTransactionsSoapClient
        Public Sub New(endpointConfigurationName As String, remoteAddress As String)
        End Sub

        ''' <summary>
        ''' 1 when the transaction is accepted. 0 when it is rejected: errorMessage says so and errorReport holds
        ''' one CSV line an error (Type,Transaction,Object,Field,ID,Severity,Message) under a header line.
        ''' A request needs a sender, an ID, a member, a principal diagnosis and activities with codes.
        ''' </summary>
        Public Function UploadTransaction(login As String, password As String, fileContent As Byte(), fileName As String, ByRef errorMessage As String, ByRef errorReport As Byte()) As Integer
            Dim doc As System.Xml.XmlDocument = ClaimEdits.Read(Text.Encoding.ASCII.GetString(fileContent), errorMessage)
            If doc Is Nothing Then Return 0
            Dim id As String = If(doc.SelectSingleNode("//Authorization/ID")?.InnerText, "")
            Dim errors As New List(Of String)
            If If(doc.SelectSingleNode("//Header/SenderID")?.InnerText, "") = "" Then errors.Add("Header,SenderID,Sender ID is required")
            If id = "" Then errors.Add("Authorization,ID,Authorization ID is required")
            If If(doc.SelectSingleNode("//Authorization/Type")?.InnerText, "") = "Request" Then
                If If(doc.SelectSingleNode("//Authorization/MemberID")?.InnerText, "") = "" Then errors.Add("Authorization,MemberID,Member ID is required")
                For Each edit In ClaimEdits.Check(doc)
                    errors.Add("Authorization,Activity," & edit.Key.Split(":"c)(0))
                Next
                If doc.SelectNodes("//Activity").Count = 0 Then errors.Add("Authorization,Activity,At least one activity is required")
            End If
            If errors.Count = 0 Then
                errorMessage = "Transaction " & id & " accepted."
                Return 1
            End If
            errorMessage = "Transaction " & id & " rejected."
            Dim lines = errors.Select(Function(e) "Error," & fileName & "," & e.Split(","c)(0) & "," & e.Split(","c)(1) & "," & id & ",Rejected," & e.Split(","c)(2))
            errorReport = Text.Encoding.ASCII.GetBytes("Type,Transaction,Object,Field,ID,Severity,Message" & vbCrLf & String.Join(vbCrLf, lines) & vbCrLf)
            Return 0
        End Function
    End Class
End Namespace
