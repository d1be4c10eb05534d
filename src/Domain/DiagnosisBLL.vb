Namespace Cylaza.Mediware.CAS.Domain
    Public Class DiagnosisBLL
        ''' <summary>The patient's diagnoses: of one consultation (opnKey above 0) or all, of one doctor or any.</summary>
        Public Function LoadDiagnosis(ptNo As String, opnKey As Long, doCode As String, screen As String) As DataTable
            Return Db.Numeric(Db.Query("SELECT d.OPN_KEY, d.ICD_CODE, m.ICD_DESC, d.ICD_LEVEL FROM DIAGNOSIS d LEFT JOIN ICDMASTER m ON m.ICD_CODE = d.ICD_CODE " &
                            "WHERE d.PT_NO = @p0 AND (@p1 = 0 OR d.OPN_KEY = @p1) AND (@p2 = '' OR d.DO_CODE = @p2) ORDER BY d.ICD_LEVEL", ptNo, opnKey, doCode), "OPN_KEY", "ICD_LEVEL")
        End Function

        ''' <summary>With anyMapping, whether any procedure is mapped to these ICDs; else whether this procedure is.</summary>
        Public Function CheckIfProcMappedToICD(icdCodes As List(Of String), pdCode As String, anyMapping As Boolean) As Boolean
            If icdCodes Is Nothing OrElse icdCodes.Count = 0 Then Return False
            Dim names As String = String.Join(",", icdCodes.Select(Function(c, n) "@p" & (n + 1)))
            Dim args As New List(Of Object) From {pdCode}
            args.AddRange(icdCodes)
            Return Db.Query("SELECT 1 FROM ICDPROCMAP WHERE ICD_CODE IN (" & names & ")" & If(anyMapping, "", " AND PD_CODE = @p0"), args.ToArray()).Rows.Count > 0
        End Function
    End Class
End Namespace
