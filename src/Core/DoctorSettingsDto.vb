Namespace Cylaza.Mediware.CAS.Core
    Public Class DoctorSettingsDto
        ''' <summary>
        ''' The Boolean switches start False on a new instance.
        ''' </summary>
        Public Property ShowAllInvgst As Boolean
        Public Property ShowProcViaICD As Boolean
        Public Property EnableProcRateEditing As Boolean
        Public Property LoadDeptWisePrcdAndMedc As Boolean
        ''' <summary>
        ''' From here on the switches are strings rather than Booleans, and each reads "N" on a new
        ''' instance, so a check against True/False does not apply to them.
        ''' </summary>
        Public Property ToothNoInvgst As String = "N"
        Public Property DoctorDiagMandatory As String = "N"
        Public Property OtherDiagMandatory As String = "N"
        Public Property ExternalLabRequest As String = "N"
        Public Property ShowLabResultsInRightPanel As String = "N"
        Public Property ShowVitalsInRightPanel As String = "N"
        Public Property ShowSecondaryDesc As String = "N"
        Public Property PrevInvgstAlert As String = "N"
        Public Property ClaimFormAttach As String = "N"
    End Class
End Namespace
