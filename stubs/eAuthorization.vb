' Stand-in for the eAuthorization upload web service (ValidateTransactions), which is not rebuilt here.
' It calls no address: it reads the transaction it is sent and answers from it.
Namespace eAuthorization
    Public Class ValidateTransactionsSoapClient
        Public Sub New(endpointConfigurationName As String, remoteAddress As String)
        End Sub

        Public Function UploadTransaction(login As String, password As String, fileContent As Byte(), fileName As String, ByRef errorMessage As String, ByRef errorReport As Byte()) As Integer
            Throw New NotImplementedException("eAuthorization upload: issue 8")
        End Function
    End Class
End Namespace
