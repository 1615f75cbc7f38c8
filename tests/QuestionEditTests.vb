Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports MySql.Data.MySqlClient
Imports Xunit

' Drives the site that ./run.sh test started, as a browser does; SITE and CS come from run.sh.
Public Class QuestionEditTests
    ''' <summary>
    ''' The add form uses QuestionHeader=1; the edit form uses QuestionHeader=2 with QDDID=1, which
    ''' is the row Seed inserts.
    ''' </summary>
    Private Const Add = "/Questions/Question_Edit.aspx?QuestionHeader=1"
    Private Const Edit = "/Questions/Question_Edit.aspx?QuestionHeader=2&QDDID=1"
    Private Const Setup = "/Questions/Question_Setup.aspx"
    ''' <summary>
    ''' Seed columns in Rows order are QDDID 1, name Old, front text Was, type 4, QDDGID 0, ordering
    ''' 3 and IsRequired 0, which CancelWritesNothing expects back unchanged.
    ''' </summary>
    Private Const Seed = "INSERT INTO QuestionDefineData VALUES (1,'Old','Was',4,0,3,0)"
    Private ReadOnly Site As String = Environment.GetEnvironmentVariable("SITE")
    ''' <summary>
    ''' Redirects are not followed, so tests can read Location; the cookie container keeps the
    ''' sign-in session cookie for later requests.
    ''' </summary>
    Private ReadOnly Client As New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False, .CookieContainer = New CookieContainer})

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test starts with an empty table and a
    ''' session whose StaffID is 1.
    ''' </summary>
    Public Sub New()
        Sql("DELETE FROM QuestionDefineData")
        Post("/SignIn.aspx", "txtStaffID=1", "btSignIn=Sign in")
    End Sub

    Private Shared Function Sql(ByVal strSQL As String) As String
        Using objCnn As New MySqlConnection(Environment.GetEnvironmentVariable("CS"))
            objCnn.Open()
            ' The ?. turns the Nothing that a statement such as DELETE returns into Nothing
            ' instead of throwing.
            Return New MySqlCommand(strSQL, objCnn).ExecuteScalar()?.ToString()
        End Using
    End Function

    Private Shared Function Rows() As String
        ' Packs every row into one string, with fields joined by | and rows by ;. CONCAT_WS skips
        ' NULL columns, so a row holding only QDDID 5 comes out as 5. An empty table gives NULL,
        ' which DBNull turns into an empty string.
        Return Sql("SELECT GROUP_CONCAT(CONCAT_WS('|',QDDID,QDDName,QDDDisplayNameInFront,QDDTypeID,QDDGID,QDDOrdering,IsRequired) ORDER BY QDDID SEPARATOR ';') FROM QuestionDefineData")
    End Function

    Private Function GetPage(ByVal path As String) As String
        Return Client.GetStringAsync(Site & path).Result
    End Function

    ' Opens the page, then posts its form back with its hidden fields and the given ones.
    Private Function Post(ByVal path As String, ByVal ParamArray fields() As String) As HttpResponseMessage
        Dim values As New Dictionary(Of String, String)
        ' Copies each field whose id starts with two underscores, such as view state, from a
        ' freshly fetched copy of the page.
        For Each m As Match In Regex.Matches(GetPage(path), "id=""(__\w+)"" value=""([^""]*)""")
            values(m.Groups(1).Value) = m.Groups(2).Value
        Next
        For Each field In fields
            ' Only the text between the first and second = becomes the value.
            values(field.Split("="c)(0)) = field.Split("="c)(1)
        Next
        Return Client.PostAsync(Site & path, New FormUrlEncodedContent(values)).Result
    End Function

    Private Shared Function Form(ByVal button As String, ByVal ordering As String) As String()
        ' The button entry tells the page which submit button was pressed: save, update or cancel.
        ' The type 4 and required 1 values reappear in Rows.
        Return {"txtQDDName=Name", "txtQDDDisplayInFront=Shown", "ddlQDDType=4", "ddlIsRequired=1", "txtQDDOrdering=" & ordering, button}
    End Function

    <Fact>
    Public Sub NoStaffIsSentToLogout()
        ' This client has no cookie container, so it carries no session and no StaffID.
        Dim r = New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False}).GetAsync(Site & Add).Result
        Assert.Equal("/Logout.aspx", r.Headers.Location.OriginalString)
    End Sub

    <Fact>
    Public Sub AddFormListsType4UnderThePlaceholder()
        Dim html = GetPage(Add)
        Assert.Contains("เพิ่มข้อมูลคำถาม", html)
        ' The type list must hold an empty placeholder followed by only option 4 before it closes.
        Assert.Matches("<option value="""">[^<]+</option>\s*<option value=""4"">Text</option>\s*</select>", html)
        Assert.Matches("name=""btSaveQuestion""[^>]*confirm\(", html)
    End Sub

    <Fact>
    Public Sub SaveTakesTheNextQDDID()
        Assert.Equal(Setup, Post(Add, Form("btSaveQuestion=Save", "7")).Headers.Location.OriginalString)
        ' The first save on an empty table took QDDID 1; with row 5 added, the next save must take
        ' 6, one past the largest id.
        Sql("INSERT INTO QuestionDefineData (QDDID) VALUES (5)")
        Post(Add, Form("btSaveQuestion=Save", "8"))
        Assert.Equal("1|Name|Shown|4|0|7|1;5;6|Name|Shown|4|0|8|1", Rows())
    End Sub

    <Fact>
    Public Sub EditFormShowsTheRow()
        Sql(Seed)
        Dim html = GetPage(Edit)
        Assert.Contains("แก้ไขข้อมูลคำถาม", html)
        Assert.Contains("value=""Old"" name=""txtQDDName""", html)
        Assert.Contains("value=""Was"" name=""txtQDDDisplayInFront""", html)
        ' One selected option is type 4 and the other is IsRequired 0, both from Seed.
        Assert.Contains("<option selected=""selected"" value=""4"">", html)
        Assert.Contains("<option selected=""selected"" value=""0"">", html)
        Assert.Contains("value=""3"" name=""txtQDDOrdering""", html)
        Assert.Contains("name=""btUpdateQuestion""", html)
        Assert.DoesNotContain("name=""btSaveQuestion""", html)
    End Sub

    <Fact>
    Public Sub UpdateWritesTheRow()
        Sql(Seed)
        Assert.Equal(Setup, Post(Edit, Form("btUpdateQuestion=Update", "9")).Headers.Location.OriginalString)
        Assert.Equal("1|Name|Shown|4|0|9|1", Rows())
    End Sub

    <Fact>
    Public Sub CancelWritesNothing()
        Sql(Seed)
        Assert.Equal(Setup, Post(Edit, Form("btCancel=Cancel", "9")).Headers.Location.OriginalString)
        Assert.Equal("1|Old|Was|4|0|3|0", Rows())
    End Sub

    <Fact>
    Public Sub OrderingThatIsNoNumberShowsTheError()
        ' 1<2 cannot convert to Long. The page shows the conversion message HTML-encoded in ErrMsg
        ' and inserts no row.
        Dim r = Post(Add, Form("btSaveQuestion=Save", "1<2"))
        Assert.Contains("<div id=""ErrMsg"">Conversion from string &quot;1&lt;2&quot; to type &#39;Long&#39; is not valid.</div>", r.Content.ReadAsStringAsync().Result)
        Assert.Equal("", Rows())
    End Sub
End Class
