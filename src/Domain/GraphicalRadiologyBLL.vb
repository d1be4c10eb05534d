Namespace Cylaza.Mediware.CAS.Domain
    Public Class GraphicalRadiologyBLL
    End Class
End Namespace
