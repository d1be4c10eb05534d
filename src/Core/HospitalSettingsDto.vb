Namespace Cylaza.Mediware.CAS.Core
    Public Class HospitalSettingsDto
        ''' <summary>
        ''' Defaults to two decimal places; the string switch below starts as "N" and the Boolean as
        ''' False.
        ''' </summary>
        Public Property HospitalDecimal As Integer = 2
        Public Property EnableEauth As String = "N"
        Public Property EnableInvgstRequest As Boolean
        Public Property HideInvgstPrescRates As String = "N"
    End Class
End Namespace
