Namespace Cylaza.Mediware.CAS.Core
    Public Class HospitalDto
        ''' <summary>
        ''' ClaimXml writes this as the Header SenderID and the next as the Encounter FacilityID.
        ''' </summary>
        Public Property HospitalSenderID As String = ""
        Public Property HospitalPhSenderID As String = ""
    End Class
End Namespace
