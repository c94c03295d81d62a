Imports Cylaza.Mediware.CAS.Core

''' <summary>Rules of the data layer that the page tests don't reach.</summary>
Public Class DataLayerTests
    <Fact>
    Public Sub InpatientAssessmentsFilterByPatientAndDoctorWhenGiven()
        Dim codes As String() = AddHospitalAndDoctor("x", "Cara Das", "Medicine")
        Dim ptNo As String = AddPatient("x", "F", #1/1/1980#)
        Dim ipNo As String = AddAdmission(ptNo, codes)

        ' With the patient number given and no doctor code, both assessments that AddAdmission
        ' inserts come back, so Nothing for the doctor filters nothing.
        Assert.Equal(2, New NurseStationBLL().GetIpNursesAssesmentDate(ipNo, Nothing, ptNo).Rows.Count)
        ' The admission's own doctor code with an empty patient number also returns both rows.
        Assert.Equal(2, New NurseStationBLL().GetIpNursesAssesmentDate(ipNo, codes(1), "").Rows.Count)
        ' A doctor key no admission uses returns no rows, so a non-empty doctor code does filter.
        Assert.Equal(0, New NurseStationBLL().GetIpNursesAssesmentDate(ipNo, NewKey("D"), ptNo).Rows.Count)
        ' An unknown patient number returns no rows.
        Assert.Equal(0, New NurseStationBLL().GetIpNursesAssesmentDate(ipNo, "", NewKey("P")).Rows.Count)
    End Sub

    <Fact>
    Public Sub AgeIsInWholeYearsToday()
        ' The birth date is 42 years back plus one day, so that birthday is still ahead and the
        ' age is 41; a birthday falling today already counts, giving 42.
        Dim birthdayTomorrow As String = AddPatient("x", "F", Date.Today.AddYears(-42).AddDays(1))
        Dim birthdayToday As String = AddPatient("y", "M", Date.Today.AddYears(-42))
        Assert.Equal(41, New PatientBLL().GetPatientById(birthdayTomorrow, "", "", "", "").Rows(0)("PtAge"))
        Assert.Equal(42, New PatientBLL().GetPatientById(birthdayToday, "", "", "", "").Rows(0)("PtAge"))
    End Sub
End Class
