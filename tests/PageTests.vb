Imports System.Net

''' <summary>
''' The mapping page served by the running site, with the stand-in master data of a new database
''' (site.sh test): clinics CL01 and CL02 of user ADMIN, CL03 of user NURSE.
''' </summary>
Public Class PageTests
    ''' <summary>
    ''' Uses the running site's database, as located by UseSiteDatabase.
    ''' </summary>
    Public Sub New()
        SiteClient.UseSiteDatabase()
    End Sub

    <Fact>
    Public Sub PageListsTheSessionClinicsMappingsOrNoDataFound()
        ' Leaves CL02 with exactly one mapping and CL03 with none.
        Execute("DELETE FROM TV_ROOM_MAPPING WHERE MH_CODE IN ('CL02', 'CL03');" &
            "INSERT INTO TV_ROOM_MAPPING (MH_CODE, TRN_SLNO, DO_CODE, TMN_TYPE) VALUES ('CL02', 4, 'DR004', 'DOC');")

        Dim site As New SiteClient("ADMIN", "CL02")
        ' The clinic cell carries the clinic description as its title.
        Assert.Matches("<td style=""width: 10%;"" title="" Paediatrics  "">\s*CL02", site.Html)
        Assert.Contains(" 1 CL02 Room 201 Dr John Smith ", site.Text)
        Assert.DoesNotContain("No Data Found", site.Text)

        site = New SiteClient("NURSE", "CL03")
        Assert.Contains("No Data Found", site.Text)
        ' With no rows, no lstrow row markup is rendered.
        Assert.DoesNotContain("lstrow", site.Html)
    End Sub

    <Fact>
    Public Sub RequestWithoutSessionIsSentToSignIn()
        ' Without a sign-in the session holds no codes. Redirects are turned off so the test can
        ' see the 302 to SignIn.aspx itself.
        Dim response = New SiteClient(followRedirects:=False).Open()
        Assert.Equal(HttpStatusCode.Found, response.StatusCode)
        Assert.EndsWith("/SignIn.aspx", response.Headers.Location.ToString())
    End Sub

    <Fact>
    Public Sub LoadAjaxFindsDoctorsByPartOfNameAndOnlyDrcRooms()
        Dim site As New SiteClient("ADMIN", "CL01")
        ' The matched part is shown lower-cased in red. The quote is escaped both in the script
        ' call and in the HTML.
        Assert.Contains("InsertDoctor('Dr Mary O\u0027Neil','DR002');"">Dr Mary <span style='color:red'>o&#39;n</span>eil</a>", site.LoadAjax("Doctor", "CL01", "o'n"))
        Dim rooms As String = site.LoadAjax("Room", "CL01", "room")
        Assert.Contains("InsertRooms('Room 101','1')", rooms)
        Assert.Contains("InsertRooms('Room 102','2')", rooms)
        ' Only DRC rooms are offered, so the X-Ray room is left out.
        Assert.DoesNotContain("X-Ray", rooms)
    End Sub

    <Fact>
    Public Sub LoadAjaxAnswersNothingFoundAndSessionExpired()
        Dim site As New SiteClient("ADMIN", "CL01")
        Assert.Contains("No Doctor Found", site.LoadAjax("Doctor", "CL01", "zz"))
        Assert.Contains("No Room Found", site.LoadAjax("Room", "CL01", "x-ray"))
        ' A client that never signed in gets the session-expired answer.
        Assert.Contains("Session expired", New SiteClient().LoadAjax("Doctor", "CL01", "dr"))
    End Sub
End Class
