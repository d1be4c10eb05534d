Namespace Cylaza.Mediware.CAS.Domain
    Public Class SettingsBLL
        Public Function GetHospitalSettings() As HospitalSettingsDto
            ' HO_CODE = @p0 evaluates to 1 for the current hospital's row, so DESC puts that row
            ' first. With no such row, whichever row comes first is used.
            Dim dt As DataTable = Db.Query("SELECT * FROM HOSPITALSETTINGS ORDER BY HO_CODE = @p0 DESC LIMIT 1", Db.HoCode())
            Dim dto As New HospitalSettingsDto
            ' With no settings row at all, the dto keeps its defaults.
            If dt.Rows.Count > 0 Then
                Dim r As DataRow = dt.Rows(0)
                dto.HospitalDecimal = CInt(r("HOSPITALDECIMAL"))
                dto.EnableEauth = r("ENABLEEAUTH").ToString()
                ' Only this hospital flag is turned into a Boolean; the others stay as text for
                ' callers to compare.
                dto.EnableInvgstRequest = r("ENABLEINVGSTREQUEST").ToString() = "Y"
                dto.HideInvgstPrescRates = r("HIDEINVGSTPRESCRATES").ToString()
            End If
            Return dto
        End Function

        Public Function GetDoctorSettings(doCode As String) As DoctorSettingsDto
            Dim dt As DataTable = Db.Query("SELECT * FROM DOCTOR WHERE DO_CODE = @p0", doCode)
            Dim dto As New DoctorSettingsDto
            ' An unknown doctor leaves every setting at its default.
            If dt.Rows.Count > 0 Then
                Dim r As DataRow = dt.Rows(0)
                ' Flags compared with Y become Booleans, so NULL or any other text is False. The
                ' remaining fields are passed on as stored text, with NULL read as "".
                dto.ShowAllInvgst = r("SHOWALLINVGST").ToString() = "Y"
                dto.ShowProcViaICD = r("SHOWPROCVIAICD").ToString() = "Y"
                dto.EnableProcRateEditing = r("ENABLEPROCRATEEDITING").ToString() = "Y"
                dto.LoadDeptWisePrcdAndMedc = r("LOADDEPTWISE").ToString() = "Y"
                dto.ToothNoInvgst = r("TOOTHNOINVGST").ToString()
                dto.DoctorDiagMandatory = r("DOCTORDIAGMANDATORY").ToString()
                dto.OtherDiagMandatory = r("OTHERDIAGMANDATORY").ToString()
                dto.ExternalLabRequest = r("EXTERNALLABREQUEST").ToString()
                dto.ShowLabResultsInRightPanel = r("SHOWLABRESULTS").ToString()
                dto.ShowVitalsInRightPanel = r("SHOWVITALS").ToString()
                dto.ShowSecondaryDesc = r("SHOWSECONDARYDESC").ToString()
                dto.PrevInvgstAlert = r("PREVINVGSTALERT").ToString()
                dto.ClaimFormAttach = r("CLAIMFORMATTACH").ToString()
            End If
            Return dto
        End Function

        Public Function GetEClaimSettings() As DataTable
            ' Returns every PARAMID with its value, from the same table CheckInvestgationBlock
            ' reads INVGSTBLOCK from.
            Return Db.Query("SELECT PARAMID, PARAMVALUE FROM ECLAIMSETTINGS")
        End Function
    End Class
End Namespace
