''' <summary>
''' Shared helpers over the local XML files. File names are kept relative and without ".xml".
''' GetXmlPath turns them into full paths.
''' </summary>
Public Class DBUtil

    'screen names for controlling which menu items are shown
    Public Const SCREEN_LOGIN As String = "Login"
    Public Const SCREEN_MAIN_FORM As String = "MainForm"
    Public Const SCREEN_MAIN_VIEW As String = "MainView"
    Public Const SCREEN_VALIDATE_PLATE As String = "ValidatePlate"
    Public Const SCREEN_PLATE_INFO As String = "PlateInfoEntry"
    Public Const SCREEN_VEHICLE_INFO As String = "VehicleInfoEntry"
    Public Const SCREEN_VIOLATION_INFO As String = "ViolationInfoEntry"
    Public Const SCREEN_LOCATION_INFO As String = "LocationInfoEntry"
    Public Const SCREEN_TICKET_REVIEW As String = "CitationReview"
    Public Const SCREEN_GENERIC_VIEWER As String = "GenericViewer"
    Public Const SCREEN_PRINT_TICKET As String = "PrintCitation"
    Public Const SCREEN_TICKET_LIST As String = "CitationList"
    Public Const SCREEN_SYNC_TICKETS As String = "SyncCitations"
    Public Const SCREEN_USER_PREF As String = "UserPref"
    Public Const SCREEN_ABOUT As String = "About"

    'XML file path for read/write on handheld
    Public Const XML_HH_AGENCY_TB As String = "XMLData\HH_AGENCY_TB" 'agency on the handheld device
    Public Const XML_HH_AGENCIES_TB As String = "XMLData\HH_AGENCIES_TB" 'agenices for login dropdown
    Public Const XML_HH_DEVICE_TB As String = "XMLData\HH_DEVICE_TB" 'device information
    Public Const XML_HH_SETUP_USER_TB As String = "XMLData\HH_SETUP_USER_TB" 'organization/admin 
    Public Const XML_HH_USER_TB As String = "XMLData\HH_USER_TB" 'users of mobile device
    Public Const XML_HH_PLATES_WITH_PERMITS_TB As String = "XMLData\HH_PLATES_WITH_PERMITS_TB" 'valild plates/plates with permits
    Public Const XML_HH_VIOLATION_TB As String = "XMLData\HH_VIOLATION_TB" 'violation code descriptions

    'These XML files are deserialized into datasets no real need to use classes for these tables
    Public Const XML_LU_STATE_CODE As String = "XMLData\STATE_CODE"
    Public Const XML_LU_PLATE_TYPE As String = "XMLData\PLATE_TYPE"
    Public Const XML_LU_VEHICLE_MAKE As String = "XMLData\VEHICLE_MAKE"
    Public Const XML_LU_VEHICLE_STYLE As String = "XMLData\VEHICLE_STYLE"
    ''' <summary>
    ''' This name ends in an underscore, so it only works as a prefix. Used alone it resolves to
    ''' "VEHICLE_MODEL_.xml".
    ''' </summary>
    Public Const XML_LU_VEHICLE_MODEL As String = "XMLData\VEHICLE_MODEL_"
    Public Const XML_LU_COLOR_CODE As String = "XMLData\COLOR_CODE"
    Public Const XML_LU_PARKING_LOCATION As String = "XMLData\PARKING_LOCATION"
    Public Const XML_LU_GENERAL_NOTES As String = "XMLData\GENERAL_NOTES"
    Public Const XML_LU_ZEBRA_PRINTER As String = "XMLData\ZEBRA_PRINTER"

    'User Preference XML file
    Public Const XML_USER_PREF As String = "XMLData\USER_PREF_"

    'old method for using xml file for lookup columns
    Public Shared Function GetFieldValueOld(ByVal sXmlPath As String, _
        ByVal sColumnFilterName As String, _
        ByVal sColumnFilterValue As String, _
        ByVal sColumnNameToGet As String) As String
        Try

            Dim xmlNode As Xml.XmlNode
            Dim objFile As New Xml.XmlDocument
            objFile.Load(sXmlPath)
            For Each xmlNode In objFile.DocumentElement.ChildNodes
                ' InnerText joins the text of all descendants, so a node with child elements
                ' matches only when that joined text equals the value.
                If xmlNode.Name = sColumnFilterName AndAlso xmlNode.InnerText.ToUpper = sColumnFilterValue.Trim.ToUpper Then
                    ' If the matched node has no child with this name, the exception is caught and
                    ' the result is "", the same as no match.
                    Return xmlNode.Item(sColumnNameToGet).InnerText.ToUpper
                End If
            Next
            Return ""
        Catch ex As Exception
            Return ""
        End Try
    End Function

    'Use this method to return value of Code Description from Code Lookup XML Files
    Public Shared Function GetFieldValue(ByVal sXmlPath As String, _
        ByVal sColumnFilterName As String, _
        ByVal sColumnFilterValue As String, _
        ByVal sColumnNameToGet As String) As String
        ' Several key columns can be passed joined by "~". For example, "A~B" with "x~y" finds the
        ' row where A = x and B = y. Names and values must be in the same order, and values are
        ' not trimmed.
        Try

            'first deserialize xml file to an ADONET dataset for DB type functionalities
            'primary key lookups, etc...

            'if user passes '~' then put all the filter table names in an array
            'otherwise there is only one
            Dim Columns As String() = sColumnFilterName.Split("~"c)
            Dim ColumnValues As String() = sColumnFilterValue.Split("~"c)

            Dim objDS As New DataSet
            objDS.ReadXml(sXmlPath)
            ' Both arrays are sized from the number of names. If there are fewer values than
            ' names, the loop throws and the call returns "".
            Dim Keys(Columns.Length - 1) As DataColumn
            Dim KeyValues(Columns.Length - 1) As Object

            For idx As Integer = 0 To Columns.Length - 1
                Keys(idx) = objDS.Tables(0).Columns(Columns(idx))
                KeyValues(idx) = ColumnValues(idx)
            Next

            ' Setting the key throws when the key columns hold duplicate or null combinations, and
            ' that also ends in "".
            objDS.Tables(0).PrimaryKey = Keys
            Dim dr As DataRow = objDS.Tables(0).Rows.Find(KeyValues)

            If Not dr Is Nothing Then
                'return the description of the table name
                Return dr.Item(sColumnNameToGet).ToString.ToUpper
            End If
            Return ""
        Catch ex As Exception
            Return ""
        Finally
        End Try
    End Function

    ''' <summary>
    ''' The path is used as given. Without an inline schema, ReadXml infers every column as a
    ''' string.
    ''' </summary>
    Public Shared Function ReadXmlToDataset(ByVal sXmlPath As String) As DataSet
        Dim ds As New DataSet
        ds.ReadXml(sXmlPath)
        Return ds
    End Function

    ''' <summary>
    ''' The result is the assembly's directory from its Location, then "\", the name, and ".xml". For
    ''' example, "XMLData\HH_DEVICE_TB" becomes "&lt;that directory&gt;\XMLData\HH_DEVICE_TB.xml".
    ''' </summary>
    Public Shared Function GetXmlPath(ByVal sXmlFileName As String) As String
        Dim sLaunchPath As String = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
        Return sLaunchPath & "\" & sXmlFileName & ".xml"
    End Function

    ''' <summary>
    ''' Returns "" on success, else a message: the file is missing, or the error that reading or
    ''' binding it raised.
    ''' </summary>
    Public Shared Function BindDropdown(ByVal sXMLPath As String, _
        ByRef cbo As ComboBox, _
        ByVal sValueMbr As String, _
        ByVal sDisplayMbr As String) As String
        Try
            sXMLPath = GetXmlPath(sXMLPath)
            If IO.File.Exists(sXMLPath) <> True Then
                Return sXMLPath & " not found."
            End If

            Dim objDS As New DataSet
            objDS.ReadXml(sXMLPath)

            cbo.ValueMember = sValueMbr
            cbo.DisplayMember = sDisplayMbr
            cbo.DataSource = objDS.Tables(0)
            ' Binding a DataSource selects the first row. Resetting the index to -1 makes the list
            ' start with nothing chosen.
            cbo.SelectedIndex = -1
            Return ""
        Catch ex As Exception
            Return ex.Message
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Items are added as plain "CODE_CD-CODE_DESC" strings, for example "12-RED". There is no
    ''' value member, and a code that itself contains "-" makes the text ambiguous to split.
    ''' </summary>
    Public Shared Function BindChildDropdown(ByVal sXMLPath As String, _
        ByRef cbo As ComboBox, _
        ByVal sValueMbr As String, _
        ByVal sDisplayMbr As String, _
        ByVal iParentID As Integer) As String
        Try
            sXMLPath = GetXmlPath(sXMLPath)
            If IO.File.Exists(sXMLPath) <> True Then
                Return sXMLPath & " not found."
            End If

            'read data from xml file
            Dim objDS As New DataSet
            objDS.ReadXml(sXMLPath)

            'use select to get array of datarows based on the parent_code value
            Dim dr() As DataRow = Nothing
            ' If the columns were inferred as strings, this sort is text order, so "10" comes
            ' before "9".
            dr = objDS.Tables(0).Select("PARENT_CODE_ID = " & iParentID.ToString, "CODE_CD ASC")

            'clear the combobox and rebind based on items above
            cbo.Items.Clear()
            For Each drItem As DataRow In dr
                cbo.Items.Add(drItem("CODE_CD").ToString & "-" & drItem("CODE_DESC").ToString)
            Next

            cbo.SelectedIndex = -1
            Return ""
        Catch ex As Exception
            Return ex.Message
        Finally

        End Try
    End Function

    'generate a new citation number for the new ticket
    Public Shared Function GenerateCitationNbr() As String
        Dim objDevice As New Device
        Try
            Dim sFilePath As String = DBUtil.GetXmlPath(DBUtil.XML_HH_DEVICE_TB)
            If IO.File.Exists(sFilePath) <> True Then
                Return "***Error***"
            End If

            Dim objDS As New DataSet

            objDS.ReadXml(sFilePath)
            objDevice.AGENCY_CD = objDS.Tables(0).Rows(0).Item("AGENCY_CD")
            objDevice.DEVICE_ID = objDS.Tables(0).Rows(0).Item("DEVICE_ID")
            objDevice.DEVICE_CD = objDS.Tables(0).Rows(0).Item("DEVICE_CD")
            objDevice.DEVICE_DESC = objDS.Tables(0).Rows(0).Item("DEVICE_DESC")
            Try 'handle nulls and change of datatype issue
                objDevice.USER_ID = objDS.Tables(0).Rows(0).Item("USER_ID")
            Catch ex As Exception
                objDevice.USER_ID = 0
            End Try
            objDevice.ACTIVE_IND = objDS.Tables(0).Rows(0).Item("ACTIVE_IND")
            objDevice.LAST_TICKET_SYNC_DATE = objDS.Tables(0).Rows(0).Item("LAST_TICKET_SYNC_DATE")
            objDevice.LAST_LOOKUP_SYNC_DATE = objDS.Tables(0).Rows(0).Item("LAST_LOOKUP_SYNC_DATE")
            Dim iTicketNbr As Integer = objDS.Tables(0).Rows(0).Item("LAST_TICKET_NBR_SYNC")
            'increment the last ticket nbr field
            objDevice.LAST_TICKET_NBR_SYNC = iTicketNbr + 1
            ' The fields that the number does not change are kept as the file holds them.
            For Each sField As String In New String() {"HH_UNIQUE_DEVICE_ID", "CREATED_BY", "CREATED_DT", "UPDATED_BY", "UPDATED_DT"}
                If objDS.Tables(0).Columns.Contains(sField) Then CallByName(objDevice, sField, CallType.Let, objDS.Tables(0).Rows(0).Item(sField))
            Next
            If Device.SaveDevice(objDevice) Then
                'format
                '08SCCPD00001 - YR (2 digits) - 08 + AGENCY_CD - SC + DEVICE_CD - CPD + LAST_TICKET_NBR_SYNC (pad zeros on left - 00001)
                Return DateAndTime.Now.Year.ToString.Substring(2, 2) & objDevice.AGENCY_CD & objDevice.DEVICE_CD.ToString.Trim & objDevice.LAST_TICKET_NBR_SYNC.ToString.PadLeft(5, "0"c)
            Else
                Return "***Error***"
            End If
        Catch ex As Exception
            Return "***Error***" & ex.Message
        Finally

        End Try
    End Function

    'reset ticket information in memory to blank when sart new ticket or done with ticket
    Public Shared Sub ClearCitationInMemory(ByRef CitationInfo As SessionVariables)
        'clear session var in memory - tickek info entries properties - watch for any new added text boxes
        'start from top to bottom of cita info screen - reset to a know blank value
        'initial values can be different
        CitationInfo.PlateNbr = ""
        CitationInfo.CitationUserID = 0
        ' This date stands for "no date" in the cleared state.
        CitationInfo.CitationDate = "1/1/1900"
        CitationInfo.PlateStateID = 0
        CitationInfo.PlateStateCode = ""
        CitationInfo.PlateStateDesc = ""
        CitationInfo.PlateTypeID = 0
        CitationInfo.PlateTypeCode = ""
        CitationInfo.PlateTypeDesc = ""
        CitationInfo.ExpDateMonth = ""
        CitationInfo.ExpDateYear = ""
        CitationInfo.VehMakeID = 0
        CitationInfo.VehMakeCode = ""
        CitationInfo.VehMakeDesc = ""
        CitationInfo.VehModelID = 0
        CitationInfo.VehModelCode = ""
        CitationInfo.VehModelDesc = ""
        CitationInfo.VehStyleID = 0
        CitationInfo.VehStyleCode = ""
        CitationInfo.VehStyleDesc = ""
        CitationInfo.VehColorID = 0
        CitationInfo.VehColorCode = ""
        CitationInfo.VehColorDesc = ""
        CitationInfo.ViolationID = 0
        CitationInfo.ViolationDesc = ""
        CitationInfo.ViolationFee = 0.0
        CitationInfo.LocationID = 0
        CitationInfo.LocationCode = ""
        CitationInfo.LocationDesc = ""
        CitationInfo.LocationMeterNbr = ""
        CitationInfo.LocationCommentsID = 0
        CitationInfo.LocationCommentsCode = ""
        CitationInfo.LocationCommentsDesc = ""
        CitationInfo.PrivateCommentsDesc = ""
        CitationInfo.PublicCommentsDesc = ""
        CitationInfo.CurrentCitationNbr = ""
    End Sub

    ''' <summary>
    ''' Returns "Success" or "Error: " plus the message. Each ReadElementString reads the next
    ''' element and throws if its name differs, so the ticket file must list the elements in exactly
    ''' this order. Fields already set before a failure keep their new values.
    ''' </summary>
    Public Shared Function LoadCitationInMemory(ByRef CitationInfo As SessionVariables, ByVal sCitationNbr As String) As String
        Dim reader As Xml.XmlTextReader = Nothing
        Try
            'load citation info based on th selected citation number
            'if other programs use this function then you will 
            'may have to sote the xml files somehter eles or through user selected path.
            Dim sFilePath As String = DBUtil.GetXmlPath("XMLData\TICKET_" & sCitationNbr)

            reader = New Xml.XmlTextReader(sFilePath)
            reader.WhitespaceHandling = Xml.WhitespaceHandling.None
            ' These two reads step past the XML declaration and the root start tag, so the file is
            ' expected to begin with a declaration.
            reader.Read()
            reader.Read()

            While reader.Read
                ' Each AGENCY_CD element starts a full block. If a file held several blocks, the
                ' later ones would overwrite the earlier values.
                If reader.Name.Equals("AGENCY_CD") Then
                    CitationInfo.AgencyCode = reader.ReadElementString("AGENCY_CD")

                    CitationInfo.CurrentCitationNbr = reader.ReadElementString("HH_CITATION_NBR")
                    CitationInfo.CitationDate = reader.ReadElementString("CITATION_DT")
                    ' Elements read without being kept are read only to advance the reader.
                    reader.ReadElementString("CITATION_DT_STR")
                    reader.ReadElementString("COURT_ID")
                    CitationInfo.CitationUserID = reader.ReadElementString("USER_ID").ToString
                    reader.ReadElementString("USERNAME")
                    reader.ReadElementString("USER_FULL_NAME")
                    ' CInt and CDbl throw on empty or non-numeric text, so every ID and fee
                    ' element must hold a number. CDbl uses the current culture.
                    CitationInfo.ViolationID = CInt(reader.ReadElementString("VIOLATION_ID"))
                    CitationInfo.ViolationDesc = reader.ReadElementString("VIOLATION_DESC")
                    CitationInfo.ViolationFee = CDbl(reader.ReadElementString("VIOLATION_FEE"))
                    CitationInfo.LocationID = CInt(reader.ReadElementString("LOCATION_ID"))
                    CitationInfo.LocationCode = reader.ReadElementString("LOCATION_CD").ToString
                    CitationInfo.LocationDesc = reader.ReadElementString("LOCATION_DESC").ToString
                    CitationInfo.LocationCommentsID = CInt(reader.ReadElementString("LOCATION_COMMENTS_ID"))
                    CitationInfo.LocationCommentsCode = reader.ReadElementString("LOCATION_COMMENTS_CD").ToString
                    CitationInfo.LocationCommentsDesc = reader.ReadElementString("LOCATION_COMMENTS_DESC").ToString
                    CitationInfo.LocationMeterNbr = reader.ReadElementString("METER_NBR").ToString
                    reader.ReadElementString("CHALK_DT")
                    CitationInfo.PlateNbr = reader.ReadElementString("VEH_PLATE_NBR").ToString
                    CitationInfo.PlateStateID = CInt(reader.ReadElementString("VEH_STATE_ID"))
                    CitationInfo.PlateStateCode = reader.ReadElementString("VEH_STATE_CD").ToString
                    CitationInfo.PlateStateDesc = reader.ReadElementString("VEH_STATE_DESC").ToString
                    reader.ReadElementString("VEH_VIN_NBR")
                    CitationInfo.PlateTypeID = CInt(reader.ReadElementString("VEH_PLATE_TYPE_ID"))
                    CitationInfo.PlateTypeCode = reader.ReadElementString("VEH_PLATE_TYPE_CD").ToString
                    CitationInfo.PlateTypeDesc = reader.ReadElementString("VEH_PLATE_TYPE_DESC").ToString
                    CitationInfo.ExpDateMonth = reader.ReadElementString("VEH_PLATE_EXP_MONTH").ToString
                    CitationInfo.ExpDateYear = reader.ReadElementString("VEH_PLATE_EXP_YEAR").ToString
                    CitationInfo.VehMakeID = CInt(reader.ReadElementString("VEH_MAKE_ID"))
                    CitationInfo.VehMakeCode = reader.ReadElementString("VEH_MAKE_CD").ToString
                    CitationInfo.VehMakeDesc = reader.ReadElementString("VEH_MAKE_DESC").ToString
                    CitationInfo.VehModelID = CInt(reader.ReadElementString("VEH_MODEL_ID"))
                    CitationInfo.VehModelCode = reader.ReadElementString("VEH_MODEL_CD").ToString
                    CitationInfo.VehModelDesc = reader.ReadElementString("VEH_MODEL_DESC").ToString
                    CitationInfo.VehStyleID = CInt(reader.ReadElementString("VEH_STYLE_ID"))
                    CitationInfo.VehStyleCode = reader.ReadElementString("VEH_STYLE_CD").ToString
                    CitationInfo.VehStyleDesc = reader.ReadElementString("VEH_STYLE_DESC").ToString
                    CitationInfo.VehColorID = CInt(reader.ReadElementString("VEH_COLOR_ID"))
                    CitationInfo.VehColorCode = reader.ReadElementString("VEH_COLOR_CD").ToString
                    CitationInfo.VehColorDesc = reader.ReadElementString("VEH_COLOR_DESC").ToString
                End If
            End While
            reader.Close()
            reader = Nothing
            Return "Success"
        Catch ex As Exception
            If reader IsNot Nothing Then reader.Close()
            Return "Error: " & ex.Message
        End Try
    End Function

End Class
