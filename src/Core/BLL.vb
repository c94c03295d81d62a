Imports Npgsql
Imports Cylaza.Mediware.CAS.Domain

Namespace Cylaza.Mediware.CAS.Core
    ' Parameters that callers pass as empty strings keep their place; an empty or missing value
    ' means no filter.

    Public Class PatientBLL
        ''' <summary>The patient's name, sex and age in whole years today.</summary>
        Public Function GetPatientById(ByVal ptNo As String, ByVal unused1 As String, ByVal unused2 As String, ByVal unused3 As String, ByVal unused4 As String) As DataTable
            ' A null number is sent as an empty string. age(current_date, ptc_dob) gives an
            ' interval, and date_part takes its year part, so only completed years count: someone
            ' one day before their 40th birthday gets 39.
            Return ClassDbFunctions.GetDataTable(
                "SELECT ptc_ptname, ptc_sex, date_part('year', age(current_date, ptc_dob))::int AS ptage " &
                "FROM patients WHERE pt_no = @ptNo",
                New NpgsqlParameter("ptNo", If(ptNo, "")))
        End Function
    End Class

    Public Class DoctorBLL
        ''' <summary>The doctors whose columns match every condition of the criteria.</summary>
        Public Function Retrieve(ByVal cr As Criteria) As List(Of DoctorDto)
            ' Starting from "WHERE true" lets every condition begin with AND; with no conditions,
            ' every doctor is returned.
            Dim sql As String = "SELECT docname FROM doctors WHERE true"
            Dim parameters As New List(Of NpgsqlParameter)
            For Each condition As Tuple(Of String, String, Object) In cr.Conditions
                ' Only the value is a parameter; the column and operator text go into the SQL as
                ' given. parameters.Count is read before the Add call, so the names line up: two
                ' conditions give "AND c1 op @p0 AND c2 op @p1".
                sql = sql & " AND " & condition.Item1 & " " & condition.Item2 & " @p" & parameters.Count
                parameters.Add(New NpgsqlParameter("p" & parameters.Count, condition.Item3))
            Next
            Dim doctors As New List(Of DoctorDto)
            ' Rows are ordered by docode, although only docname is copied into each DoctorDto.
            For Each row As DataRow In ClassDbFunctions.GetDataTable(sql & " ORDER BY docode", parameters.ToArray()).Rows
                doctors.Add(New DoctorDto With {.DocName = row("docname").ToString()})
            Next
            Return doctors
        End Function
    End Class

    Public Class VitalsBLL
        ''' <summary>The patient's outpatient nurse visits, newest first.</summary>
        Public Function GetNursesVisitDate(ByVal ptNo As String, ByVal unused As String, ByVal doCode As String) As DataTable
            ' An empty or null doCode turns off the doctor filter. The left joins keep visits with
            ' no matching hospital or doctor, leaving those columns null. Visits on the same date
            ' are ordered by slno, descending.
            Return ClassDbFunctions.GetDataTable(
                "SELECT v.visit_date AS visitdate, v.slno, v.mh_code AS mhcode, h.mhc_desc, v.do_code, " &
                "d.docname AS doc_name, d.salutation AS salutalieas, d.speciality " &
                "FROM op_nurse_visits v LEFT JOIN hospitals h ON h.mh_code = v.mh_code " &
                "LEFT JOIN doctors d ON d.docode = v.do_code " &
                "WHERE v.pt_no = @ptNo AND (@doCode = '' OR v.do_code = @doCode) " &
                "ORDER BY v.visit_date DESC, v.slno DESC",
                New NpgsqlParameter("ptNo", If(ptNo, "")), New NpgsqlParameter("doCode", If(doCode, "")))
        End Function
    End Class

    Public Class NurseStationBLL
        ''' <summary>The nurse assessment entries of one admission, newest first.</summary>
        Public Function GetIpNursesAssesmentDate(ByVal ipNo As String, ByVal doCode As String, ByVal ptNo As String) As DataTable
            ' The inner join drops entries that have no admission row. ptNo and doCode are
            ' optional filters, but ipNo always filters, so a null or empty ipNo matches only
            ' entries stored with an empty ip_no.
            Return ClassDbFunctions.GetDataTable(
                "SELECT a.ip_no, e.ipd_entdate, a.mh_code, h.mhc_desc, a.do_code, " &
                "d.salutation AS salali, d.docname AS admitdname, d.speciality " &
                "FROM ip_nurse_assessments e JOIN ip_admissions a ON a.ip_no = e.ip_no " &
                "LEFT JOIN hospitals h ON h.mh_code = a.mh_code LEFT JOIN doctors d ON d.docode = a.do_code " &
                "WHERE e.ip_no = @ipNo AND (@ptNo = '' OR a.pt_no = @ptNo) AND (@doCode = '' OR a.do_code = @doCode) " &
                "ORDER BY e.ipd_entdate DESC, e.id DESC",
                New NpgsqlParameter("ipNo", If(ipNo, "")), New NpgsqlParameter("ptNo", If(ptNo, "")),
                New NpgsqlParameter("doCode", If(doCode, "")))
        End Function
    End Class

    Public Class CareDeskSettingsBLL
        ''' <summary>The hospital's stored care desk settings; without a row, ShowSignificantData is False.</summary>
        Public Function GetCareDeskSettings(ByVal hoCode As String) As CareDeskSettingsDto
            Dim settings As New CareDeskSettingsDto
            Dim table As DataTable = ClassDbFunctions.GetDataTable(
                "SELECT show_significant_data FROM care_desk_settings WHERE ho_code = @hoCode",
                New NpgsqlParameter("hoCode", If(hoCode, "")))
            ' If several rows share the hospital code, only the first one returned is used.
            If table.Rows.Count > 0 Then settings.ShowSignificantData = CBool(table.Rows(0)("show_significant_data"))
            Return settings
        End Function
    End Class
End Namespace
