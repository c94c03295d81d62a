Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain

Public Class DataLayerTests
    Private Shared Function Dates(ByVal table As DataTable, ByVal column As String) As String()
        Return table.Rows.Cast(Of DataRow)().Select(Function(r) CDate(r(column)).ToString("yyyy-MM-dd")).ToArray()
    End Function

    <Fact>
    Public Sub OutpatientVisitsAreThePatientsNewestFirstAndFilterByDoctor()
        Dim first As String() = AddHospitalAndDoctor("City Clinic", "Anna Rao", "ENT")
        Dim second As String() = AddHospitalAndDoctor("Town Hospital", "Ben Roy", "Surgery")
        Dim ptNo As String = AddPatient("x", "F", #1/1/1980#)
        Dim other As String = AddPatient("y", "M", #1/1/1980#)
        Exec("INSERT INTO op_nurse_visits (pt_no, visit_date, mh_code, do_code) VALUES (@p0, '2026-01-02', @p1, @p2), (@p0, '2026-03-04', @p3, @p4), (@p0, '2026-02-01', @p1, @p2), (@p5, '2026-05-05', @p1, @p2)",
             ptNo, first(0), first(1), second(0), second(1), other)

        Dim all As DataTable = New VitalsBLL().GetNursesVisitDate(ptNo, "", Nothing)
        Assert.Equal({"2026-03-04", "2026-02-01", "2026-01-02"}, Dates(all, "visitDate"))
        Assert.Equal("Town Hospital", all.Rows(0)("MHC_DESC"))
        Assert.Equal("Dr. Ben Roy, Surgery", all.Rows(0)("SalutAlieas") & " " & all.Rows(0)("DOC_NAME") & ", " & all.Rows(0)("Speciality"))
        Assert.Equal(3, New VitalsBLL().GetNursesVisitDate(ptNo, "", "").Rows.Count)
        Assert.Equal({"2026-02-01", "2026-01-02"}, Dates(New VitalsBLL().GetNursesVisitDate(ptNo, "", first(1)), "visitDate"))
    End Sub

    <Fact>
    Public Sub InpatientAssessmentsAreTheAdmissionsNewestFirst()
        Dim codes As String() = AddHospitalAndDoctor("Ward Hospital", "Cara Das", "Medicine")
        Dim ptNo As String = AddPatient("x", "F", #1/1/1980#)
        Dim ipNo As String = NewKey("I"), otherIp As String = NewKey("I")
        Exec("INSERT INTO ip_admissions VALUES (@p0, @p2, @p3, @p4), (@p1, @p2, @p3, @p4)", ipNo, otherIp, ptNo, codes(0), codes(1))
        Exec("INSERT INTO ip_nurse_assessments (ip_no, ipd_entdate) VALUES (@p0, '2026-04-01 08:00'), (@p0, '2026-04-03 09:00'), (@p0, '2026-04-02 10:00'), (@p1, '2026-04-05 10:00')", ipNo, otherIp)

        Dim entries As DataTable = New NurseStationBLL().GetIpNursesAssesmentDate(ipNo, Nothing, ptNo)
        Assert.Equal({"2026-04-03", "2026-04-02", "2026-04-01"}, Dates(entries, "ipd_entdate"))
        Assert.Equal(codes(0), entries.Rows(0)("Mh_code"))
        Assert.Equal("Cara Das", entries.Rows(0)("admitdname"))
        Assert.Equal(3, New NurseStationBLL().GetIpNursesAssesmentDate(ipNo, codes(1), "").Rows.Count)
        Assert.Equal(0, New NurseStationBLL().GetIpNursesAssesmentDate(ipNo, NewKey("D"), ptNo).Rows.Count)
        Assert.Equal(0, New NurseStationBLL().GetIpNursesAssesmentDate(ipNo, "", NewKey("P")).Rows.Count)
    End Sub

    <Fact>
    Public Sub AgeIsInWholeYearsToday()
        Dim birthdayTomorrow As String = AddPatient("x", "F", Date.Today.AddYears(-42).AddDays(1))
        Dim birthdayToday As String = AddPatient("y", "M", Date.Today.AddYears(-42))
        Assert.Equal(41, New PatientBLL().GetPatientById(birthdayTomorrow, "", "", "", "").Rows(0)("PtAge"))
        Assert.Equal(42, New PatientBLL().GetPatientById(birthdayToday, "", "", "", "").Rows(0)("PtAge"))
    End Sub

    <Fact>
    Public Sub DoctorsAreRetrievedByCriteria()
        Dim first As String() = AddHospitalAndDoctor("x", "Dev Nair", "ENT")
        AddHospitalAndDoctor("y", "Eva Pal", "ENT")
        Dim cr As New Criteria
        cr.Add("DoCode", "=", first(1), "")
        Dim doctors As List(Of DoctorDto) = New DoctorBLL().Retrieve(cr)
        Assert.Equal({"Dev Nair"}, doctors.Select(Function(d) d.DocName).ToArray())
    End Sub

    <Fact>
    Public Sub CareDeskSettingIsTheHospitalsStoredValue()
        Dim shown As String = NewKey("O"), hidden As String = NewKey("O")
        Exec("INSERT INTO care_desk_settings VALUES (@p0, true), (@p1, false)", shown, hidden)
        Assert.True(New CareDeskSettingsBLL().GetCareDeskSettings(shown).ShowSignificantData)
        Assert.False(New CareDeskSettingsBLL().GetCareDeskSettings(hidden).ShowSignificantData)
        Assert.False(New CareDeskSettingsBLL().GetCareDeskSettings(NewKey("O")).ShowSignificantData)
    End Sub
End Class
