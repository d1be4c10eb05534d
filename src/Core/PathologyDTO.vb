Namespace Cylaza.Mediware.CAS.Core
    Public Class PathologyDTO
        ''' <summary>
        ''' Entries live in InvestigationDto's lstPathology list.
        ''' </summary>
        Public Property ProcedureCode As String = ""
        Public Property RequestType As String = ""
        Public Property Specimen As String = ""
        Public Property Diagnosis As String = ""
        Public Property ClinicalDetail As String = ""
        Public Property Radiologyfinding As String = ""
        Public Property PreOperativeFind As String = ""
        ''' <summary>
        ''' Each yes/no flag starts False and pairs with a detail string that starts empty.
        ''' </summary>
        Public Property IsPrevBiopsy As Boolean
        Public Property PrevBiopsyDetail As String = ""
        Public Property IsfutureBiopsy As Boolean
        Public Property futureBiopsyDetail As String = ""
        Public Property haematologyDetail As String = ""
        Public Property Comments As String = ""
        ''' <summary>
        ''' Left unset, Pathdate holds Date's default, the minimum date, not today.
        ''' </summary>
        Public Property Pathdate As Date
    End Class
End Namespace
