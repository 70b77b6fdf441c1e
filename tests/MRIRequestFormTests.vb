' Runs against the site that ./serve starts on 127.0.0.1:8080, on patients of its own.
Public Class MRIRequestFormTests
    Const Site As String = "http://127.0.0.1:8080"
    ''' <summary>
    ''' Each test instance gets its own patient number, "T" plus twelve hex digits, so rows written
    ''' by one test do not show up in another.
    ''' </summary>
    ReadOnly PtNo As String = "T" & Guid.NewGuid().ToString("N").Substring(0, 12)
    ''' <summary>
    ''' The cookie container keeps the session cookie. Once Open has signed in, later requests from
    ''' the same client count as signed in.
    ''' </summary>
    ReadOnly Client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer})

    Shared Function Sql(sQuery As String, ParamArray values() As Object) As Object
        Using con As New NpgsqlConnection("Host=127.0.0.1;Database=emr;Username=emr;Password=emr")
            con.Open()
            Dim cmd As New NpgsqlCommand(sQuery, con)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("p" & i, values(i))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ' Opens the form for this patient with doctor D1 and visit V1, signing in on the way where the site asks.
    Function Open() As String
        Dim response As HttpResponseMessage = Client.GetAsync(Site & "/EMR/MRIRequestForm.aspx?pt_no=" & PtNo & "&DoCode=D1&VisitNo=V1&OPIP=O").Result
        ' HttpClient follows the site's redirect, so the final request URI shows whether the
        ' sign-in page was reached. Posting the user id there redirects back through ReturnUrl to
        ' the form.
        If response.RequestMessage.RequestUri.AbsolutePath = "/Login.aspx" Then
            response = Client.PostAsync(response.RequestMessage.RequestUri, New FormUrlEncodedContent({New KeyValuePair(Of String, String)("UserId", "tester")})).Result
        End If
        Return response.Content.ReadAsStringAsync().Result
    End Function

    ' Posts to the page method as the page's Save does and returns its answer.
    Function Save(sAppDate As String, sFindings As String, sImplant As String, sRoutine As String, sSpecial As String, sOther As String) As String
        ' The JSON is built by concatenation, so the string arguments must not contain a double
        ' quote or backslash. Study lists are passed as already quoted items; for example,
        ' """R01"",""R02""" becomes ["R01","R02"]. The request date is always 14/12/2026.
        Dim json As String = "{""paramData"":{""ptno"":""" & PtNo & """,""visitNo"":""V1"",""docode"":""D1"",""reqdate"":""14/12/2026"",""appdate"":""" & sAppDate & """,""clinicalfind"":""" & sFindings & """,""diagnosis"":""Migraine"",""implant"":""" & sImplant & """,""other"":""Contrast allergy""},""MRIRoutine"":[" & sRoutine & "],""MRISpecial"":[" & sSpecial & "],""MRIOther"":[" & sOther & "]}"
        ' The page method's answer comes back wrapped in a "d" property, for example {"d":"True"}.
        Dim response As HttpResponseMessage = Client.PostAsync(Site & "/EMR/MRIRequestForm.aspx/SaveMRIRequest", New StringContent(json, Text.Encoding.UTF8, "application/json")).Result
        Return response.Content.ReadAsStringAsync().Result
    End Function

    <Fact>
    Public Sub OpensANewRequestFromTheConsultation()
        ' Sets up one consultation for visit V1 and doctor D1. Its opn_key ties the two diagnosis
        ' rows and two complaint remarks to it.
        Dim opnKey As Object = Sql("INSERT INTO op_consultation (opn_visitno, opn_ptno, opn_docode, opn_otherdiagnosis) VALUES ('V1', @p0, 'D1', 'Tension headache') RETURNING opn_key", PtNo)
        Sql("INSERT INTO emr_diagnosis VALUES (@p0, @p1, 'G43', 'Migraine', 2, 2, NULL), (@p0, @p1, 'R51', 'Headache', 1, 1, 'R51.9')", opnKey, PtNo)
        Sql("INSERT INTO emr_complaints (opn_key, edc_remarks) VALUES (@p0, 'Headache for a week'), (@p0, 'No trauma')", opnKey)
        Dim html As String = Open()
        Assert.Contains("$('#txtDate').val('" & Date.Today.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture) & "')", html)
        ' Each complaint remark is expected on its own line in emr_complaints order, each followed
        ' by a newline.
        Assert.Contains(">Headache for a week" & Environment.NewLine & "No trauma" & Environment.NewLine & "</textarea>", html)
        ' The expected diagnosis text has one line per diagnosis row, plus the consultation's
        ' other diagnosis last, each ending with a newline.
        Assert.Contains(">? R51.9 - Headache" & Environment.NewLine & "G43 - Migraine" & Environment.NewLine & "Tension headache" & Environment.NewLine & "</textarea>", html)
        Assert.Contains("<table id='tblMRI_R'", html)
        Assert.Contains("data-mricode='S01' >", html)
        Assert.Contains("data-mricode='O01' disabled='disabled'>", html)
        Assert.Contains("SetDatatableDetails();", html)
        Assert.Contains("accesskey=""p"" disabled=""disabled""", html)
    End Sub

    <Fact>
    Public Sub SavesAndReopensTheRequest()
        ' The first save for a new patient goes through the insert branch and answers True.
        Assert.Equal("{""d"":""True""}", Save("15/12/2026 02:30:00 PM", "Headache", "Y", """R01""", """S02""", """O01"""))
        Dim html As String = Open()
        Assert.Contains("id=""txtDate"" type=""text"" style=""width: 118px;"" class=""Mandatory"" readonly=""readonly"" value=""14/12/2026""", html)
        Assert.Contains("id=""chkApp"" type=""checkbox"" style=""vertical-align: middle;" & vbCrLf & "                margin-left: 20px;"" checked=""checked""", html)
        Assert.Contains("readonly=""readonly"" value=""15/12/2026 02:30:00 PM"" />", html)
        Assert.Contains(">Headache</textarea>", html)
        Assert.Contains(">Migraine</textarea>", html)
        Assert.Contains(">Contrast allergy</textarea>", html)
        Assert.Contains("Checked='checked' data-mricode='R01'", html)
        Assert.Contains("Checked='checked' data-mricode='S02'", html)
        Assert.Contains("Checked='checked' data-mricode='O01'", html)
        Assert.Contains("$(function () { $('#optYes').click(); });", html)
        Assert.Contains("accesskey=""p""> ", html)
    End Sub

    <Fact>
    Public Sub PrintsTheSavedRequest()
        Dim sUrl As String = Site & "/EMR/PrintPreview.aspx?Page=MRIREQUESTFORM&PT_NO=" & PtNo & "&DoCode=D1&Popup=Y&VisitNo=V1&OPIP=O"
        Open()
        ' Open is called first so the client is signed in. Before any save, the print page finds
        ' no request.
        Assert.Contains("There is nothing to print.", Client.GetStringAsync(sUrl).Result)
        ' The apostrophe checks that the text is stored and then comes back HTML-encoded as &#39;
        ' in the print.
        Save("15/12/2026 02:30:00 PM", "O'Brien", "Y", """R01""", "", """O02""")
        Dim html As String = Client.GetStringAsync(sUrl).Result
        Assert.Contains("<tr><th>Routine Studies</th><td>MRI Brain" & vbLf & "</td></tr>", html)
        Assert.Contains("<tr><th>Others</th><td>MRI with Contrast" & vbLf & "</td></tr>", html)
        Assert.Contains("<td>O&#39;Brien</td>", html)
        Assert.Contains("<td>15/12/2026 02:30:00 PM</td>", html)
        Assert.Contains("onload='window.print();'", html)
        ' Exactly one table appears, since the first and last index of "<table>" match.
        Assert.Equal(html.IndexOf("<table>"), html.LastIndexOf("<table>"))
    End Sub

    <Fact>
    Public Sub TheScriptsThePageNamesAreServed()
        Dim html As String = Open()
        ' Every src or href starting with "../" must be served. The regular expression captures
        ' the path after the two dots and requests it from the site root.
        For Each sPath As String In Text.RegularExpressions.Regex.Matches(html, "(?:src|href)=""\.\.(/[^""]+)""").Cast(Of Text.RegularExpressions.Match)().Select(Function(m) m.Groups(1).Value)
            Assert.True(Client.GetAsync(Site & sPath).Result.IsSuccessStatusCode, sPath)
        Next
        Assert.Contains("$('#TxtAppDate').datetimepicker({ format: 'd/m/Y h:i:s A' });", html)
    End Sub

    <Fact>
    Public Sub NoSessionGoesToSignIn()
        ' A fresh client with no cookies and no automatic redirects sees the 302 answer itself
        ' instead of the sign-in page.
        Dim response As HttpResponseMessage = New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False}).GetAsync(Site & "/EMR/MRIRequestForm.aspx?pt_no=" & PtNo & "&DoCode=D1&VisitNo=V1").Result
        Assert.Equal(HttpStatusCode.Found, response.StatusCode)
        ' ReturnUrl is the request's raw URL, URL-encoded with lower-case escapes such as %2f.
        Assert.StartsWith("/Login.aspx?ReturnUrl=%2fEMR%2fMRIRequestForm.aspx%3fpt_no%3d" & PtNo, response.Headers.Location.OriginalString)
    End Sub

    <Fact>
    Public Sub ASecondSaveUpdatesTheRequestAndReplacesItsStudies()
        Save("", "First", "N", """R01"",""R02""", "", "")
        ' The second save finds the row from the first one and updates it, so the count below
        ' stays 1.
        Assert.Equal("{""d"":""True""}", Save("", "O'Brien's second", "N", """R03""", "", ""))
        Dim html As String = Open()
        Assert.Equal(1L, Sql("SELECT count(*) FROM mri_request WHERE mr_ptno = @p0", PtNo))
        Assert.Contains("Checked='checked' data-mricode='R03'", html)
        Assert.DoesNotContain("Checked='checked' data-mricode='R01'", html)
        Assert.Contains(">O&#39;Brien&#39;s second</textarea>", html)
        ' With no appointment date saved, the appointment box is expected to be disabled.
        Assert.Contains("readonly=""readonly"" disabled=""disabled"" />", html)
        Assert.DoesNotContain("$('#optYes').click();", html)
    End Sub

    <Fact>
    Public Sub AFailedSaveAnswersFalseAndWritesTheLog()
        ' Points to the log file the site writes under src/App_Data, reached by going up four
        ' directories from the test's output directory.
        Dim sLog As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../src/App_Data/ErrorLog.txt")
        ' A missing file counts as length 0, so any write shows up as growth.
        Dim lLength As Long = If(IO.File.Exists(sLog), New IO.FileInfo(sLog).Length, 0)
        ' NO-SUCH-STUDY makes a study insert fail, so the save answers False. The rollback then
        ' leaves no request row for this patient.
        Assert.Equal("{""d"":""False""}", Save("", "Headache", "N", """R01"",""NO-SUCH-STUDY""", "", ""))
        Assert.True(New IO.FileInfo(sLog).Length > lLength)
        Assert.Equal(0L, Sql("SELECT count(*) FROM mri_request WHERE mr_ptno = @p0", PtNo))
    End Sub
End Class
