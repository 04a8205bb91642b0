Imports PellaLia

''' <summary>
''' The program's data folder beside PellaLia.exe, and the one small agency that the tests write
''' into it: agency ET, device HH01 (the registry stand-in's name), officer jsmith, password
''' "secret".
''' </summary>
Public Module TestData

    Public ReadOnly Folder As String = Path.Combine(Path.GetDirectoryName(GetType(DBUtil).Assembly.Location), "XMLData")
    Public Const Password As String = "secret"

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

    Public Sub Save(ByVal table As XElement)
        table.Save(Path.Combine(Folder, table.Elements.First.Name.LocalName & ".xml"))
    End Sub

    Public Sub WriteDeviceAndUsers()
        Save(<ds_HH_DEVICE_TB>
                 <HH_DEVICE_TB ROW_ID="7">
                     <AGENCY_CD>ET</AGENCY_CD><DEVICE_ID>7</DEVICE_ID><DEVICE_CD>HH01</DEVICE_CD><DEVICE_DESC>Handheld 1</DEVICE_DESC>
                     <USER_ID>12</USER_ID><ACTIVE_IND>Y</ACTIVE_IND><LAST_TICKET_SYNC_DATE>2026-12-01T08:00:00</LAST_TICKET_SYNC_DATE>
                     <LAST_TICKET_NBR_SYNC>41</LAST_TICKET_NBR_SYNC><LAST_LOOKUP_SYNC_DATE>2026-12-01T08:00:00</LAST_LOOKUP_SYNC_DATE>
                 </HH_DEVICE_TB>
             </ds_HH_DEVICE_TB>)
        Save(<ds_HH_USER_TB>
                 <HH_USER_TB ROW_ID="JSMITH">
                     <ID>JSMITH</ID><DESCRIPTION>Smith, John</DESCRIPTION><AGENCY_CD>ET</AGENCY_CD><USER_ID>12</USER_ID>
                     <USERNAME>jsmith</USERNAME><PASSWORD><%= Encrypt.EncStr(Password) %></PASSWORD><LAST_NAME>Smith</LAST_NAME>
                     <BADGE_NBR>417</BADGE_NBR><DISABLE_VOID_FOR_USER_IND>N</DISABLE_VOID_FOR_USER_IND>
                 </HH_USER_TB>
             </ds_HH_USER_TB>)
    End Sub

    ''' <summary>
    ''' The agency row, with its fields in the order that the print screen reads them, and the
    ''' printer CODE_ID 2 at Bluetooth address 00:22:58:31:AB:12.
    ''' </summary>
    Public Sub WriteAgencyAndPrinter(ByVal notes3 As String)
        Save(<ds_HH_AGENCY_TB>
                 <HH_AGENCY_TB AGENCY_CD="ET">
                     <AGENCY_NAME>Example Township</AGENCY_NAME><AGENCY_DESC_1>Ordinance Enforcement</AGENCY_DESC_1><AGENCY_DESC_2></AGENCY_DESC_2>
                     <ADDRESS_LINE_1>100 Main St</ADDRESS_LINE_1><ADDRESS_LINE_2></ADDRESS_LINE_2><CITY_NM>Example</CITY_NM><STATE_CD>MI</STATE_CD>
                     <ZIP_CD>48000</ZIP_CD><PHONE_NBR>555-0100</PHONE_NBR><COURT_ID>3</COURT_ID><NOTES1></NOTES1><NOTES2>Parking Citation</NOTES2>
                     <CREATED_BY>1</CREATED_BY><CREATED_DT>2026-01-01T00:00:00</CREATED_DT><ACTIVE_IND>Y</ACTIVE_IND>
                     <USE_PAYMENT_SYSTEM_IND>N</USE_PAYMENT_SYSTEM_IND><PAYMENT_URL_TXT></PAYMENT_URL_TXT><NOTES3><%= notes3 %></NOTES3>
                 </HH_AGENCY_TB>
             </ds_HH_AGENCY_TB>)
        Save(<ds_ZEBRA_PRINTER>
                 <ZEBRA_PRINTER CODE_CD="P2">
                     <CODE_ID>2</CODE_ID><CODE_DESC>Zebra RW 420</CODE_DESC><DESCRIPTION>P2 - Zebra RW 420</DESCRIPTION>
                     <PRINTER_MAC_ADDRESS>00:22:58:31:AB:12</PRINTER_MAC_ADDRESS>
                 </ZEBRA_PRINTER>
             </ds_ZEBRA_PRINTER>)
    End Sub

End Module
