Namespace Cylaza.Mediware.CAS.Core
    Public Class OpConsultDto
        Public Property OpnKey As Long
        ''' <summary>
        ''' SaveCEEDLog stores VisitSlNo, PatientNo and DoctorCode with each log message.
        ''' </summary>
        Public Property VisitSlNo As String = ""
        Public Property PatientNo As String = ""
        Public Property DoctorCode As String = ""
        Public Property VisitDate As Date
        Public Property UserCode As String = ""
        Public Property Priority As String = ""
        Public Property DoctorsComment As String = ""
        Public Property OtherInvgst As String = ""
        Public Property OtherDiagnosis As String = ""
        Public Property sInvgstDraft As String = "N"
        ''' <summary>
        ''' When Generate_eAuthorization cancels, it sends this as the authorization ID instead of
        ''' making a new one.
        ''' </summary>
        Public Property eAuthID As String = ""
        Public Property eAuthFileName As String = ""
    End Class
End Namespace
