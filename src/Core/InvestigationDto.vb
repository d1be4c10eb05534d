Namespace Cylaza.Mediware.CAS.Core
    Public Class InvestigationDto
        ''' <summary>
        ''' An unset field of this enum reads 0, which is All rather than None; None is the explicit
        ''' -1, outside the kinds numbered 1 to 5.
        ''' </summary>
        Public Enum InvestigationType
            None = -1
            All = 0
            Pathology = 1
            Radiology = 2
            ECG = 3
            Procedure = 4
            EMG = 5
        End Enum

        Public Property ProcedureCode As String = ""
        Public Property ProcedureName As String = ""
        ''' <summary>
        ''' Quantity is a Double here, while CeedDto carries its quantity as a string.
        ''' </summary>
        Public Property Quantity As Double
        Public Property Tooth As String = ""
        Public Property Rate As Double
        Public Property Remarks As String = ""
        Public Property MHCode As String = ""
        ''' <summary>
        ''' The yes/no state here is split: these flags are Boolean and start False, while
        ''' AppReqrequest and DocRateEdited are strings starting at "N".
        ''' </summary>
        Public Property BilledStatus As Boolean
        Public Property SchemeStatus As Boolean
        Public Property sInsured As String = ""
        Public Property ApprovalRequired As Boolean
        Public Property ApprovalStatus As Boolean
        Public Property AppReqrequest As String = "N"
        Public Property OutletCode As String = ""
        Public Property ItemEditted As Boolean
        Public Property Removed As Boolean
        Public Property ExternalLabCode As String = ""
        Public Property DocRateEditRights As Boolean
        Public Property DocRateEdited As String = "N"
        Public Property UserCode As String = ""
        Public Property InvestType As String = ""
        ''' <summary>
        ''' ItemSlno is numeric, while PRSlno and the G and D serial fields are strings.
        ''' </summary>
        Public Property ItemSlno As Double
        Public Property PRSlno As String = ""
        Public Property FutureReq As String = ""
        ''' <summary>
        ''' Unset dates hold Date's default value, the minimum date, not the current day.
        ''' </summary>
        Public Property FutureReqDate As Date
        Public Property PrevFutureDate As Date
        Public Property Requesteddate As Date
        Public Property Orderdate As Date
        Public Property ProcdPriority As String = ""
        Public Property CallFrom As String = ""
        Public Property PECode As String = ""
        Public Property POCode As String = ""
        Public Property lb_CODE As String = ""
        Public Property GIncSlNo As String = ""
        Public Property GPrSlNO As String = ""
        Public Property GInsSlno As String = ""
        Public Property GPrcCode As String = ""
        Public Property GInstrns As String = ""
        Public Property GPecDesc As String = ""
        Public Property GDirection As String = ""
        Public Property GClinicalInfo As String = ""
        Public Property DPoSlno As String = ""
        Public Property DTooth As String = ""
        Public Property DToothSlno As String = ""
        Public Property DSurface As String = ""
        Public Property DDETCOORDS As String = ""
        Public Property DPocPdCode As String = ""
        ''' <summary>
        ''' Each instance gets its own empty list, so the property is not Nothing unless a caller
        ''' assigns Nothing.
        ''' </summary>
        Public Property lstPathology As New List(Of PathologyDTO)
        ''' <summary>
        ''' The type is named through Global because inside this class the bare name RadChecklist
        ''' refers to this property.
        ''' </summary>
        Public Property RadChecklist As New List(Of Global.Cylaza.Mediware.CAS.Core.RadChecklist)
    End Class
End Namespace
