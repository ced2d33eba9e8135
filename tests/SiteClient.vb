Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions

''' <summary>
''' A browser's side of the running site (site.sh, port SITE_PORT): a session cookie, the mapping
''' page's form fields as the browser would post them, and the page's partial postbacks.
''' </summary>
Public Class SiteClient
    ''' <summary>
    ''' The site's address; SITE_PORT overrides the default port 8080.
    ''' </summary>
    Private Shared ReadOnly Root As New Uri("http://127.0.0.1:" & If(Environment.GetEnvironmentVariable("SITE_PORT"), "8080") & "/")
    Private Const PagePath As String = "TV/TVDoctorRoomMapping.aspx"
    ''' <summary>
    ''' Each instance has its own cookie container, and so its own session.
    ''' </summary>
    Private ReadOnly _http As HttpClient
    ''' <summary>The form fields of the last answer; disabled ones and buttons are left out.</summary>
    Public ReadOnly Fields As New Dictionary(Of String, String)
    ''' <summary>The last answer: the page, or a partial postback's delta.</summary>
    Public Property Html As String

    ''' <summary>
    ''' With a user code, the constructor signs in at once by posting the sign-in form, which stores
    ''' both codes in the session. Without one, the session stays empty. followRedirects False lets
    ''' a test inspect a redirect itself.
    ''' </summary>
    Public Sub New(Optional ByVal userCode As String = Nothing, Optional ByVal hoCode As String = Nothing, Optional ByVal followRedirects As Boolean = True)
        _http = New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer, .AllowAutoRedirect = followRedirects}) With {.BaseAddress = Root}
        If userCode IsNot Nothing Then
            Send(New HttpRequestMessage(HttpMethod.Post, "SignIn.aspx") With {.Content = New FormUrlEncodedContent(New Dictionary(Of String, String) From {{"UserCode", userCode}, {"HoCode", hoCode}})})
        End If
    End Sub

    ''' <summary>
    ''' Walks up from the base directory to the folder holding site.sh, then points DataDirectory at
    ''' its src/App_Data, the folder the site's database is in.
    ''' </summary>
    Public Shared Sub UseSiteDatabase()
        Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(folder, "site.sh"))
            folder = Path.GetDirectoryName(folder.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        UseFolder(Path.Combine(folder, "src", "App_Data"))
    End Sub

    ''' <summary>
    ''' Every answer replaces Html, and ReadFields then refreshes Fields from it. Waiting on Result
    ''' keeps the tests synchronous.
    ''' </summary>
    Public Function Send(ByVal request As HttpRequestMessage) As HttpResponseMessage
        Dim response As HttpResponseMessage = _http.SendAsync(request).Result
        Html = response.Content.ReadAsStringAsync().Result
        ReadFields()
        Return response
    End Function

    Public Function Open() As HttpResponseMessage
        Return Send(New HttpRequestMessage(HttpMethod.Get, PagePath))
    End Function

    ''' <summary>A partial postback of UpdatePanel1 by the control, with the given extra fields.</summary>
    Public Sub PostBack(ByVal control As String, ByVal ParamArray nameValues() As String)
        ' Starts from the fields of the last answer, as a browser posts all current values.
        ' ScriptManager1 names the panel and the control that caused the postback.
        Dim form As New Dictionary(Of String, String)(Fields)
        form("ScriptManager1") = "UpdatePanel1|" & control
        form("__ASYNCPOST") = "true"
        ' nameValues holds name, value pairs: {"a","1","b","2"} sets a=1 and b=2, overriding
        ' fields of the same name.
        For i As Integer = 0 To nameValues.Length - 1 Step 2
            form(nameValues(i)) = nameValues(i + 1)
        Next
        Dim request As New HttpRequestMessage(HttpMethod.Post, PagePath) With {.Content = New FormUrlEncodedContent(form)}
        ' This header, together with __ASYNCPOST, makes ASP.NET AJAX answer with a delta instead
        ' of a full page.
        request.Headers.Add("X-MicrosoftAjax", "Delta=true")
        Send(request)
    End Sub

    ''' <summary>Clicks an image button, as its name.x and name.y fields tell.</summary>
    Public Sub ClickImage(ByVal name As String)
        ' An image button posts its click point as name.x and name.y; the point 5,5 is arbitrary.
        PostBack(name, name & ".x", "5", name & ".y", "5")
    End Sub

    Public Function LoadAjax(ByVal type As String, ByVal clinic As String, ByVal filter As String) As String
        ' Builds the page method's JSON argument, paramData, with SelId always "0".
        Dim json As String = New Web.Script.Serialization.JavaScriptSerializer().Serialize(New With {.paramData = New Dictionary(Of String, String) From {{"Type", type}, {"ClinicId", clinic}, {"SelId", "0"}, {"sFilter", filter}}})
        Send(New HttpRequestMessage(HttpMethod.Post, PagePath & "/LoadAjax") With {.Content = New StringContent(json, System.Text.Encoding.UTF8, "application/json")})
        ' Page methods wrap their result in a d property.
        Return New Web.Script.Serialization.JavaScriptSerializer().Deserialize(Of Dictionary(Of String, String))(Html)("d")
    End Function

    ''' <summary>The page's text with its tags removed and blanks collapsed.</summary>
    Public ReadOnly Property Text As String
        Get
            ' Collapsing all whitespace lets tests match a row's cells as one spaced string.
            Return Regex.Replace(Regex.Replace(Html, "<[^>]*>", " "), "\s+", " ")
        End Get
    End Property

    Private Sub ReadFields()
        Dim markup As String = Html
        ' An updatePanel entry marks a delta and a form marks a full page. Any other answer, such
        ' as JSON, leaves Fields as they were.
        If Html.Contains("|updatePanel|") Then
            ' The delta: length|type|id|content| entries.
            Dim at As Integer = 0
            markup = ""
            Fields.Clear()
            While at < Html.Length
                ' Split stops at the first three bars because the content may itself contain bars.
                ' The content's length comes from the entry's first field.
                Dim parts() As String = Html.Substring(at).Split({"|"c}, 4)
                Dim content As String = parts(3).Substring(0, CInt(parts(0)))
                ' Panel contents are joined so their inputs can be scanned below. Hidden fields
                ' such as view state come as entries of their own.
                If parts(1) = "updatePanel" Then markup &= content
                If parts(1) = "hiddenField" Then Fields(parts(2)) = content
                ' For "5|hiddenField|__VIEWSTATE|abcde|", the step is 1+11+11+3+5+1 = 32, the
                ' whole entry including its closing bar.
                at += parts(0).Length + parts(1).Length + parts(2).Length + 3 + content.Length + 1
            End While
        ElseIf Html.Contains("<form") Then
            Fields.Clear()
        Else
            Return
        End If
        For Each tag As Match In Regex.Matches(markup, "<input [^>]*>")
            Dim attributes = AttributesOf(tag.Value)
            ' Disabled inputs and buttons are skipped because a browser would not post them.
            ' Values are HTML-decoded back to what a browser sends.
            If attributes.ContainsKey("name") AndAlso Not attributes.ContainsKey("disabled") AndAlso Not {"submit", "image", "button"}.Contains(attributes("type")) Then
                Fields(attributes("name")) = If(attributes.ContainsKey("value"), WebUtility.HtmlDecode(attributes("value")), "")
            End If
        Next
        For Each tag As Match In Regex.Matches(markup, "<select ([^>]*)>(.*?)</select>", RegexOptions.Singleline)
            Dim attributes = AttributesOf(tag.Groups(1).Value)
            Dim selected As Match = Regex.Match(tag.Groups(2).Value, "<option selected=""selected"" value=""([^""]*)""")
            ' A select adds its selected option's value unless it is disabled. A select with no
            ' selected option adds nothing.
            If Not attributes.ContainsKey("disabled") AndAlso selected.Success Then Fields(attributes("name")) = selected.Groups(1).Value
        Next
    End Sub

    Private Shared Function AttributesOf(ByVal tag As String) As Dictionary(Of String, String)
        ' Only double-quoted attributes are read.
        Return Regex.Matches(tag, "(\w+)=""([^""]*)""").Cast(Of Match).ToDictionary(Function(m) m.Groups(1).Value, Function(m) m.Groups(2).Value)
    End Function

    ''' <summary>The clinic list's values, the selected one marked with *; "locked" when the server disabled it.</summary>
    Public Function ClinicList() As String
        ' Reads the first select of the last answer. A control that ASP.NET disabled carries the
        ' aspNetDisabled class. For example, options CL01 and a selected CL02 give "CL01,*CL02".
        Dim tag As Match = Regex.Match(Html, "<select ([^>]*)>(.*?)</select>", RegexOptions.Singleline)
        Return String.Join(",", Regex.Matches(tag.Groups(2).Value, "<option (selected=""selected"" )?value=""([^""]*)""").Cast(Of Match).Select(Function(m) If(m.Groups(1).Success, "*", "") & m.Groups(2).Value)) &
            If(tag.Groups(1).Value.Contains("aspNetDisabled"), " locked", "")
    End Function
End Class
