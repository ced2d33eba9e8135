Imports Cylaza.Mediware.CAS.Core

''' <summary>
''' The page's add, edit, delete and close jobs through the running site, with the partial
''' postbacks that the browser sends. The Save button's script posts back as btSave.
''' </summary>
Public Class EntryTests
    ''' <summary>
    ''' Used to check the database directly after each page action.
    ''' </summary>
    Private ReadOnly _bll As New TVDisplaySystemBLL

    ''' <summary>
    ''' These tests run on the running site's own database, so state carries between tests. Tests
    ''' that call SignInWithMapping clear their clinic's mappings first.
    ''' </summary>
    Public Sub New()
        SiteClient.UseSiteDatabase()
    End Sub

    ''' <summary>
    ''' Deletes the clinic's mappings, inserts one DOC mapping when a doctor is given, then signs
    ''' in. An empty doctor leaves the clinic with no mapping.
    ''' </summary>
    Private Function SignInWithMapping(ByVal userCode As String, ByVal clinic As String, ByVal room As Integer, ByVal doctor As String) As SiteClient
        Execute("DELETE FROM TV_ROOM_MAPPING WHERE MH_CODE = @p0;" &
            If(doctor = "", "", "INSERT INTO TV_ROOM_MAPPING (MH_CODE, TRN_SLNO, DO_CODE, TMN_TYPE) VALUES (@p0, @p1, @p2, 'DOC');"), clinic, room, doctor)
        Return New SiteClient(userCode, clinic)
    End Function

    ''' <summary>
    ''' Posts back as the Save button's script does. The given name/value pairs override the fields
    ''' of the last answer.
    ''' </summary>
    Private Shared Sub Save(ByVal site As SiteClient, ByVal ParamArray nameValues() As String)
        site.PostBack("btSave", {"__EVENTTARGET", "btSave"}.Concat(nameValues).ToArray())
    End Sub

    <Fact>
    Public Sub AddSavesTheMappingInTheSelectedClinicAndListsIt()
        Dim site As SiteClient = SignInWithMapping("ADMIN", "CL02", 0, "")
        ' The add button opens the divEntry panel.
        site.ClickImage("btnAdd")
        Assert.Contains("id=""divEntry""", site.Html)

        Save(site, "txtRoom", "Room 201", "hdnRoomSlNo", "4", "txtDoctor", "Dr Priya Nair", "hdnDocCode", "DR005")

        ' A good save shows the info message, lists the new row as serial 1, and closes the panel.
        Assert.Contains("ShowError('Info','Data saved successfully');", site.Html)
        ' Text turns tags into blanks, so a listed row reads as serial, clinic, room and doctor
        ' separated by single spaces.
        Assert.Contains(" 1 CL02 Room 201 Dr Priya Nair ", site.Text)
        Assert.DoesNotContain("id=""divEntry""", site.Html)
        Assert.Equal(1, _bll.GetDisplayDoctorMapping("CL02", "", "").Rows.Count)
    End Sub

    <Fact>
    Public Sub SaveWithoutRoomOrDoctorWarnsAndSavesNothing()
        Dim site As SiteClient = SignInWithMapping("NURSE", "CL03", 0, "")
        site.ClickImage("btnAdd")

        ' The first save sends no room of its own, so the room check fails. The second gives a
        ' room but an empty hdnDocCode, so the doctor check fails.
        Save(site, "txtDoctor", "Dr Fatima Noor", "hdnDocCode", "DR006")
        Assert.Contains("ShowError('Warning','Please select room');", site.Html)
        Save(site, "txtRoom", "Room 301", "hdnRoomSlNo", "6", "hdnDocCode", "")
        Assert.Contains("ShowError('Warning','Please select doctor');", site.Html)

        Assert.Empty(_bll.GetDisplayDoctorMapping("CL03", "", "").Rows)
    End Sub

    <Fact>
    Public Sub FailedSaveShowsErrorAndLogsTheException()
        Dim site As SiteClient = SignInWithMapping("NURSE", "CL03", 0, "")
        site.ClickImage("btnAdd")
        ' The trigger makes every insert abort with a known message. The Finally drops it even if
        ' the post throws, because later tests share this database.
        Execute("CREATE TRIGGER FailSave BEFORE INSERT ON TV_ROOM_MAPPING BEGIN SELECT RAISE(ABORT, 'no room for the test'); END;")
        Try
            Save(site, "hdnRoomSlNo", "6", "hdnDocCode", "DR006")
        Finally
            Execute("DROP TRIGGER FailSave;")
        End Try

        Assert.Contains("ShowError('Error','error on saving');", site.Html)
        ' UseSiteDatabase made DataDirectory the site's App_Data folder, where the site's log is
        ' read.
        Dim logFile As String = Path.Combine(CStr(AppDomain.CurrentDomain.GetData("DataDirectory")), "TVDisplay.log")
        Assert.Contains("no room for the test", File.ReadAllText(logFile))
    End Sub

    <Fact>
    Public Sub EditFillsThePanelFromTheRowAndSavingChangesOnlyThatRow()
        ' Starts the clinic with a single mapping: room 4 with doctor DR004.
        Dim site As SiteClient = SignInWithMapping("ADMIN", "CL02", 4, "DR004")
        Dim key As String = _bll.GetDisplayDoctorMapping("CL02", "", "").Rows(0)("TMN_SLNO").ToString()

        ' RptView$ctl01$btnedit is the edit button of the first repeater row.
        site.ClickImage("RptView$ctl01$btnedit")
        ' Edit copies the row into the hidden key, room and doctor fields. The save then posts the
        ' key back, so the save updates that row.
        Assert.Equal({key, "Room 201", "4", "Dr John Smith", "DR004"}, {"hdnTmnSlNo", "txtRoom", "hdnRoomSlNo", "txtDoctor", "hdnDocCode"}.Select(Function(f) site.Fields(f)))
        Save(site, "txtDoctor", "Dr Priya Nair", "hdnDocCode", "DR005")

        Assert.Contains(" 1 CL02 Room 201 Dr Priya Nair ", site.Text)
        ' Only the original key remains, so the save updated instead of adding.
        Assert.Equal({key}, _bll.GetDisplayDoctorMapping("CL02", "", "").Rows.Cast(Of DataRow).Select(Function(r) r("TMN_SLNO").ToString()))
    End Sub

    <Fact>
    Public Sub DeleteAsksForConfirmationThenRemovesTheRow()
        Dim site As SiteClient = SignInWithMapping("NURSE", "CL03", 6, "DR006")

        ' The row's delete button only asks the browser for confirmation. The row stays until the
        ' confirmed postback as btnDelete.
        site.ClickImage("RptView$ctl01$btnDelete")
        Assert.Contains("confirmdelete();", site.Html)
        Assert.Single(_bll.GetDisplayDoctorMapping("CL03", "", "").Rows)
        site.PostBack("btnDelete", "__EVENTTARGET", "btnDelete")

        Assert.Contains("ShowError('Info','Deleted successfully');", site.Html)
        Assert.Contains("No Data Found", site.Text)
        Assert.Empty(_bll.GetDisplayDoctorMapping("CL03", "", "").Rows)
    End Sub

    <Fact>
    Public Sub CloseHidesThePanelAndListsAgain()
        Dim site As SiteClient = SignInWithMapping("NURSE", "CL03", 6, "DR006")
        site.ClickImage("btnAdd")
        Assert.Contains("id=""divEntry""", site.Html)

        ' Close is a plain submit button, so its name and caption are posted as a field.
        site.PostBack("btnClose", "btnClose", "Close [Alt+O]")

        Assert.DoesNotContain("id=""divEntry""", site.Html)
        Assert.Contains(" 1 CL03 Room 301 Dr Fatima Noor ", site.Text)
    End Sub

    <Fact>
    Public Sub ClinicListFollowsTheHospitalAndTheUsersClinics()
        Dim site As New SiteClient("ADMIN", "CL02")
        site.ClickImage("btnAdd")
        ' On a central hospital, ADMIN's list offers both of its clinics, with CL02 selected and
        ' enabled.
        Assert.Equal("CL01,*CL02", site.ClinicList())

        site = New SiteClient("NURSE", "CL03")
        site.ClickImage("btnAdd")
        ' NURSE has one clinic, shown selected and disabled.
        Assert.Equal("*CL03 locked", site.ClinicList())

        ' With the hospital not central, the list holds only MH01, disabled. The Finally restores
        ' the flag for the other tests.
        Execute("UPDATE HOSPITAL SET CENTRAL_HOSPITAL = 0;")
        Try
            site.ClickImage("btnAdd")
        Finally
            Execute("UPDATE HOSPITAL SET CENTRAL_HOSPITAL = 1;")
        End Try
        Assert.Equal("*MH01 locked", site.ClinicList())
    End Sub
End Class
