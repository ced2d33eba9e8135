Imports Cylaza.Mediware.CAS.Domain

Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>
    ''' The TV display's room mappings, doctors and rooms. selId, roomFor and the third argument
    ''' of GetDisplayDoctorMapping come empty, "0" or fixed from the page and narrow nothing.
    ''' </summary>
    Public Class TVDisplaySystemBLL
        ''' <summary>
        ''' The clinic's doctor mappings, or only the one of tmnSlNo when it is given.
        ''' </summary>
        Public Function GetDisplayDoctorMapping(ByVal clinic As String, ByVal tmnSlNo As String, ByVal selId As String) As DataTable
            Return DataAccess.GetTable("SELECT M.TMN_SLNO, M.MH_CODE, C.MHC_DESC, M.TRN_SLNO, R.TRC_DISPLAYNAME, M.DO_CODE, D.DOC_NAME" &
                " FROM TV_ROOM_MAPPING M LEFT JOIN CLINIC C ON C.MH_CODE = M.MH_CODE" &
                " JOIN TV_ROOM R ON R.TRN_SLNO = M.TRN_SLNO JOIN DOCTOR D ON D.DO_CODE = M.DO_CODE" &
                " WHERE M.MH_CODE = @p0 AND M.TMN_TYPE = 'DOC' AND (@p1 = '' OR M.TMN_SLNO = @p1) ORDER BY M.TMN_SLNO",
                clinic, tmnSlNo)
        End Function

        ''' <summary>
        ''' Adds the mapping when dto.TmnSlNo is 0, else updates that mapping. Returns "True" when a
        ''' row was written; "False" otherwise, the failure being logged.
        ''' </summary>
        Public Function SaveDisplayRoomMapping(ByVal dto As TVDisplayRoomsMappingDto, ByVal mappingType As String) As String
            Try
                If dto.TmnSlNo = 0 Then
                    Return (DataAccess.Execute("INSERT INTO TV_ROOM_MAPPING (MH_CODE, TRN_SLNO, DO_CODE, TMN_TYPE, USER_CODE, RMD_EDDATE) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)",
                        dto.MhCode, dto.TrnSlNo, dto.DoCode, mappingType, dto.UserCode, dto.RmdEdDate) > 0).ToString()
                End If
                Return (DataAccess.Execute("UPDATE TV_ROOM_MAPPING SET MH_CODE = @p0, TRN_SLNO = @p1, DO_CODE = @p2, USER_CODE = @p4, RMD_EDDATE = @p5 WHERE TMN_SLNO = @p6 AND TMN_TYPE = @p3",
                    dto.MhCode, dto.TrnSlNo, dto.DoCode, mappingType, dto.UserCode, dto.RmdEdDate, dto.TmnSlNo) > 0).ToString()
            Catch ex As Exception
                Dim objGenFun As New GenFunction
                objGenFun.AddToLogFile("Method : SaveDisplayRoomMapping , Exception: " + ex.Message, ex, "", "")
                Return False.ToString()
            End Try
        End Function

        ''' <summary>Removes that mapping of that clinic: "True" when one went, else "False".</summary>
        Public Function DeleteDisplayRoomMapping(ByVal tmnSlNo As String, ByVal clinic As String, ByVal userCode As String, ByVal mappingType As String) As String
            Return (DataAccess.Execute("DELETE FROM TV_ROOM_MAPPING WHERE TMN_SLNO = @p0 AND MH_CODE = @p1 AND TMN_TYPE = @p2", tmnSlNo, clinic, mappingType) > 0).ToString()
        End Function

        ''' <summary>The clinic's doctors whose upper-cased name contains the filter.</summary>
        Public Function GetDoctorsListByType(ByVal clinic As String, ByVal selId As String, ByVal filter As String) As DataTable
            Return DataAccess.GetTable("SELECT DOC_NAME, DO_CODE FROM DOCTOR WHERE MH_CODE = @p0 AND UPPER(DOC_NAME) LIKE @p1 ORDER BY DOC_NAME", clinic, "%" & filter & "%")
        End Function

        ''' <summary>The clinic's TV rooms of every type whose upper-cased name contains the filter.</summary>
        Public Function GetTVConsultingRoomsforSearch(ByVal clinic As String, ByVal filter As String, ByVal selId As String, ByVal roomFor As String) As DataTable
            Return DataAccess.GetTable("SELECT TRC_DISPLAYNAME, TRN_SLNO, TRC_TYPE FROM TV_ROOM WHERE MH_CODE = @p0 AND UPPER(TRC_DISPLAYNAME) LIKE @p1 ORDER BY TRC_DISPLAYNAME", clinic, "%" & filter & "%")
        End Function
    End Class
End Namespace
