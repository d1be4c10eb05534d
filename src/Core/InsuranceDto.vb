Namespace Cylaza.Mediware.CAS.Core
    Public Class InsuranceDto
        ''' <summary>
        ''' Zero until set; as a Double it keeps fractional amounts.
        ''' </summary>
        Public Property MaxLimit_OP As Double
    End Class
End Namespace
