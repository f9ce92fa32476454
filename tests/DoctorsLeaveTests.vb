''' <summary>
''' The Doctors Leave page as a browser reaches it on the started site: a GET, then the form
''' posted back with its view state. The sample leaves in db/schema.sql are dated from today.
''' </summary>
Public Class DoctorsLeaveTests

    ''' <summary>
    ''' Every GET and every postback goes to this one address, so a posted form always returns to
    ''' the page whose view state it carries.
    ''' </summary>
    Private Const PageUrl As String = "http://127.0.0.1:8080/FrontDesk/DoctorsLeave.aspx"
    Private Shared ReadOnly Client As New HttpClient()

    ''' <summary>
    ''' Post needs fields as name, value pairs of even length. An odd count makes fields(i + 1) go
    ''' past the end of the array and throw.
    ''' </summary>
    Private Shared Function Post(ByVal page As String, ByVal ParamArray fields() As String) As HttpResponseMessage
        ' Each field starts empty, so any control not named in fields posts as blank. This is why
        ' the later tests post their filters again with each follow-up.
        Dim form As New Dictionary(Of String, String) From {
            {"__EVENTTARGET", ""}, {"__EVENTARGUMENT", ""}, {"hidHeight", ""},
            {"cmbDoctor", ""}, {"txtLeaveFrom", ""}, {"txtLeaveTo", ""}, {"cmbDepartment", ""}}
        ' The page's __VIEWSTATE and __EVENTVALIDATION are copied only when their attributes come
        ' in the order name, id, value. In any other order the postback goes without them.
        For Each m As Match In Regex.Matches(page, "name=""(__VIEWSTATE|__EVENTVALIDATION)"" id=""\w+"" value=""([^""]*)""")
            form(m.Groups(1).Value) = m.Groups(2).Value
        Next
        ' Pairs given later override the defaults and the copied view state. For example,
        ' {"__EVENTTARGET", "btnClear"} turns the post into that button's event.
        For i As Integer = 0 To fields.Length - 1 Step 2
            form(fields(i)) = fields(i + 1)
        Next
        Return Client.PostAsync(PageUrl, New FormUrlEncodedContent(form)).Result
    End Function

    ''' <summary>Searches with the given filters; a date is an offset in days from today, or the text typed.</summary>
    Private Shared Function Search(ByVal doctor As String, ByVal department As String, ByVal fromDay As String, ByVal toDay As String, Optional ByVal rows As String = "") As String
        Return Post(Client.GetStringAsync(PageUrl).Result, "cmbDoctor", doctor, "cmbDepartment", department,
                    "txtLeaveFrom", Day(fromDay), "txtLeaveTo", Day(toDay), "hidHeight", rows,
                    "btnDocLeaveSearch", "Search[Alt+R]").Content.ReadAsStringAsync().Result
    End Function

    ''' <summary>
    ''' Day passes text that is not numeric through unchanged, such as "" or "12-05-2026". "-7"
    ''' becomes the date seven days before today as dd/MM/yyyy. The invariant culture keeps the
    ''' slashes literal.
    ''' </summary>
    Private Shared Function Day(ByVal offset As String) As String
        If Not IsNumeric(offset) Then Return offset
        Return Date.Today.AddDays(CInt(offset)).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>The grid's data rows, each as its cells' text.</summary>
    Private Shared Function GridRows(ByVal html As String) As List(Of String())
        Dim rows As New List(Of String())
        ' Only tr tags carrying exactly this style are counted as rows. Each cell's inner tags are
        ' stripped and its text is trimmed, so cell 0 is Sl# and cell 4 is From Date.
        For Each row As Match In Regex.Matches(html, "<tr style=""height:25px;"">(.*?)</tr>", RegexOptions.Singleline)
            rows.Add(Regex.Matches(row.Groups(1).Value, "<td[^>]*>(.*?)</td>", RegexOptions.Singleline).Select(Function(c) Regex.Replace(c.Groups(1).Value, "<[^>]+>", "").Trim()).ToArray())
        Next
        Return rows
    End Function

    Private Shared Function Options(ByVal html As String, ByVal selectName As String) As String()
        ' The lazy match stops at the first closing select after the named list. Only the option
        ' text is returned, never the value.
        Dim list As String = Regex.Match(html, "<select name=""" & selectName & """.*?</select>", RegexOptions.Singleline).Value
        Return Regex.Matches(list, "<option[^>]*>([^<]*)</option>").Select(Function(m) m.Groups(1).Value).ToArray()
    End Function

    <Fact>
    Public Sub OpeningThePageFillsTheListsAndPicksTheHeader()
        Dim html As String = Client.GetStringAsync(PageUrl).Result
        Assert.Equal({"--Select--", "Dr. Anita Rao", "Dr. John Mathew", "Dr. Meera Nair", "Dr. Sara Thomas", "Dr. Vikram Menon"}, Options(html, "cmbDoctor"))
        Assert.Equal({"--Select--", "Cardiology", "Orthopaedics", "Paediatrics"}, Options(html, "cmbDepartment"))
        Assert.Contains("$('#EmptyPageHead').show();", html)
        Assert.Contains("calender();", html)
        ' Without a Module query string the empty header is shown. With Module=OP the normal
        ' header is shown instead.
        Assert.Contains("$('#NormalHead').show();", Client.GetStringAsync(PageUrl & "?Module=OP").Result)
    End Sub

    ''' <summary>Without dates the search runs from 7 days back to 15 ahead; the leaves a day outside are left out.</summary>
    <Fact>
    Public Sub SearchByDoctorListsTheDoctorsLeaves()
        Dim html As String = Search("D001", "", "", "")
        For Each header As String In {"Sl#", "Department", "Speciality", "Doctor", "From Date", "To Date", "Consulting Session", "Remarks"}
            Assert.Contains(">" & header & "</th>", html)
        Next
        Dim rows As List(Of String()) = GridRows(html)
        Assert.Equal(2, rows.Count)
        ' Skip(1) drops the Sl# cell. The leaves at -7 and 15 are returned, which shows both ends
        ' of the default window are included.
        Assert.Equal({"Cardiology", "Interventional Cardiology", "Dr. Anita Rao", Day("-7"), Day("-6"), "Full Day", "Family function"}, rows(0).Skip(1))
        Assert.Equal({Day("15"), Day("16"), "Workshop"}, {rows(1)(4), rows(1)(5), rows(1)(7)})
        Assert.Contains("$('#SearchListGridDiv').show();", html)
    End Sub

    <Fact>
    Public Sub ThePagerShowsTheRowsThatThePageBeforeDidNot()
        ' The "3" posted in hidHeight is what limits the first page to three rows. Page$2 is
        ' posted from first's view state and must repeat the CARD filter.
        Dim first As String = Search("", "CARD", "", "", "3")
        Dim second As String = Post(first, "cmbDepartment", "CARD", "hidHeight", "3",
                                    "__EVENTTARGET", "grdDoctorsLeaveSearch", "__EVENTARGUMENT", "Page$2").Content.ReadAsStringAsync().Result
        Assert.Equal({Day("-7"), Day("-1"), Day("10")}, GridRows(first).Select(Function(r) r(4)))
        Assert.Equal({Day("15")}, GridRows(second).Select(Function(r) r(4)))
    End Sub

    <Fact>
    Public Sub ExportSendsEveryMatchingRowAsAnExcelFile()
        ' The grid is paged at 3 rows, yet the export holds 4 rows, which is every CARD leave. It
        ' also holds no pager and no form.
        Dim response As HttpResponseMessage = Post(Search("", "CARD", "", "", "3"), "cmbDepartment", "CARD", "hidHeight", "3", "__EVENTTARGET", "btnExportExcel")
        Dim body As String = response.Content.ReadAsStringAsync().Result
        Assert.Equal("application/vnd.ms-excel", response.Content.Headers.ContentType.MediaType)
        Assert.Equal("DoctorLeaveSearchResult.xls", response.Content.Headers.ContentDisposition.FileName)
        Assert.Equal(4, GridRows(body).Count)
        Assert.DoesNotContain("Page$", body)
        Assert.DoesNotContain("<form", body)
    End Sub

    <Theory>
    <InlineData("btnClear")>
    <InlineData("btnExit")>
    Public Sub ClearAndCloseEmptyTheGridAndTheFilters(ByVal button As String)
        ' The search runs first so the grid has rows to clear. The button is then posted with the
        ' filters still filled in, and afterwards every selected option value and the from date
        ' must be empty.
        Dim html As String = Post(Search("D001", "CARD", "-30", ""), "cmbDoctor", "D001", "cmbDepartment", "CARD",
                                  "txtLeaveFrom", Day("-30"), "__EVENTTARGET", button).Content.ReadAsStringAsync().Result
        Assert.Empty(GridRows(html))
        Assert.Contains("$('#SearchListGridDiv').hide();", html)
        Assert.All(Regex.Matches(html, "<option selected=""selected"" value=""(\w*)""").Select(Function(m) m.Groups(1).Value), Sub(v) Assert.Equal("", v))
        Assert.Matches("name=""txtLeaveFrom"" [^>]*value=""""", html)
    End Sub

    ''' <summary>
    ''' From alone: up to today. Both dates: that range. The department narrows the doctors.
    ''' </summary>
    <Theory>
    <InlineData("D001", "", "-30", "", "-30,-8,-7")>
    <InlineData("D001", "", "-8", "16", "-8,-7,15,16")>
    <InlineData("", "ORTH", "", "", "-2,3")>
    Public Sub TheFiltersAndDatesChooseTheRows(ByVal doctor As String, ByVal department As String, ByVal fromDay As String, ByVal toDay As String, ByVal expected As String)
        Dim rows As List(Of String()) = GridRows(Search(doctor, department, fromDay, toDay))
        ' Rows are compared by From Date. For example, "-30" alone covers -30 up to today, so the
        ' leave at 15 is left out.
        Assert.Equal(expected.Split(","c).Select(AddressOf Day), rows.Select(Function(r) r(4)))
    End Sub

    <Theory>
    <InlineData("", "", "", "Please enter atleast one criteria")>
    <InlineData("D001", "0", "-1", "Please enter valid from and to date")>
    <InlineData("D001", "", "5", "Please select a valid from date ")>
    <InlineData("D001", "12-05-2026", "", "Please enter valid from and to date")>
    <InlineData("D005", "", "", "No doctor leaves found in last 7 days and upcoming 15 days period")>
    <InlineData("D005", "-5", "5", "No doctor leaves found in given criteria")>
    Public Sub EachWarningStopsTheSearch(ByVal doctor As String, ByVal fromDay As String, ByVal toDay As String, ByVal message As String)
        ' The cases are: no criteria at all; a to date one day before the from date; a from date
        ' in the future with no to date; a from date typed with dashes; and a doctor with no
        ' leaves, searched with and without dates. The message text, including its trailing space,
        ' must match exactly.
        Dim html As String = Search(doctor, "", fromDay, toDay)
        Assert.Contains("ShowError('Warning','" & message & "');", html)
        Assert.Empty(GridRows(html))
    End Sub

End Class
