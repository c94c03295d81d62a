Imports System.Configuration
Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions

''' <summary>The page's jobs, over HTTP against the page that scripts/start.sh serves.</summary>
Public Class PageTests
    ''' <summary>
    ''' Root of the site that serves both the page and the sign-in handler, read from App.config;
    ''' every URL in these tests is built on it.
    ''' </summary>
    Private Shared ReadOnly BaseUrl As String = ConfigurationManager.AppSettings("BaseUrl")

    ''' <summary>Signs in through the sign-in stand-in with the hospital code, then opens the page.</summary>
    Private Shared Function Open(ByVal query As String, Optional ByVal hoCode As String = "H") As String
        ' A new cookie container per call gives each Open its own session, so the hocode that
        ' sign-in stores reaches only this request; redirects are followed by default, so the
        ' returned text is the page reached after sign-in.
        Using client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer})
            ' The page's query is escaped as one ReturnUrl value so its & and = are not read as
            ' sign-in parameters.
            Return client.GetStringAsync(BaseUrl & "/SignIn.ashx?hocode=" & hoCode & "&ReturnUrl=" & Uri.EscapeDataString("/EMR/NursesAssessment.aspx?" & query)).Result
        End Using
    End Function

    ''' <summary>The text of the element with this id, or its value attribute for an input.</summary>
    Private Shared Function Field(ByVal html As String, ByVal id As String) As String
        ' Matches the tag with this id, taking a value attribute inside it if there is one, else
        ' the text up to the next tag: for id="hdnMhCode" value="H1" it gives H1, for a span
        ' holding 04/03/2026 it gives that text, and with no match it gives an empty string.
        Dim m As Match = Regex.Match(html, "id=""" & id & """[^>]*?(value=""(?<v>[^""]*)""[^>]*)?>(?<t>[^<]*)<")
        Return If(m.Groups("v").Success, m.Groups("v").Value, m.Groups("t").Value)
    End Function

    Private Shared Function ListedDates(ByVal html As String) As String()
        ' Values are kept in document order, so assertions check both which dates are listed and
        ' their order.
        Return Regex.Matches(html, "data-visitdate='([^']*)'").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToArray()
    End Function

    <Fact>
    Public Sub OutpatientVisitsFillTheTopBarAndTheList()
        ' The quote and markup in the doctor's name show whether the list row HTML-encodes it.
        Dim older As String() = AddHospitalAndDoctor("City Clinic", "Anna O'Neil <b>", "ENT")
        Dim newer As String() = AddHospitalAndDoctor("Town Hospital", "Ben Roy", "Surgery")
        Dim ptNo As String = AddPatient("x", "F", #1/1/1980#)
        ' Two visits for this patient and a later one for another patient; the other patient's row
        ' must stay out, and the 4 March visit, being newest, must fill the top bar.
        Exec("INSERT INTO op_nurse_visits (pt_no, visit_date, mh_code, do_code) VALUES (@p0, '2026-01-02', @p1, @p2), (@p0, '2026-03-04', @p3, @p4), (@p5, '2026-05-05', @p1, @p2)",
             ptNo, older(0), older(1), newer(0), newer(1), AddPatient("y", "M", #1/1/1980#))

        Dim html As String = Open("pt_no=" & ptNo)
        ' Dates render day first, so 2026-03-04 shows as 04/03/2026.
        Assert.Equal("04/03/2026", Field(html, "spnDate"))
        Assert.Equal("Dr. Ben Roy, Surgery", Field(html, "spnDoctor"))
        Assert.Equal("Town Hospital", Field(html, "spnHospital"))
        Assert.Equal(newer(0), Field(html, "hdnMhCode"))
        Assert.Equal(newer(1), Field(html, "hdnSelDocode"))
        ' Newest first, and the other patient's 05/05/2026 visit is absent.
        Assert.Equal({"04/03/2026", "02/01/2026"}, ListedDates(html))
        Assert.Matches("<tr class='ClsSelectedDate'><td data-slno='\d+' data-Mhcode = '" & newer(0) & "'", html)
        ' Only the newest visit's row carries the selected class.
        Assert.Single(Regex.Matches(html, "ClsSelectedDate'").Cast(Of Match))
        ' The apostrophe becomes &#39; and the angle brackets &lt; and &gt;.
        Assert.Contains("<td>Dr. Anna O&#39;Neil &lt;b&gt;, ENT</td>", html)

        ' A DoCode parameter narrows the list to that doctor's visits.
        Assert.Equal({"02/01/2026"}, ListedDates(Open("pt_no=" & ptNo & "&DoCode=" & older(1))))

        Dim undated As String = AddPatient("x", "F", #1/1/1980#)
        Exec("INSERT INTO op_nurse_visits (pt_no, visit_date) VALUES (@p0, NULL), (@p0, '2026-01-02')", undated)
        ' A visit with no date is listed with an empty date, ahead of the dated one.
        Assert.Equal({"", "02/01/2026"}, ListedDates(Open("pt_no=" & undated)))
    End Sub

    <Fact>
    Public Sub InpatientAssessmentsAreListedForNurseStation()
        Dim codes As String() = AddHospitalAndDoctor("Ward Hospital", "Cara Das", "Medicine")
        Dim ptNo As String = AddPatient("x", "F", #1/1/1980#)
        Dim ipNo As String = AddAdmission(ptNo, codes)
        ' An outpatient visit as well, to show which list the NS entry chooses.
        Exec("INSERT INTO op_nurse_visits (pt_no, visit_date) VALUES (@p0, '2026-06-01')", ptNo)

        ' With EntryFrom=NS and an IpNo, the list comes from the admission's assessments instead
        ' of outpatient visits.
        Dim html As String = Open("pt_no=" & ptNo & "&EntryFrom=NS&IpNo=" & ipNo)
        Assert.Contains(">Assessment Date</td>", html)
        Assert.Equal({"03/04/2026", "01/04/2026"}, ListedDates(html))
        Assert.Equal("Dr. Cara Das, Medicine", Field(html, "spnDoctor"))
        ' Doctor and hospital come from the admission row that AddAdmission inserted.
        Assert.Equal(codes(0), Field(html, "hdnMhCode"))
        ' An empty IpNo falls back to the outpatient visit.
        Assert.Equal({"01/06/2026"}, ListedDates(Open("pt_no=" & ptNo & "&EntryFrom=NS&IpNo=")))

        Exec("INSERT INTO ip_nurse_assessments (ip_no, ipd_entdate) VALUES (@p0, NULL)", ipNo)
        ' An assessment without a date is listed first with an empty date.
        Assert.Equal({"", "03/04/2026", "01/04/2026"}, ListedDates(Open("pt_no=" & ptNo & "&EntryFrom=NS&IpNo=" & ipNo)))
    End Sub

    <Fact>
    Public Sub NoVisitsLeaveOutTheTopBar()
        Dim html As String = Open("pt_no=" & AddPatient("x", "F", #1/1/1980#))
        Assert.Contains("</html>", html)
        ' A patient with no visits still gets a complete page, only without the top bar.
        Assert.DoesNotContain("id=""topbar""", html)
    End Sub

    <Fact>
    Public Sub PatientPanelShowsThePatient()
        Dim codes As String() = AddHospitalAndDoctor("x", "Dev Nair", "ENT")
        Dim ptNo As String = AddPatient("MARIA JOSE", "F", Date.Today.AddYears(-42))
        ' Callfrom=PS adds the patient panel, and DoCode picks the doctor it names.
        Dim html As String = Open("pt_no=" & ptNo & "&Callfrom=PS&DoCode=" & codes(1))
        Assert.Contains("id=""DivRightCloseButton""", html)
        Assert.Equal(ptNo, Field(html, "lblPatientNo"))
        ' The upper-case stored name is shown in title case.
        Assert.Equal("Maria Jose", Field(html, "lblPatName"))
        ' Sex F shows as Female, followed by the age in whole years.
        Assert.Equal("Female/42", Field(html, "lblAgeGender"))
        Assert.Equal("Dev Nair", Field(html, "lblDocName"))

        ' Without Callfrom=PS neither the panel nor its close button is rendered.
        Dim withoutPanel As String = Open("pt_no=" & ptNo)
        Assert.DoesNotContain("id=""divpatdetails""", withoutPanel)
        Assert.DoesNotContain("id=""DivRightCloseButton""", withoutPanel)
    End Sub

    <Fact>
    Public Sub CareDeskFlagFollowsTheSignedInHospital()
        ' Two hospital codes, one with the flag on and one off, each signed in through Open's
        ' second argument.
        Dim shown As String = NewKey("O"), hidden As String = NewKey("O")
        Exec("INSERT INTO care_desk_settings VALUES (@p0, true), (@p1, false)", shown, hidden)
        Dim ptNo As String = AddPatient("x", "F", #1/1/1980#)
        ' The hidden field holds Y or N according to the signed-in hospital's row.
        Assert.Equal("Y", Field(Open("pt_no=" & ptNo & "&EntryFrom=CD", shown), "hdnShowSignificantData"))
        Assert.Equal("N", Field(Open("pt_no=" & ptNo & "&EntryFrom=CD", hidden), "hdnShowSignificantData"))
    End Sub

    <Fact>
    Public Sub WithoutSessionTheRequestGoesToSignIn()
        Dim ptNo As String = AddPatient("x", "F", #1/1/1980#)
        Exec("INSERT INTO op_nurse_visits (pt_no, visit_date) VALUES (@p0, '2026-06-01')", ptNo)
        ' Without a cookie container or automatic redirects, the request carries no session and
        ' the 302 itself can be inspected.
        Using client As New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False})
            Dim response As HttpResponseMessage = client.GetAsync(BaseUrl & "/EMR/NursesAssessment.aspx?pt_no=" & ptNo).Result
            Assert.Equal(HttpStatusCode.Found, response.StatusCode)
            Assert.StartsWith("/SignIn.ashx?ReturnUrl=", response.Headers.Location.OriginalString)
            ' The redirect body must carry none of the patient's visit dates.
            Assert.DoesNotContain("01/06/2026", response.Content.ReadAsStringAsync().Result)
        End Using
    End Sub

    <Fact>
    Public Sub FailureIsLoggedAndThePageStillRenders()
        Dim ptNo As String = AddPatient("x", "F", #1/1/1980#)
        ' The assertions below expect this stored date to make loading the visits fail.
        Exec("INSERT INTO op_nurse_visits (pt_no, visit_date) VALUES (@p0, 'infinity')", ptNo)
        ' Despite the failure, the page still ends with its closing html tag.
        Assert.EndsWith("</html>" & vbCrLf, Open("pt_no=" & ptNo))
        ' The log is looked up under the LogFile setting, relative to the test run's base
        ' directory.
        Dim log As String = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, ConfigurationManager.AppSettings("LogFile")))
        Assert.Contains("Method : LoadPreviousVisits , Exception: ", log)
        ' The entry names the failing method and carries the request's query, which identifies the
        ' patient.
        Assert.Contains("pt_no=" & ptNo, log)
    End Sub

    <Fact>
    Public Sub PageIsAWholeDocumentWithEncodedRequestValuesInAValidScript()
        ' The EntryFrom value holds an apostrophe and a double quote to show how request values
        ' reach the inline script.
        Dim html As String = Open("pt_no=" & AddPatient("x", "F", #1/1/1980#) & "&EntryFrom=" & Uri.EscapeDataString("a'b""c"))
        Assert.StartsWith("<!DOCTYPE html>", html)
        Assert.Contains("&EntryFrom="" + 'a\u0027b\""c';", html)
        Assert.DoesNotContain("a'b", html)

        Dim script As String = Path.GetTempFileName() & ".js"
        File.WriteAllText(script, Regex.Match(html, "<script type=""text/javascript"">(.*?)</script>", RegexOptions.Singleline).Groups(1).Value)
        ' The inline script is saved to a temporary file, and node --check only parses it, so exit
        ' code 0 means the syntax is valid.
        Using node As Process = Process.Start(New ProcessStartInfo("node", "--check " & script) With {.UseShellExecute = False})
            node.WaitForExit()
            Assert.Equal(0, node.ExitCode)
        End Using
        Using client As New HttpClient()
            ' The site must also serve the jQuery file at this path.
            Assert.Contains("jQuery", client.GetStringAsync(BaseUrl & "/Scripts/jquery-1.10.2.min.js").Result)
        End Using
    End Sub
End Class
