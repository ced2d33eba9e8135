Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The rules of the business classes, each test on a new database made from the shipped schema
''' with two clinics, their doctors and rooms.
''' </summary>
Public Class BusinessRulesTests
    ''' <summary>
    ''' xUnit creates one instance per test, so each test gets its own BLL.
    ''' </summary>
    Private ReadOnly _bll As New TVDisplaySystemBLL

    ''' <summary>
    ''' Runs before every test: it points DataDirectory at a new temporary folder, then builds the
    ''' schema and seed rows there in one batch, so no test sees another's rows.
    ''' </summary>
    Public Sub New()
        Dim folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        Directory.CreateDirectory(folder)
        ' This call must come before Execute, so that the batch lands in the new folder's
        ' database.
        UseFolder(folder)
        ' The seed gives clinic C1 doctors D1 and D2 and rooms 1 (DRC) and 2 (LAB), and C2 doctor
        ' D3 and room 3. User U1 belongs to both clinics, U2 only to C2. One doctor name has a
        ' doubled quote to test quoting.
        Execute(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "schema.sql")) &
            "INSERT INTO HOSPITAL VALUES ('H1', 'City Hospital', 1);" &
            "INSERT INTO CLINIC VALUES ('C1', 'Clinic One'), ('C2', 'Clinic Two');" &
            "INSERT INTO USER_CLINIC VALUES ('U1', 'C1'), ('U1', 'C2'), ('U2', 'C2');" &
            "INSERT INTO DOCTOR VALUES ('D1', 'Dr O''Neil', 'C1'), ('D2', 'Dr Smith', 'C1'), ('D3', 'Dr Oneida', 'C2');" &
            "INSERT INTO TV_ROOM VALUES (1, 'Room 1', 'DRC', 'C1'), (2, 'Lab Room', 'LAB', 'C1'), (3, 'Room 3', 'DRC', 'C2');")
    End Sub

    ''' <summary>
    ''' Saves a DOC mapping as user U1: tmnSlNo 0 inserts, and any other value updates the row of
    ''' that key.
    ''' </summary>
    Private Function Save(ByVal tmnSlNo As Integer, ByVal clinic As String, ByVal room As Integer, ByVal doctor As String) As String
        Return _bll.SaveDisplayRoomMapping(New TVDisplayRoomsMappingDto With {.TmnSlNo = tmnSlNo, .MhCode = clinic, .TrnSlNo = room, .DoCode = doctor, .UserCode = "U1", .RmdEdDate = Date.Now}, "DOC")
    End Function

    <Fact>
    Public Sub SaveAddsWithoutKeyAndUpdatesByKey()
        Assert.Equal("True", Save(0, "C1", 1, "D1"))
        Assert.Equal("True", Save(0, "C1", 2, "D2"))
        ' The key is read from the first row in TMN_SLNO order.
        Dim key As String = _bll.GetDisplayDoctorMapping("C1", "", "").Rows(0)("TMN_SLNO").ToString()

        ' Updating by that key changes room and doctor in place, so the count stays at two instead
        ' of growing to three.
        Assert.Equal("True", Save(CInt(key), "C1", 1, "D2"))

        Dim rows As DataTable = _bll.GetDisplayDoctorMapping("C1", "", "")
        Assert.Equal(2, rows.Rows.Count)
        ' Passing the key as tmnSlNo narrows the result to that one row; the third argument "0"
        ' changes nothing. The joins supply the clinic description, room display name and doctor
        ' name checked below.
        Dim edited As DataRow = _bll.GetDisplayDoctorMapping("C1", key, "0").Rows.Cast(Of DataRow).Single()
        Assert.Equal({"C1", "Clinic One", "Room 1", "D2", "Dr Smith"}, {edited("MH_CODE"), edited("MHC_DESC"), edited("TRC_DISPLAYNAME"), edited("DO_CODE"), edited("DOC_NAME")})
        ' Mappings are read per clinic, so C2 sees none of C1's.
        Assert.Empty(_bll.GetDisplayDoctorMapping("C2", "", "").Rows)
    End Sub

    <Fact>
    Public Sub FailedSaveAnswersFalseAndIsLogged()
        Dim logFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Tests.log")
        ' Deleting the log first means the later Contains check can pass only on text written by
        ' this test.
        File.Delete(logFile)

        ' Key 99 matches no row, so the UPDATE affects zero rows and answers "False" without any
        ' exception.
        Assert.Equal("False", Save(99, "C1", 1, "D1"))
        ' The insert with a Nothing clinic code fails; the Catch logs it and answers "False". This
        ' is the failure that the log check relies on.
        Assert.Equal("False", Save(0, Nothing, 1, "D1"))

        Assert.Contains("SaveDisplayRoomMapping", File.ReadAllText(logFile))
        ' Neither failed save left a row behind.
        Assert.Empty(_bll.GetDisplayDoctorMapping("C1", "", "").Rows)
    End Sub

    <Fact>
    Public Sub DeleteRemovesOnlyAKnownMappingOfItsClinic()
        Save(0, "C1", 1, "D1")
        Dim key As String = _bll.GetDisplayDoctorMapping("C1", "", "").Rows(0)("TMN_SLNO").ToString()

        ' An unknown key deletes nothing.
        Assert.Equal("False", _bll.DeleteDisplayRoomMapping("999", "C1", "U1", "DOC"))
        ' With the right key but the wrong clinic, the MH_CODE condition keeps the row.
        Assert.Equal("False", _bll.DeleteDisplayRoomMapping(key, "C2", "U1", "DOC"))
        Assert.Equal("True", _bll.DeleteDisplayRoomMapping(key, "C1", "U1", "DOC"))
        Assert.Empty(_bll.GetDisplayDoctorMapping("C1", "", "").Rows)
    End Sub

    <Fact>
    Public Sub DoctorSearchFindsUpperCasedPartOfNameInTheClinic()
        ' Only the column is upper-cased, not the filter, so the test passes an upper-case filter.
        ' The quote in "O'NE" travels as a bound value and matches one C1 doctor.
        Dim found As DataTable = _bll.GetDoctorsListByType("C1", "0", "O'NE")
        Assert.Equal({"Dr O'Neil"}, found.Rows.Cast(Of DataRow).Select(Function(r) r("DOC_NAME").ToString()))
        Assert.Equal("D1", found.Rows(0)("DO_CODE"))
        ' "DR" matches both C1 doctors but not the C2 doctor.
        Assert.Equal(2, _bll.GetDoctorsListByType("C1", "", "DR").Rows.Count)
    End Sub

    <Fact>
    Public Sub RoomSearchReturnsTheClinicsRoomsOfEveryType()
        ' selId and roomFor narrow nothing, so rooms of both types come back. OrderBy keeps the
        ' check independent of name order.
        Dim found As DataTable = _bll.GetTVConsultingRoomsforSearch("C1", "ROOM", "0", "DO")
        Assert.Equal({"DRC", "LAB"}, found.Rows.Cast(Of DataRow).Select(Function(r) r("TRC_TYPE").ToString()).OrderBy(Function(t) t))
        ' Only one C1 room name contains LAB.
        Assert.Equal(1, _bll.GetTVConsultingRoomsforSearch("C1", "LAB", "", "DO").Rows.Count)
    End Sub

    <Fact>
    Public Sub UserGroupsAreTheUsersClinics()
        ' Rows come in MH_CODE order, so C1 is first.
        Dim groups As DataTable = New UserProfileBLL().GetUserGroups("U1")
        Assert.Equal({"C1", "C2"}, groups.Rows.Cast(Of DataRow).Select(Function(r) r("MH_CODE").ToString()))
        Assert.Equal("Clinic One", groups.Rows(0)("MHC_DESC"))
        Assert.Equal(1, New UserProfileBLL().GetUserGroups("U2").Rows.Count)
    End Sub

    <Fact>
    Public Sub HospitalRowsCarryTheCentralFlagAndNames()
        Dim hospitals As New HospitalBLL
        ' The hospital seeded with flag 1 reads as central, and after the UPDATE as not central.
        Assert.True(hospitals.Retrieve(New Criteria)(0).CentralHospital)
        Execute("UPDATE HOSPITAL SET CENTRAL_HOSPITAL = 0")
        Assert.False(hospitals.Retrieve(New Criteria)(0).CentralHospital)
        Dim dt As DataTable = hospitals.RetrieveAsDt()
        ' RetrieveAsDt's aliases are the column names read here.
        Assert.Equal({"H1", "City Hospital"}, {dt.Rows(0)("HospitalCode"), dt.Rows(0)("HospitalName")})
    End Sub
End Class
