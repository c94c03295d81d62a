' Fills a nurses' assessment page on its first load only. It builds an HTML table of earlier
' assessment or visit dates into divViewVisitDates, and it fills the header spans from that
' table's first row. Query-string values drive every branch: IpNo with EntryFrom=NS selects
' inpatient assessment dates, and any other combination selects outpatient visit dates.
' Callfrom=PS shows a patient details panel, and EntryFrom=CD loads a care desk flag into a hidden
' field. Enc HTML-encodes database values before they are joined into markup, RunScript queues
' jQuery snippets for the browser, and exceptions in the two loaders are logged and swallowed.
Imports System
Imports System.Linq
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core

Partial Class EMR_NursesAssessment
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' All loading happens only on the first request; on postbacks the controls keep their
        ' view-state values and nothing is queried again.
        If IsPostBack = False Then
            Dim genfun As New GenFunction

            genfun.CheckSession()

            ' The visit list loads before and apart from the patient panel; an empty result or an
            ' exception inside it ends only that method, so patient details still load.
            Call Me.LoadPreviousVisits()

            Dim dtPatient As New DataTable
            Dim docBLL As New DoctorBLL
            Dim docDTO As New DoctorDto
            Dim objPatientBll As New PatientBLL
            Dim cr As New Criteria

            ' Only Callfrom=PS shows the close button and the details panel; any other value, or
            ' none, hides both.
            If Request("Callfrom") = "PS" Then
                DivRightCloseButton.Visible = True
                dtPatient = objPatientBll.GetPatientById(Request.Item("pt_no"), "", "", "", "")

                ' With no matching patient row the labels stay blank, yet divpatdetails is still
                ' made visible below.
                If dtPatient.Rows.Count > 0 Then
                    Dim itm As DataRow = dtPatient.Rows.Item(0)

                    lblPatientNo.InnerText = IIf(Not IsNothing(Request("pt_no")), Request("pt_no"), "")
                    lblPatName.InnerText = StrConv(itm("PTC_PTNAME"), VbStrConv.ProperCase)

                    ' Maps single-letter sex codes to words, and any other non-null code shows
                    ' "Other"; for example, code F with PtAge 34 gives "Female/34". A null code
                    ' leaves the label untouched.
                    If Not IsDBNull(itm("PTC_SEX")) Then

                        Dim Gender As String = ""
                        If itm("PTC_SEX") = "F" Then
                            Gender = "Female"
                        ElseIf itm("PTC_SEX") = "M" Then
                            Gender = "Male"
                        ElseIf itm("PTC_SEX") = "T" Then
                            Gender = "Transgender"
                        Else
                            Gender = "Other"
                        End If

                        lblAgeGender.InnerText = Gender + "/" + itm("PtAge").ToString
                    End If

                    ' VB string comparison treats a missing DoCode like an empty one, so both skip
                    ' the doctor lookup.
                    If (Request.Item("DoCode") <> "") Then
                        cr.Add("DoCode", "=", Request.Item("DoCode").Trim, "")
                        ' Takes the first doctor that Retrieve returns for the code.
                        docDTO = docBLL.Retrieve(cr)(0)
                        lblDocName.InnerText = docDTO.DocName.ToString
                    End If
                End If

                divpatdetails.Visible = True

            Else
                DivRightCloseButton.Visible = False
                divpatdetails.Visible = False
            End If


            ' Runs only for EntryFrom=CD, independent of the Callfrom branch above.
            If Request("EntryFrom") = "CD" Then
                Call CallFromCareDeskSettings()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Both branches follow the same steps over differently named columns: hide the top bar when
    ''' there are no rows, fill the header spans from row 0, then build one table row per record.
    ''' </summary>
    Private Sub LoadPreviousVisits()
        Dim cldbfunction As New ClassDbFunctions
        Dim objVitalsBll As New VitalsBLL
        Dim objNurseStationBll As New NurseStationBLL

        Dim IpnursesAssesmentDates As New DataTable
        Dim nursesAssesmentdates As New DataTable


        Try
            Dim strDateHTML As String = ""

            ' The inpatient source is used only when IpNo is non-empty and EntryFrom is NS; every
            ' other request, including NS without IpNo, falls to the outpatient visit query.
            If Not IsNothing(Request("IpNo")) And Request("IpNo") <> "" And Request("EntryFrom") = "NS" Then
                IpnursesAssesmentDates = objNurseStationBll.GetIpNursesAssesmentDate(Request("IpNo"), Request("DoCode"), Request.Item("pt_no"))
                ' An empty result hides topbar on the server and again through client script, then
                ' exits before divViewVisitDates is assigned, so it keeps its markup content. A
                ' Nothing table matches neither branch, and the div is then set to an empty
                ' string.
                If IpnursesAssesmentDates IsNot Nothing AndAlso IpnursesAssesmentDates.Rows.Count = 0 Then
                    topbar.Visible = False
                    Call RunScript(" $('#topbar').hide(); ", True)
                    Exit Sub
                ElseIf IpnursesAssesmentDates IsNot Nothing AndAlso IpnursesAssesmentDates.Rows.Count > 0 Then
                    Dim ipnursestationdate As String = ""
                    ' A null entry date leaves ipnursestationdate empty, so spnDate shows nothing
                    ' rather than a default date.
                    If Not IsDBNull(IpnursesAssesmentDates.Rows(0)("ipd_entdate")) Then
                        ipnursestationdate = cldbfunction.GetDateString(CDate(IpnursesAssesmentDates.Rows(0)("ipd_entdate")), "dd/MM/yyyy")
                    End If

                    spnDate.InnerText = IIf(Not IsDBNull(IpnursesAssesmentDates.Rows(0)("ipd_entdate")), ipnursestationdate, "")
                    If Not IsDBNull(IpnursesAssesmentDates.Rows(0)("MHC_DESC")) Then
                        spnHospital.InnerText = IpnursesAssesmentDates.Rows(0)("MHC_DESC")
                    Else
                        ' A null hospital hides the hospital heading instead of showing an empty
                        ' label.
                        SpnHospitalHead.Visible = False
                    End If

                    If Not IsDBNull(IpnursesAssesmentDates.Rows(0)("Mh_code")) Then
                        hdnMhCode.Value = IpnursesAssesmentDates.Rows(0)("Mh_code")
                    End If
                    If Not IsDBNull(IpnursesAssesmentDates.Rows(0)("do_code")) Then
                        hdnSelDocode.Value = IpnursesAssesmentDates.Rows(0)("do_code")
                    End If
                    ' The doctor line is salutation, name, and then ", Speciality" only when
                    ' speciality is not null.
                    spnDoctor.InnerText = IpnursesAssesmentDates.Rows(0)("salali") & " " & IpnursesAssesmentDates.Rows(0)("admitdname")
                    If Not IsDBNull(IpnursesAssesmentDates.Rows(0)("Speciality")) Then
                        spnDoctor.InnerText = spnDoctor.InnerText & ", " & IpnursesAssesmentDates.Rows(0)("Speciality")
                    End If

                    ' The table has a header row, then one row per record with three visible cells
                    ' and three hidden cells. The hidden cells carry doctor code, hospital name
                    ' and hospital code in inputs for client script to read.
                    strDateHTML = "<table  style='width:100%; border:none;' cellspacing='0' cellpadding='5'>"
                    strDateHTML = strDateHTML & "<tr style='background: rgb(88, 88, 88);color: White;' class='DatelistHead'>"
                    strDateHTML = strDateHTML & "<td style='border-bottom: 1px solid white;'>Assessment Date</td>"
                    strDateHTML = strDateHTML & "<td style='border-bottom: 1px solid white;'>Doctor Name</td>"
                    strDateHTML = strDateHTML & "<td style='border-bottom: 1px solid white;'>Hospital/Clinic</td>"
                    strDateHTML = strDateHTML & "</tr>"
                    For day As Integer = 0 To IpnursesAssesmentDates.Rows.Count - 1

                        Dim rowDate As String = ""
                        If Not IsDBNull(IpnursesAssesmentDates.Rows(day)("ipd_entdate")) Then
                            rowDate = cldbfunction.GetDateString(CDate(IpnursesAssesmentDates.Rows(day)("ipd_entdate")), "dd/MM/yyyy")
                        End If
                        ' Row 0 gets ClsSelectedDate, which matches the header spans, because
                        ' those are also filled from row 0.
                        If day = 0 Then
                            strDateHTML = strDateHTML & "<tr class='ClsSelectedDate'>"
                        Else
                            strDateHTML = strDateHTML & "<tr>"
                        End If
                        ' In this branch data-slno carries ip_no, while the outpatient branch puts
                        ' Slno under the same attribute. The date cell also embeds the formatted
                        ' date in a hidden input.
                        strDateHTML = strDateHTML & "<td data-slno='" & Enc(IpnursesAssesmentDates.Rows(day)("ip_no")) & "' data-Mhcode = '" & Enc(IpnursesAssesmentDates.Rows(day)("Mh_code")) & "' data-visitdate='" & rowDate & "'>" & rowDate & "<input type='hidden' id='hdnEntryDate' value='" & Enc(rowDate) & "'/> </td>"
                        strDateHTML = strDateHTML & "<td>" & Enc(IpnursesAssesmentDates.Rows(day)("salali")) & " " & Enc(IpnursesAssesmentDates.Rows(day)("admitdname")) & ", " & Enc(IpnursesAssesmentDates.Rows(day)("Speciality")) & "</td>"
                        strDateHTML = strDateHTML & "<td>" & Enc(IpnursesAssesmentDates.Rows(day)("MHC_DESC")) & "</td>"
                        strDateHTML = strDateHTML & "<td style='display:none;'> <input type='hidden' id='hdnDocCode' value='" & Enc(IpnursesAssesmentDates.Rows(day)("DO_CODE")) & "' > </td>"
                        strDateHTML = strDateHTML & "<td style='display:none;'> <input type='hidden' id='hdnHosp' value='" & Enc(IpnursesAssesmentDates.Rows(day)("MHC_DESC")) & "' > </td>"
                        strDateHTML = strDateHTML & "<td style='display:none;'> <input type='hidden' id='hdnHospCode' value='" & Enc(IpnursesAssesmentDates.Rows(day)("Mh_code")) & "' > </td>"
                        strDateHTML = strDateHTML & "</tr>"

                    Next
                    strDateHTML = strDateHTML & "</table>"
                End If
            Else
                ' The outpatient query takes pt_no and DoCode with an empty middle argument.
                nursesAssesmentdates = objVitalsBll.GetNursesVisitDate(Request.Item("pt_no"), "", Request.Item("DoCode"))
                If nursesAssesmentdates IsNot Nothing AndAlso nursesAssesmentdates.Rows.Count = 0 Then
                    topbar.Visible = False
                    Call RunScript(" $('#topbar').hide(); ", True)
                    Exit Sub

                ElseIf nursesAssesmentdates IsNot Nothing AndAlso nursesAssesmentdates.Rows.Count > 0 Then
                    Dim opvisitdate As String = ""
                    If Not IsDBNull(nursesAssesmentdates.Rows(0)("visitDate")) Then
                        opvisitdate = cldbfunction.GetDateString(CDate(nursesAssesmentdates.Rows(0)("visitDate")), "dd/MM/yyyy")
                    End If

                    spnDate.InnerText = IIf(Not IsDBNull(nursesAssesmentdates.Rows(0)("visitDate")), opvisitdate, "")
                    If Not IsDBNull(nursesAssesmentdates.Rows(0)("MHC_DESC")) Then
                        spnHospital.InnerText = nursesAssesmentdates.Rows(0)("MHC_DESC")
                    Else
                        SpnHospitalHead.Visible = False
                    End If

                    ' Outpatient column names differ from the inpatient ones (Mhcode, Do_Code,
                    ' SalutAlieas, DOC_NAME, visitDate), so the two branches cannot share one loop
                    ' without mapping names.
                    If Not IsDBNull(nursesAssesmentdates.Rows(0)("Mhcode")) Then
                        hdnMhCode.Value = nursesAssesmentdates.Rows(0)("Mhcode")
                    End If
                    If Not IsDBNull(nursesAssesmentdates.Rows(0)("Do_Code")) Then
                        hdnSelDocode.Value = nursesAssesmentdates.Rows(0)("Do_Code")
                    End If
                    spnDoctor.InnerText = nursesAssesmentdates.Rows(0)("SalutAlieas") & " " & nursesAssesmentdates.Rows(0)("DOC_NAME")
                    If Not IsDBNull(nursesAssesmentdates.Rows(0)("Speciality")) Then
                        spnDoctor.InnerText = spnDoctor.InnerText & ", " & nursesAssesmentdates.Rows(0)("Speciality")
                    End If

                    strDateHTML = "<table  style='width:100%; border:none;' cellspacing='0' cellpadding='5'>"
                    strDateHTML = strDateHTML & "<tr style='background: rgb(88, 88, 88);color: White;' class='DatelistHead'>"
                    strDateHTML = strDateHTML & "<td style='border-bottom: 1px solid white;'>Visit Date</td>"
                    strDateHTML = strDateHTML & "<td style='border-bottom: 1px solid white;'>Doctor Name</td>"
                    strDateHTML = strDateHTML & "<td style='border-bottom: 1px solid white;'>Hospital/Clinic</td>"
                    strDateHTML = strDateHTML & "</tr>"
                    For day As Integer = 0 To nursesAssesmentdates.Rows.Count - 1

                        Dim rowDate As String = ""
                        If Not IsDBNull(nursesAssesmentdates.Rows(day)("visitDate")) Then
                            rowDate = cldbfunction.GetDateString(CDate(nursesAssesmentdates.Rows(day)("visitDate")), "dd/MM/yyyy")

                        End If
                        If day = 0 Then
                            strDateHTML = strDateHTML & "<tr class='ClsSelectedDate'>"
                        Else
                            strDateHTML = strDateHTML & "<tr>"
                        End If
                        ' The cell layout mirrors the inpatient branch cell for cell, so client
                        ' code reading data-visitdate, data-Mhcode or the hidden inputs works on
                        ' either list.
                        strDateHTML = strDateHTML & "<td data-slno='" & Enc(nursesAssesmentdates.Rows(day)("Slno")) & "' data-Mhcode = '" & Enc(nursesAssesmentdates.Rows(day)("Mhcode")) & "' data-visitdate='" & rowDate & "'>" & rowDate & "<input type='hidden' id='hdnEntryDate' value='" & Enc(rowDate) & "'/> </td>"
                        strDateHTML = strDateHTML & "<td>" & Enc(nursesAssesmentdates.Rows(day)("SalutAlieas")) & " " & Enc(nursesAssesmentdates.Rows(day)("DOC_NAME")) & ", " & Enc(nursesAssesmentdates.Rows(day)("Speciality")) & "</td>"
                        strDateHTML = strDateHTML & "<td>" & Enc(nursesAssesmentdates.Rows(day)("MHC_DESC")) & "</td>"
                        strDateHTML = strDateHTML & "<td style='display:none;'> <input type='hidden' id='hdnDocCode' value='" & Enc(nursesAssesmentdates.Rows(day)("DO_CODE")) & "' > </td>"
                        strDateHTML = strDateHTML & "<td style='display:none;'> <input type='hidden' id='hdnHosp' value='" & Enc(nursesAssesmentdates.Rows(day)("MHC_DESC")) & "' > </td>"
                        strDateHTML = strDateHTML & "<td style='display:none;'> <input type='hidden' id='hdnHospCode' value='" & Enc(nursesAssesmentdates.Rows(day)("Mhcode")) & "' > </td>"

                        strDateHTML = strDateHTML & "</tr>"
                    Next

                    strDateHTML = strDateHTML & "</table>"

                End If
            End If

            ' Reached only when rows exist or the table is Nothing; the early exits above skip
            ' this assignment.
            divViewVisitDates.InnerHtml = strDateHTML

        Catch ex As Exception
            ' The log entry records the method name, the message and the raw URL; the page then
            ' renders with whatever controls were already set.
            Dim genFun As New GenFunction
            genFun.AddToLogFile("Method : " & Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Convert.ToString turns Nothing and DBNull into an empty string before encoding, so null
    ''' columns render as blanks; for example "A&amp;B" becomes "A&amp;amp;B".
    ''' </summary>
    Private Function Enc(ByVal value As Object) As String
        Return HttpUtility.HtmlEncode(Convert.ToString(value))
    End Function

    Private Sub RunScript(ByVal Script As String, Optional ByVal addScriptTag As Boolean = False)
        ' Wrapping in $(document).ready makes the snippet wait until the DOM exists, so selectors
        ' such as #topbar find their element.
        If addScriptTag = True Then Script = "$(document).ready(function() {   " + Script + "});"
        ' The key joins a second-resolution timestamp with Rnd(1500), which returns the next
        ' random single in [0,1). Two blocks registered in the same second then get distinct keys,
        ' and the second is not dropped as a duplicate. The final True makes ScriptManager add the
        ' script tags.
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType, DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), Script, True)
    End Sub

    Private Sub CallFromCareDeskSettings()
        Dim genFun As New GenFunction
        Try
            Dim objCareDeskSettingsDto As New CareDeskSettingsDto
            Dim objCareDeskSettingsBll As New CareDeskSettingsBLL
            ' The settings are looked up by the hospital code held in session.
            objCareDeskSettingsDto = objCareDeskSettingsBll.GetCareDeskSettings(Session("hocode"))
            ' The flag is written as Y or N into a hidden field so client script can read it; on
            ' an exception the field keeps its markup default.
            If objCareDeskSettingsDto.ShowSignificantData = True Then
                hdnShowSignificantData.Value = "Y"
            Else
                hdnShowSignificantData.Value = "N"

            End If
        Catch ex As Exception
            genFun.AddToLogFile("Method : " & Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

End Class
