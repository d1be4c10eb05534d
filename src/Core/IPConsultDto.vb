Namespace Cylaza.Mediware.CAS.Core
    Public Class IPConsultDto
    End Class
End Namespace
