Namespace Cylaza.Mediware.CAS.Core
    Public Class CeedDto
        Public Property ProcedureCode As String = ""
        Public Property InvId As String = ""
        Public Property Quantity As String = ""
        ''' <summary>
        ''' ClaimXml writes this as the Activity's Net, in invariant culture.
        ''' </summary>
        Public Property total As Double
        Public Property CodeTerm As String = ""
        ''' <summary>
        ''' Left at its default, ClaimXml stamps the activity with the transaction time.
        ''' </summary>
        Public Property Start As DateTime
    End Class
End Namespace
