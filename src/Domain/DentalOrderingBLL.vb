Namespace Cylaza.Mediware.CAS.Domain
    Public Class DentalOrderingBLL
    End Class
End Namespace
