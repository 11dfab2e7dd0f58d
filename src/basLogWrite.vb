''' <summary>
''' Appends a log entry to a per-day CSV file in the application's log folder, named by the
''' two-digit day of the month (for example "07.csv"), and writes nothing when the first text is
''' empty.
''' </summary>
Module basLogWrite

    Public intDBSelect As Integer

    Public Function Write_LogData(ByVal strWData As String, ByVal strWData2 As String) As Integer
        Dim strLogPath As String = Get_AppPath2() & "\log"
        Dim strFilename As String = DateTime.Today.Day.ToString("00")
        If strWData.Length > 0 Then
            Put_LogData_MonthInDay(strLogPath, strFilename & ".csv", strWData, strWData2)
        End If

        Return 0
    End Function

End Module
