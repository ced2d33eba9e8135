Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>
    ''' One TV_ROOM_MAPPING row for SaveDisplayRoomMapping to insert or update; the mapping type is
    ''' passed beside it.
    ''' </summary>
    Public Class TVDisplayRoomsMappingDto
        ' 0 marks a new mapping.
        Public Property TmnSlNo As Integer
        Public Property MhCode As String
        Public Property TrnSlNo As Integer
        Public Property DoCode As String
        Public Property UserCode As String
        ''' <summary>
        ''' Written to RMD_EDDATE.
        ''' </summary>
        Public Property RmdEdDate As Date
    End Class
End Namespace
