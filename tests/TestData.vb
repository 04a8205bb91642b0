Imports PellaLia

''' <summary>
''' The program's data folder beside PellaLia.exe, and the agency that the server's stand-in holds
''' (stubs/HandheldServer/Data): agency ET, device HH01 (the registry stand-in's name), officers
''' jsmith (USER_ID 101, password ticket1) and mjones (102, ticket2, may not void).
''' </summary>
Public Module TestData

    Public ReadOnly Folder As String = Path.Combine(Path.GetDirectoryName(GetType(DBUtil).Assembly.Location), "XMLData")
    Public Const Password As String = "ticket1"

    ''' <summary>
    ''' Empties the data folder but for the files that ship with the program, and starts a new
    ''' session.
    ''' </summary>
    Public Sub Reset()
        For Each sFile As String In Directory.GetFiles(Folder)
            If Not {"HH_SETUP_USER_TB.xml", "HH_AGENCIES_TB.xml"}.Contains(Path.GetFileName(sFile)) Then File.Delete(sFile)
        Next
        GetType(SessionVariables).GetField("HH_Variables", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Puts the agency's tables into the data folder, as the first sync does.
    ''' </summary>
    Public Sub CopyAgencyData()
        For Each sFile As String In Directory.GetFiles(Path.Combine(Path.GetDirectoryName(Folder), "Data"))
            If Not sFile.EndsWith("HH_SYNC_MONITOR_TB.xml") Then File.Copy(sFile, Path.Combine(Folder, Path.GetFileName(sFile)))
        Next
    End Sub

    ''' <summary>
    ''' Saves the officer's defaults as Options does: Michigan, passenger plate, 2027, sedan,
    ''' expired meter, City Hall Lot, tires chalked, printer RW1.
    ''' </summary>
    Public Sub SaveDefaults(ByVal userName As String, Optional ByVal runOnWakeup As Integer = 0)
        Dim session As SessionVariables = SessionVariables.GetSingleton
        Dim sessionUser As String = session.LoginUserName
        session.LoginUserName = userName
        UserPref.SaveUserPref(New UserPref With {.PLATE_STATE_ID = 23, .PLATE_TYPE_ID = 1, .PLATE_EXP_YEAR = "2027", .VEH_STYLE_ID = 1,
                                                 .VIOLATION_ID = 1, .LOCATION_ID = 2, .COMMENT_ID = 1, .PRINTER_ID = 1, .RUN_ON_WAKEUP = runOnWakeup})
        session.LoginUserName = sessionUser
    End Sub

    ''' <summary>
    ''' Saves a whole citation file, as the citation screens do.
    ''' </summary>
    Public Sub SaveCitation(ByVal citationNbr As String, ByVal userId As Integer)
        Dim ticket As New Citation
        For Each textProperty In GetType(Citation).GetProperties.Where(Function(p) p.PropertyType Is GetType(String))
            textProperty.SetValue(ticket, "")
        Next
        ticket.AGENCY_CD = "ET"
        ticket.HH_CITATION_NBR = citationNbr
        ticket.USER_ID = userId
        ticket.VOID_IND = "N"
        ticket.VEH_PLATE_NBR = "XYZ" & userId
        Citation.SaveCitation(ticket)
    End Sub

    Public Function Field(ByVal fileName As String, ByVal element As String) As String
        Return XElement.Load(Path.Combine(Folder, fileName)).Descendants(element).First.Value
    End Function

End Module
