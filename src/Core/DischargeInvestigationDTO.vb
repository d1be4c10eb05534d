Namespace Cylaza.Mediware.CAS.Core
    Public Class DischargeInvestigationDTO
        ''' <summary>
        ''' Every string property starts as an empty string, so a new instance holds no Nothing
        ''' values.
        ''' </summary>
        Public Property IPNo As String = ""
        Public Property PatientNo As String = ""
        Public Property DoCode As String = ""
        Public Property Priority As String = ""
        Public Property DoctorsComment As String = ""
    End Class
End Namespace
