Namespace Cylaza.Mediware.CAS.Domain
    Public Class IPConsultBLL
    End Class
End Namespace
