Namespace Cylaza.Mediware.CAS.Core
    Public Class VisitDto
        ''' <summary>
        ''' Both strings start empty, never Nothing, on a new instance.
        ''' </summary>
        Public Property InsuranceNo As String = ""
        Public Property SchemeCode As String = ""
    End Class
End Namespace
