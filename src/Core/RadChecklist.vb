Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>
    ''' Held in InvestigationDto's RadChecklist list; the contrast fields are strings starting
    ''' empty, and RCOrder is a Double starting at zero.
    ''' </summary>
    Public Class RadChecklist
        Public Property ProcCode As String = ""
        Public Property RCOrder As Double
        Public Property Plain As String = ""
        Public Property IVContrast As String = ""
        Public Property RectalContrast As String = ""
        Public Property OralContrast As String = ""
        Public Property Mannitol As String = ""
    End Class
End Namespace
