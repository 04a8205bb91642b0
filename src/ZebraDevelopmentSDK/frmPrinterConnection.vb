Imports System.Threading

Namespace ZebraDevelopmentSDK
Partial Public Class frmPrinterConnection
    Inherits ZebraForm

    Dim CitationInfo As SessionVariables = SessionVariables.GetSingleton

    ''' <summary>
    ''' Handlers are attached before ConnectToPrinterAndPrint so that the established and closed
    ''' events of this first print reach sendLabel and connectionIsClosed. The form prints once
    ''' while it is being built.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        'AddHandler triggers either the "sendLabel()" or "connectionIsClose()" method based on whether
        'a connection was successfully established or was closed. 
        AddHandler connectionEstablished, New PrinterConnectionHandler(AddressOf Me.sendLabel)
        AddHandler connectionClosed, New PrinterConnectionHandler(AddressOf Me.connectionIsClosed)

        'setup a reference to the zebraConnectionPanel on this form so we can assign and retrieve data
        'by using that reference rather than the formal "connectionPanel" name. This just facilitates reusing 
        'this code across multiple projects.
        zebraConnectionPanel = connectionPanel
        ' Replaces the designer's "IP/DNS" so the printer is reached over Bluetooth.
        zebraConnectionPanel.ConnectionType = "Bluetooth(R)"
        Dim oUserPref As UserPref = UserPref.GetUserPref
        ' A saved PRINTER_ID of 0 or less, or any error while reading it, leaves the panel's own
        ' selection in place.
        Try
            If oUserPref.PRINTER_ID > 0 Then
                zebraConnectionPanel.PrinterSelected = oUserPref.PRINTER_ID
            End If
        Catch ex As Exception

        End Try
        ' Reprint and the options menu stay disabled while the print is started, so another print
        ' or a navigation cannot begin from the menu meanwhile. updateConnectButton enables them
        ' again when the connection closes.
        connectButton.Enabled = False
        mnuItmOptions.Enabled = False
        ConnectToPrinterAndPrint()
        connectButton.Enabled = True
        mnuItmOptions.Enabled = True
    End Sub

    Private Sub ReprintCitation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        connectButton.Enabled = False
        mnuItmOptions.Enabled = False
        zebraConnectionPanel.PrinterSelected = zebraConnectionPanel.PrinterSelected
        ConnectToPrinterAndPrint()
        connectButton.Enabled = True
        mnuItmOptions.Enabled = True
    End Sub
    Private Sub StartOver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Clears the citation without asking, unlike the Start Over menu item.
        DBUtil.ClearCitationInMemory(CitationInfo)
        CitationInfo.CallingFormName = "MainForm"
        CitationInfo.RedirectToFormName = "ValidatePlate"
        CitationInfo.FormNameToShow = "ValidatePlate"
        Try
            Me.Close()
        Catch ex As Exception
            lblErrorMsg.Text = ex.Message
        End Try

    End Sub
    ' ----------------------YOUR PRINTING ROUTINES GO HERE-----------------------

    '********************************************************************************************************
    '* The sendLabel method is only used when you need to disconnect AFTER the data
    '* has been written to the screen.  This will include all situations to
    '* acknowledge data, i.e. MCR reports (one attempted to transfer) and
    '* erase (prior to form download).  For all other label printing, the
    '* call to disconnect is placed in this method and is it safe to do so becaues
    '* the write is synchronous and by the time it returns to this method the
    '* data has been successfully send (according to the communication protocol TCPIP or Bluetooth)
    '* In this case, the call to disconnect will call the connectionClosed delegate possibly before
    '* the transfer is completed.  Therefore, for write data items that need to have time
    '* to be processed before disconnecting e.g. MCR or firmware download commands,
    '* the call to disconnect must be made after the process has completed.
    '********************************************************************************************************

    Sub sendLabel()
        Dim documentFormat As Byte()
        Dim printer As ZSDK_API.Printer.ZebraPrinter

        printer = getPrinter()	'grab our working printer copy
        If (printer IsNot Nothing) Then
            documentFormat = getConfigLabel(printer.GetPrinterControlLanguage())

            getConnection.Write(documentFormat)
            updateGuiFromWorkerThread("Sending Data To Printer", Color.CornflowerBlue)

            'For this type of print operation calling disconnect after the label data is sent
            'will not close the connection until the data has been transmitted.
            'See the note at the top of this method for more information.
            'disconnect closes the connection, calls the connectionClosed delegate, Which sets the screen
            'back to the "ready to disconnect" state.

            '********************************************************************************************************
            '* The Thread.Sleep(3000) below is only used to allow enough time to see the
            '* response back on the label screen.  If we allow a disconnect immediately the
            '* transfer would abort upon the socket disconnection.
            '********************************************************************************************************
            Thread.Sleep(3000)
        End If
        ' disconnect runs even when no printer was obtained, so the closed handler still runs and
        ' the officer still gets the reprint prompt.
        disconnect()
    End Sub


    '********************************************************************************************************
    '* Disconnect is only called from places that use the code above.  It is only called
    '* after the write command has completed its transmission.  This method will only
    '* get called once usually to call the DISCONNECTED delegate that will put the
    '* screen back to the connect state.
    '********************************************************************************************************

    Sub connectionIsClosed()
        'This code makes sure that anything we do on the connectionClosed event
        'that has to update the user interface is done on the main UI thread. This
        'allows you to call this method from any thread as the connectionClosed event
        'is raised. If this method was not updating the user interface then we would not
        'have to update on the main thread we could just do it on the thread
        'that raised the event.
        Me.Invoke(New EventHandler(AddressOf updateConnectButton))
    End Sub


    ''' <summary>
    ''' Navigation works by setting FormNameToShow on the shared SessionVariables object and then
    ''' closing this form.
    ''' </summary>
    Private Sub mnuItmGoToMain_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuItmGoToMain.Click
        'Start Over
        CitationInfo.CallingFormName = ""
        CitationInfo.FormNameToShow = "MainForm"
        Me.Close()
    End Sub
    Private Sub mnuItmStartOver_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuItmStartOver.Click
        'Start Over
        Dim res As MsgBoxResult
        res = MsgBox("Are you sure you want to clear this citation and start a blank one?", MsgBoxStyle.YesNo, "Start Over?")
        If res = MsgBoxResult.Yes Then
            DBUtil.ClearCitationInMemory(CitationInfo)
            CitationInfo.CallingFormName = "MainForm"
            CitationInfo.FormNameToShow = "ValidatePlate"
            Me.Close()
        End If
    End Sub
    Private Sub mnuItmPrevious_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuItmPrevious.Click
        'Go Back to Previous Screen
        CitationInfo.FormNameToShow = "CitationReview"
        Me.Close()
    End Sub
    Private Sub mnuItmLogOut_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuItmLogOut.Click
        'LogOut
        Dim res As MsgBoxResult
        res = MsgBox("Are you sure you want to log out?", MsgBoxStyle.YesNo, "Log Out?")
        If res = MsgBoxResult.Yes Then
            ' LoginUserID is zeroed before returning to MainForm.
            CitationInfo.LoginUserID = 0
            CitationInfo.FormNameToShow = "MainForm"
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Runs on the UI thread through Invoke in connectionIsClosed. "Yes" clears the citation and
    ''' closes toward ValidatePlate, or back to the Citation List when it was printed from there.
    ''' "No" only leaves the form open with Reprint enabled.
    ''' </summary>
    Private Sub updateConnectButton(ByVal sender As Object, ByVal e As EventArgs)
        connectButton.Enabled = True
        mnuItmOptions.Enabled = True
        Dim res As MsgBoxResult
        res = MsgBox("Did the citation print successfully? Click ""Yes"" to write a new citation or ""No"" to reprint the citation.", MsgBoxStyle.YesNo, "Printed Successfully?")
        If res = MsgBoxResult.Yes Then
            DBUtil.ClearCitationInMemory(CitationInfo)
            CitationInfo.CurrentCitationNbr = ""
            If CitationInfo.CallingFormName.Equals("CitationList") Then
                CitationInfo.FormNameToShow = "CitationList"
            Else
                CitationInfo.FormNameToShow = "ValidatePlate"
            End If
            CitationInfo.CallingFormName = "MainForm"

            Try
                Me.Close()
            Catch ex As Exception
                lblErrorMsg.Text = ex.Message
            End Try
        End If
    End Sub


    Private Function getConfigLabel(ByVal printerLanguage As ZSDK_API.Printer.PrinterLanguage) As Byte()
        Try
            Dim documentFormat As String = ""
            ' ZPL printers get only a fixed box with static text and none of the citation data.
            If (printerLanguage = ZSDK_API.Printer.PrinterLanguage.ZPL) Then
                documentFormat = "^XA" & _
                    "^FO17,16^GB379,371,8^FS" & _
                    "^FT65,255^A0N,135,134^FDCLEMIS HANDHELD^FS" & _
                    "^XZ"
            ElseIf (printerLanguage = ZSDK_API.Printer.PrinterLanguage.CPCL) Then
                Dim dsData As New DataSet()
                Dim sAgencyName As String = ""
                Dim sAgencyCity As String = ""
                Dim sAgencyAddress As String = ""
                Dim sAgencyLocHeader As String = ""
                Dim sAgencyLocFooter As String = ""
                Dim saOptions As String() = New String(2) {" ", " ", " "} ' Only 3 used
                Dim sOnlinePaymentIndc As String = ""
                Dim sOnlinePaymentUrl As String = ""
                Dim sDocumentHeader As String = "Citation"

                Try
                    dsData.ReadXml(DBUtil.GetXmlPath("XMLData\HH_AGENCY_TB"))
                    sAgencyName = dsData.Tables(0).Rows(0)("AGENCY_NAME").ToString()
                    sAgencyLocHeader = dsData.Tables(0).Rows(0)("AGENCY_DESC_1").ToString()
                    sAgencyLocFooter = dsData.Tables(0).Rows(0)("AGENCY_DESC_2").ToString()
                    sAgencyAddress = dsData.Tables(0).Rows(0)("ADDRESS_LINE_1").ToString()
                    sAgencyCity = dsData.Tables(0).Rows(0)("CITY_NM").ToString() + ", " + dsData.Tables(0).Rows(0)("STATE_CD").ToString() + " " + dsData.Tables(0).Rows(0)("ZIP_CD").ToString()
                    ' NOTES3 holds positional "~"-separated flags: slot 0 "TEST TICKET", slot 1
                    ' "WITH HEADER", slot 2 "COMMENTS", e.g. "TEST TICKET~WITH HEADER~COMMENTS". A
                    ' blank slot turns that option off. Only the whole string is trimmed and
                    ' upper-cased, so spaces around a "~" stop a flag from matching. Two more "~"
                    ' make sure all three slots are there, so a missing slot is a blank one.
                    saOptions = (dsData.Tables(0).Rows(0)("NOTES3").ToString().Trim().ToUpper() & "~~").Split("~"c)
                    sOnlinePaymentIndc = dsData.Tables(0).Rows(0)("USE_PAYMENT_SYSTEM_IND").ToString().Trim().ToUpper()
                    sOnlinePaymentUrl = dsData.Tables(0).Rows(0)("PAYMENT_URL_TXT").ToString().Trim()
                    If dsData.Tables(0).Rows(0)("NOTES2").ToString().Trim().Trim().Length > 0 Then
                        sDocumentHeader = dsData.Tables(0).Rows(0)("NOTES2").ToString().Trim()
                    End If
                Catch ex As Exception
                    ' Fallback when the DataSet read fails: GetAgencyInfo's "~"-joined string is
                    ' split by position, and index 4 (ADDRESS_LINE_2) is not printed. saOptions
                    ' keeps its blank defaults on this path, so there is no header, comment line
                    ' or test mark. If GetAgencyInfo returned "", the split has one element,
                    ' agencyFields(1) throws and the outer Catch shows the message.
                    Dim sAgency As String = GetAgencyInfo()
                    Dim agencyFields As String() = sAgency.Split("~"c)
                    sAgencyName = agencyFields(0)
                    sAgencyLocHeader = agencyFields(1)
                    sAgencyLocFooter = agencyFields(2)
                    sAgencyAddress = agencyFields(3)
                    sAgencyCity = agencyFields(5) + ", " + agencyFields(6) + " " + agencyFields(7)
                    sOnlinePaymentIndc = agencyFields(8)
                    sOnlinePaymentUrl = agencyFields(9)
                    If agencyFields.Length > 10 Then
                        Try
                            If agencyFields(10).Trim().Length > 0 Then
                                sDocumentHeader = agencyFields(10)
                            End If
                        Catch wx As Exception

                        End Try
                    End If
                End Try

                If saOptions(1).Equals("WITH HEADER") Then
                    ' documentFormat is still "" here. PrintTicket fills it through its ByRef
                    ' parameter with a complete label, header included, so the fixed layout below
                    ' is skipped.
                    PrintTicket(documentFormat, dsData)
                    Return System.Text.Encoding.Default.GetBytes(documentFormat)
                End If

                ' Fixed-position layout used when WITH HEADER is off. The CPCL header sets offset
                ' 0, 200 by 200 dpi, a 1200-dot label height and one copy.
                documentFormat = "! 0 200 200 1200 1" & vbCrLf

                If saOptions(1).Equals("WITH HEADER") Then
                    documentFormat += "CENTER" & vbCrLf
                    documentFormat += "T 5 0 0 10 PARKING VIOLATION" & vbCrLf
                    documentFormat += "LEFT" & vbCrLf
                    documentFormat += "IL 22 35 446 35 17" & vbCrLf
                    'center agency name and client set info
                    documentFormat += "CENTER" & vbCrLf
                    documentFormat += "T 5 1 0 60 " & sAgencyName & vbCrLf
                    'notice header if it exists
                    If sAgencyLocHeader.Trim.Length > 0 Then
                        documentFormat += "T 5 0 0 115 " & sAgencyLocHeader & vbCrLf
                    End If
                    'notice header if it exists
                    If sAgencyLocFooter.Trim.Length > 0 Then
                        documentFormat += "T 5 0 0 146 " & sAgencyLocFooter & vbCrLf
                    End If
                    If sAgencyAddress.Trim.Length > 0 Then
                        documentFormat += "T 5 0 0 182 " & sAgencyAddress & vbCrLf
                    End If
                    If sAgencyCity.Trim.Length > 0 Then
                        documentFormat += "T 5 0 0 216 " & sAgencyCity & vbCrLf
                    End If
                    'underline for Agency Name & Set
                    documentFormat += "LEFT" & vbCrLf
                    documentFormat += "IL 22 242 446 242 17" & vbCrLf
                End If

                'success info
                documentFormat += "CENTER" & vbCrLf
                documentFormat += "T 7 1 0 280 " & sDocumentHeader & " # " & CitationInfo.CurrentCitationNbr.ToString & vbCrLf
                documentFormat += "LEFT" & vbCrLf
                ' Lines between ML 25 and ENDML print one under another, 25 dots apart, starting
                ' at the position in the following T command, so they carry no coordinates of
                ' their own.
                documentFormat += "ML 25" & vbCrLf
                documentFormat += "T 7 0 39 340" & vbCrLf
                documentFormat += "Issue Date: " & CitationInfo.CitationDate.ToShortDateString & vbCrLf
                documentFormat += "Issue Time: " & CitationInfo.CitationDate.ToShortTimeString & vbCrLf
                documentFormat += CitationInfo.LoginFullName.ToString & vbCrLf
                documentFormat += "Loc: " & CitationInfo.LocationDesc.ToString & vbCrLf
                documentFormat += "Meter/Spot: " & CitationInfo.LocationMeterNbr.ToString & vbCrLf
                If saOptions(2).Equals("COMMENTS") Then   'do we print Loca Comments on the Ticket?
                    ' The comment is cut to 25 characters and the violation below to 30.
                    documentFormat += "Comment: " & Mid(CitationInfo.LocationCommentsDesc.ToString, 1, 25) & vbCrLf
                End If
                documentFormat += "ENDML" & vbCrLf
                documentFormat += "T 7 1 39 515 Viol: " & Mid(CitationInfo.ViolationDesc.ToString, 1, 30) & vbCrLf
                documentFormat += "T 7 1 39 560 Fine Amount: $" & CitationInfo.ViolationFee.ToString & vbCrLf
                If CitationInfo.ViolationFeeDesc.ToString.Length > 0 Then
                    documentFormat += "T 7 1 39 605 (" & CitationInfo.ViolationFeeDesc.ToString & ")" & vbCrLf
                End If
                If saOptions(0).Equals("TEST TICKET") Then   'is this a Test Citation ?
                    documentFormat += "CENTER" & vbCrLf
                    documentFormat += "T 7 0 0 650 TEST CITATION... PLEASE VOID..." & vbCrLf
                End If
                documentFormat += "T 0 2 2 665 -------------------------------------------------------" & vbCrLf
                documentFormat += "CENTER" & vbCrLf
                documentFormat += "T 7 0 0 685 Vehicle Information" & vbCrLf
                documentFormat += "LEFT" & vbCrLf
                documentFormat += "T 0 2 1 705 -------------------------------------------------------" & vbCrLf
                documentFormat += "ML 25" & vbCrLf
                documentFormat += "T 7 0 39 725" & vbCrLf
                documentFormat += "Plate Info: " & CitationInfo.PlateStateCode.ToString & " " & CitationInfo.PlateNbr.ToString & " " & CitationInfo.PlateTypeCode.ToString & vbCrLf
                documentFormat += "Make: " & CitationInfo.VehMakeDesc.ToString & " " & vbCrLf
                documentFormat += "Model: " & CitationInfo.VehModelDesc.ToString & " " & vbCrLf
                documentFormat += "Style: " & CitationInfo.VehStyleDesc.ToString & vbCrLf
                documentFormat += "Color: " & CitationInfo.VehColorDesc.ToString & vbCrLf
                documentFormat += "ENDML" & vbCrLf
                documentFormat += "CENTER" & vbCrLf
                ' Code 128, narrow bar 1, ratio 1, 50 dots tall, at x 10 and y 865. The number is
                ' printed again as text at 920, under the bars.
                documentFormat += "BARCODE 128 1 1 50 10 865 " & CitationInfo.CurrentCitationNbr.ToString & vbCrLf
                documentFormat += "T 7 0 0 920 " & CitationInfo.CurrentCitationNbr.ToString & vbCrLf

                ' On the DataSet path the indicator is upper-cased before this check. On the
                ' GetAgencyInfo path it is compared exactly as read.
                If sOnlinePaymentIndc.Equals("Y") Then
                    documentFormat += "ML 25" & vbCrLf
                    documentFormat += "T 0 2 0 950" & vbCrLf
                    documentFormat += "Online Payment Website: " & vbCrLf
                    documentFormat += sOnlinePaymentUrl & vbCrLf
                    documentFormat += "ENDML" & vbCrLf
                    documentFormat += "LEFT" & vbCrLf
                End If
                If saOptions(1).Equals("WITH HEADER") Then
                    documentFormat += "IL 22 1020 446 1020 35" & vbCrLf
                End If
                documentFormat += "PRINT" & vbCrLf
            End If

            ' Encoding.Default is the device's ANSI code page, and characters it lacks are
            ' replaced. If the printer speaks neither ZPL nor CPCL, documentFormat is "" and no
            ' bytes are sent.
            Return System.Text.Encoding.Default.GetBytes(documentFormat)
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally

        End Try
        ' Reached only after an exception has been shown. The printer then gets a single space
        ' instead of a label.
        Return System.Text.Encoding.Default.GetBytes(" ")
    End Function
    ''' <summary>
    ''' Builds the whole WITH HEADER label into configLabel, which arrives empty from
    ''' getConfigLabel. Positions run through y so that optional lines push everything below them
    ''' down. Agency fields are read again from dsData, with the same GetAgencyInfo fallback.
    ''' </summary>
    Private Sub PrintTicket(ByRef configLabel As String, ByVal dsData As DataSet)
        Dim sAgencyName As String = ""
        Dim sAgencyCity As String = ""
        Dim sAgencyAddress As String = ""
        Dim sAgencyLocHeader As String = ""
        Dim sAgencyLocFooter As String = ""
        Dim saOptions As String() = New String(1) {" ", " "}
        Dim sOnlinePaymentIndc As String = ""
        Dim sOnlinePaymentUrl As String = ""
        Dim sDocumentHeader As String = "Citation"
        Try
            sAgencyName = dsData.Tables(0).Rows(0)("AGENCY_NAME").ToString()
            sAgencyLocHeader = dsData.Tables(0).Rows(0)("AGENCY_DESC_1").ToString()
            sAgencyLocFooter = dsData.Tables(0).Rows(0)("AGENCY_DESC_2").ToString()
            sAgencyAddress = dsData.Tables(0).Rows(0)("ADDRESS_LINE_1").ToString()
            sAgencyCity = dsData.Tables(0).Rows(0)("CITY_NM").ToString() + ", " + dsData.Tables(0).Rows(0)("STATE_CD").ToString() + " " + dsData.Tables(0).Rows(0)("ZIP_CD").ToString()
            saOptions = (dsData.Tables(0).Rows(0)("NOTES3").ToString().Trim().ToUpper() & "~~").Split("~"c)
            sOnlinePaymentIndc = dsData.Tables(0).Rows(0)("USE_PAYMENT_SYSTEM_IND").ToString().Trim().ToUpper()
            sOnlinePaymentUrl = dsData.Tables(0).Rows(0)("PAYMENT_URL_TXT").ToString().Trim()
            If dsData.Tables(0).Rows(0)("NOTES2").ToString().Trim().Trim().Length > 0 Then
                sDocumentHeader = dsData.Tables(0).Rows(0)("NOTES2").ToString().Trim()
            End If
        Catch ex As Exception
            Dim sAgency As String = GetAgencyInfo()
            Dim agencyFields As String() = sAgency.Split("~"c)
            sAgencyName = agencyFields(0)
            sAgencyLocHeader = agencyFields(1)
            sAgencyLocFooter = agencyFields(2)
            sAgencyAddress = agencyFields(3)
            sAgencyCity = agencyFields(5) + ", " + agencyFields(6) + " " + agencyFields(7)
            sOnlinePaymentIndc = agencyFields(8)
            sOnlinePaymentUrl = agencyFields(9)
            If agencyFields.Length > 10 Then
                sDocumentHeader = agencyFields(10).Trim()
            End If
        End Try

        Dim y As Integer     '-- used for LINE-BY-LINE spacing
        Try
            y += 60
            configLabel += "CENTER" & vbCrLf
            configLabel += "T 5 0 0 10 PARKING VIOLATION" & vbCrLf
            configLabel += "LEFT" & vbCrLf
            configLabel += "IL 22 35 446 35 17" & vbCrLf

            'center agency name and client set info
            configLabel += "CENTER" & vbCrLf
            configLabel += "T 5 1 0 " & y.ToString & " " & sAgencyName & vbCrLf
            'notice header if it exists
            If sAgencyLocHeader.Trim.Length > 0 Then
                y += 55
                configLabel += "T 5 0 0 " & y.ToString & " " & sAgencyLocHeader & vbCrLf
            End If
            'notice header if it exists
            y = 115
            ' y was set back to 115 just above, whether or not the location header printed. So the
            ' footer, address and city land at 145, 182 and 216, the underline at 242 and the
            ' citation title at 280, about where the fixed 1200-dot layout in getConfigLabel puts
            ' them.
            If sAgencyLocFooter.Trim.Length > 0 Then
                y += 30
                configLabel += "T 5 0 0 " & y.ToString & " " & sAgencyLocFooter & vbCrLf
            End If
            'notice header if it exists
            If sAgencyAddress.Trim.Length > 0 Then
                y += 37
                configLabel += "T 5 0 0 " & y.ToString & " " & sAgencyAddress & vbCrLf
            End If
            'notice header if it exists
            If sAgencyCity.Trim.Length > 0 Then
                y += 34
                configLabel += "T 5 0 0 " & y.ToString & " " & sAgencyCity & vbCrLf
            End If

            'underline for Agency Name & Set
            y += 26
            configLabel += "LEFT" & vbCrLf
            configLabel += "IL 22 " & y.ToString & " 446 " & y.ToString & " 17" & vbCrLf

            'success info
            y += 38
            configLabel += "CENTER" & vbCrLf
            configLabel += "T 7 1 0 " & y.ToString & " " & sDocumentHeader & " # " & CitationInfo.CurrentCitationNbr.ToString & vbCrLf
            configLabel += "LEFT" & vbCrLf

            y += 60
            configLabel += "ML 25" & vbCrLf
            configLabel += "T 7 0 39 " & y.ToString & vbCrLf
            configLabel += "Issue Date: " & CitationInfo.CitationDate.ToShortDateString & vbCrLf
            configLabel += "Issue Time: " & CitationInfo.CitationDate.ToShortTimeString & vbCrLf
            configLabel += CitationInfo.LoginFullName.ToString & vbCrLf
            ' The three ML lines above (date, time, officer) take 25 dots each, which gives 75.
            ' Each later line in this ML block adds its own 25 per printed line.
            y += 75
            If CitationInfo.LocationDesc.ToString.Length > 20 Then
                y += 50
                ' Values over 20 characters break at the last space within the first 20.
                ' LastIndexOf gives that space's 0-based index, and used as a Mid length it ends
                ' the first part just before the space. For "123 MAIN STREET NORTH SIDE" the index
                ' is 15, so it prints "123 MAIN STREET -" and then " NORTH SIDE", with the second
                ' part at most 20 characters. With no space in the first 20, it breaks after the
                ' 20th character.
                configLabel += "Location: " + Mid(CitationInfo.LocationDesc.ToString, 1, LastSpaceWithin(CitationInfo.LocationDesc.ToString, 20)) + " -" & vbCrLf
                configLabel += "          " + Mid(CitationInfo.LocationDesc.ToString, LastSpaceWithin(CitationInfo.LocationDesc.ToString, 20) + 1, 20) + vbCrLf
            Else
                y += 25
                configLabel += "Location: " + CitationInfo.LocationDesc.ToString + vbCrLf
            End If
            If CitationInfo.LocationMeterNbr.ToString.Length > 18 Then
                y += 50
                configLabel += "Meter/Spot: " + Mid(CitationInfo.LocationMeterNbr.ToString, 1, LastSpaceWithin(CitationInfo.LocationMeterNbr.ToString, 18)) + " -" & vbCrLf
                configLabel += "            " + Mid(CitationInfo.LocationMeterNbr.ToString, LastSpaceWithin(CitationInfo.LocationMeterNbr.ToString, 18) + 1, 20) + vbCrLf
            Else
                y += 25
                configLabel += "Meter/Spot: " + CitationInfo.LocationMeterNbr.ToString + vbCrLf
            End If
            If saOptions(2).Equals("COMMENTS") Then
                If CitationInfo.LocationCommentsDesc.ToString.Length > 20 Then
                    y += 65
                    configLabel += "Comment: " + Mid(CitationInfo.LocationCommentsDesc.ToString, 1, LastSpaceWithin(CitationInfo.LocationCommentsDesc.ToString, 20)) + " -" & vbCrLf
                    configLabel += Mid(CitationInfo.LocationCommentsDesc.ToString, LastSpaceWithin(CitationInfo.LocationCommentsDesc.ToString, 20) + 1, 30) + vbCrLf
                Else
                    y += 40
                    configLabel += "Comment: " + CitationInfo.LocationCommentsDesc.ToString + vbCrLf
                End If
            End If
            configLabel += "ENDML" & vbCrLf
            ' This uses the same split as Location, but these T lines are outside ML. So the
            ' second part, up to 30 characters, gets its own y, 45 dots lower.
            If CitationInfo.ViolationDesc.ToString.Length > 20 Then
                configLabel += "T 7 1 39 " + y.ToString + " Viol: " + Mid(CitationInfo.ViolationDesc.ToString, 1, LastSpaceWithin(CitationInfo.ViolationDesc.ToString, 20)) & " -" & vbCrLf
                y += 45
                configLabel += "T 7 1 39 " + y.ToString + "" + Mid(CitationInfo.ViolationDesc.ToString, LastSpaceWithin(CitationInfo.ViolationDesc.ToString, 20) + 1, 30) + vbCrLf
                y += 45
            Else
                configLabel += "T 7 1 39 " + y.ToString + " Viol: " + Mid(CitationInfo.ViolationDesc.ToString, 1, 30) + vbCrLf
                y += 45
            End If
            configLabel += "T 7 1 39 " + y.ToString + " Fine Amount: $" + CitationInfo.ViolationFee.ToString + vbCrLf
            y += 45
            If CitationInfo.ViolationFeeDesc.ToString.Length > 0 Then
                configLabel += "T 7 1 39 " + y.ToString + " (" + CitationInfo.ViolationFeeDesc.ToString + ")" + vbCrLf
                y += 45
            End If
            If saOptions(0).Equals("TEST TICKET") Then
                configLabel += "CENTER" & vbCrLf
                configLabel += "T 7 0 0 " + y.ToString + " TEST CITATION... PLEASE VOID..." + vbCrLf
                y += 15
            End If
            configLabel += "T 0 2 2 " + y.ToString + " -------------------------------------------------------" + vbCrLf
            y += 20
            configLabel += "CENTER" & vbCrLf
            configLabel += "T 7 0 0 " + y.ToString + " Vehicle Information" + vbCrLf
            y += 20
            configLabel += "LEFT" & vbCrLf
            configLabel += "T 0 2 1 " + y.ToString + " -------------------------------------------------------" + vbCrLf
            y += 20
            configLabel += "ML 25" & vbCrLf
            configLabel += "T 7 0 39 " + y.ToString & vbCrLf
            y += 20
            configLabel += "Plate: " + CitationInfo.PlateStateCode.ToString + " " + CitationInfo.PlateNbr.ToString + " " + CitationInfo.PlateTypeCode.ToString + vbCrLf
            y += 20
            configLabel += "Make: " + CitationInfo.VehMakeDesc.ToString + " " + vbCrLf
            y += 20
            configLabel += "Model: " + CitationInfo.VehModelDesc.ToString + " " + vbCrLf
            y += 20
            configLabel += "Style: " + CitationInfo.VehStyleDesc.ToString + vbCrLf
            y += 20
            configLabel += "Color: " + CitationInfo.VehColorDesc.ToString + vbCrLf
            y += 40
            configLabel += "ENDML" + vbCrLf
            configLabel += "CENTER" & vbCrLf

            ' The barcode is 50 dots tall, so the 55-dot step puts the readable citation number
            ' just under the bars.
            configLabel += "BARCODE 128 1 1 50 10 " + y.ToString + " " + CitationInfo.CurrentCitationNbr.ToString + vbCrLf
            y += 55
            configLabel += "T 7 0 0 " + y.ToString + " " + CitationInfo.CurrentCitationNbr.ToString + vbCrLf

            y += 30

            If sOnlinePaymentIndc.Equals("Y") Then
                configLabel += "ML 25" & vbCrLf
                configLabel += "T 0 2 0 " + y.ToString + vbCrLf
                configLabel += "Online Payment Website: " & vbCrLf
                configLabel += sOnlinePaymentUrl & vbCrLf
                configLabel += "ENDML" & vbCrLf
                configLabel += "LEFT" & vbCrLf
                y += 75

            End If
            configLabel += "IL 22 " + y.ToString + " 446 " + y.ToString + " 30" + vbCrLf
            y += 70
            ' The CPCL header has to come first, but the label height is only known once every
            ' line is placed, so it is prepended last using the final y. With all four agency
            ' lines, a short location, meter and violation, and no fee note, comments, test mark
            ' or payment block, y ends at 910 and the header becomes "! 0 200 200 910 1".
            configLabel = "! 0 200 200 " + y.ToString + " 1" & vbCrLf + configLabel
            configLabel += "PRINT" & vbCrLf

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally

        End Try

    End Sub


    ''' <summary>
    ''' The 0-based index of the last space within the first iWidth characters, where a long value
    ''' breaks; iWidth when there is none, so that the value breaks after iWidth characters.
    ''' </summary>
    Private Function LastSpaceWithin(ByVal sText As String, ByVal iWidth As Integer) As Integer
        Dim iSpace As Integer = Mid(sText, 1, iWidth).LastIndexOf(" ")
        If iSpace < 0 Then iSpace = iWidth
        Return iSpace
    End Function

    Private Function GetAgencyInfo() As String
        Dim reader As System.Xml.XmlTextReader = Nothing
        Try
            Dim sFilePath As String = DBUtil.GetXmlPath("XMLData\HH_AGENCY_TB")

            Dim AGENCY_NAME As String = ""
            Dim AGENCY_DESC_1 As String = ""
            Dim AGENCY_DESC_2 As String = ""
            Dim ADDRESS_LINE_1 As String = ""
            Dim ADDRESS_LINE_2 As String = ""
            Dim CITY_NM As String = ""
            Dim STATE_CD As String = ""
            Dim ZIP_CD As String = ""
            Dim sOnlinePaymentIndc As String = ""
            Dim sOnlinePaymentUrl As String = ""
            Dim NOTES2 As String = "Citation"

            ' Read the agency file; it should have one row
            reader = New System.Xml.XmlTextReader(sFilePath)

            ' tell the reader not to send empty lines (whitespaces)
            reader.WhitespaceHandling = System.Xml.WhitespaceHandling.Significant

            ' move to the first row
            reader.Read() ' Should be the AGENCY_DS data set
            reader.Read() ' Should be the <AGENCY_TB> tag with (we hope) one row
            ' Text values in XML are contained within the first child node of the element.  

            While (Not reader.EOF)
                reader.Read()
                If (reader.IsStartElement()) Then
                    ' ReadElementString(name) reads the element and moves past it, and throws if
                    ' the current element has another name. So the file must hold these 17
                    ' elements, starting at AGENCY_NAME, in exactly this order. Any gap or
                    ' reordering ends in the Catch, which shows the message and returns "". Each
                    ' AGENCY_NAME found overwrites the values, so with several rows the last one
                    ' wins.
                    If reader.Name.Equals("AGENCY_NAME") Then
                        AGENCY_NAME = reader.ReadElementString("AGENCY_NAME")
                        AGENCY_DESC_1 = reader.ReadElementString("AGENCY_DESC_1")
                        AGENCY_DESC_2 = reader.ReadElementString("AGENCY_DESC_2")
                        ADDRESS_LINE_1 = reader.ReadElementString("ADDRESS_LINE_1")
                        ADDRESS_LINE_2 = reader.ReadElementString("ADDRESS_LINE_2")
                        CITY_NM = reader.ReadElementString("CITY_NM")
                        STATE_CD = reader.ReadElementString("STATE_CD")
                        ZIP_CD = reader.ReadElementString("ZIP_CD")
                        reader.ReadElementString("PHONE_NBR")
                        reader.ReadElementString("COURT_ID")
                        reader.ReadElementString("NOTES1")
                        NOTES2 = reader.ReadElementString("NOTES2")
                        reader.ReadElementString("CREATED_BY")
                        reader.ReadElementString("CREATED_DT")
                        reader.ReadElementString("ACTIVE_IND")
                        sOnlinePaymentIndc = reader.ReadElementString("USE_PAYMENT_SYSTEM_IND")
                        sOnlinePaymentUrl = reader.ReadElementString("PAYMENT_URL_TXT")
                    End If
                End If
            End While
            reader.Close()
            ' Both callers index this string by position: 0 name, 1-2 descriptions, 3-4 address
            ' lines, 5-7 city, state and zip, 8 payment indicator, 9 URL, 10 NOTES2. Changing the
            ' order means changing both callers.
            Return AGENCY_NAME + "~" + AGENCY_DESC_1 + "~" + AGENCY_DESC_2 + "~" + ADDRESS_LINE_1 + "~" + ADDRESS_LINE_2 + "~" + CITY_NM + "~" + STATE_CD + "~" + ZIP_CD + "~" + sOnlinePaymentIndc + "~" + sOnlinePaymentUrl + "~" + NOTES2
        Catch x As Exception
            If reader IsNot Nothing Then reader.Close()
            lblErrorMsg.Text = x.Message
        Finally
        End Try
        Return ""
    End Function

End Class

End Namespace
