Imports System.Configuration
Imports Npgsql

''' <summary>Inserts the rows that a test needs into the database of App.config.</summary>
Public Module Db
    ''' <summary>A key that no other test run uses, so tests can share one database.</summary>
    Public Function NewKey(ByVal prefix As String) As String
        Return prefix & Guid.NewGuid().ToString("N").Substring(0, 12)
    End Function

    ''' <summary>Runs a statement whose values are @p0, @p1 and so on.</summary>
    Public Sub Exec(ByVal sql As String, ByVal ParamArray values As Object())
        Using connection As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("EMR").ConnectionString)
            connection.Open()
            Using command As New NpgsqlCommand(sql, connection)
                For i As Integer = 0 To values.Length - 1
                    command.Parameters.AddWithValue("p" & i, If(values(i), DBNull.Value))
                Next
                command.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>A hospital and a doctor; returns their codes.</summary>
    Public Function AddHospitalAndDoctor(ByVal hospital As String, ByVal doctor As String, ByVal speciality As String) As String()
        Dim codes As String() = {NewKey("H"), NewKey("D")}
        Exec("INSERT INTO hospitals VALUES (@p0, @p1)", codes(0), hospital)
        Exec("INSERT INTO doctors VALUES (@p0, @p1, 'Dr.', @p2)", codes(1), doctor, speciality)
        Return codes
    End Function

    Public Function AddPatient(ByVal name As String, ByVal sex As String, ByVal dob As Date) As String
        Dim ptNo As String = NewKey("P")
        Exec("INSERT INTO patients VALUES (@p0, @p1, @p2, @p3)", ptNo, name, sex, dob)
        Return ptNo
    End Function

    ''' <summary>An admission with entries on 1 and 3 April 2026; returns its number.</summary>
    Public Function AddAdmission(ByVal ptNo As String, ByVal codes As String()) As String
        Dim ipNo As String = NewKey("I")
        Exec("INSERT INTO ip_admissions VALUES (@p0, @p1, @p2, @p3)", ipNo, ptNo, codes(0), codes(1))
        Exec("INSERT INTO ip_nurse_assessments (ip_no, ipd_entdate) VALUES (@p0, '2026-04-01 08:00'), (@p0, '2026-04-03 09:00')", ipNo)
        Return ipNo
    End Function
End Module
