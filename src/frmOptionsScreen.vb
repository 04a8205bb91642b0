' Fills the option lists from XML lookup tables, restores the user's saved choices into them, and
' writes the choices back through UserPref when Save is picked. The form also turns the device
' wakeup launch on or off through Win32.CeRunAppAtEvent. It tracks that state in the shared
' LoginInfo session object. Load must run first so that the lists hold values before a saved ID
' can be selected. Every exit path sets LoginInfo.FormNameToShow to "MainForm" so that the main
' form is shown next.
Imports Microsoft.WindowsCE.Forms
Imports System.Reflection
Public Class frmOptionsScreen

    ''' <summary>
    ''' Session object shared across forms: this form sets FormNameToShow and keeps
    ''' IsWakeupFeatureOn at 1 after registering the wakeup launch and at 0 after clearing it.
    ''' </summary>
    Private LoginInfo As SessionVariables = SessionVariables.GetSingleton()

    Private Sub frmOptionsScreen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '''Populate the drop downs with lookup data

        ''''Get state codes.
        Dim MessageText As String

        ' BindDropdown returns an empty string on success and message text otherwise. Each failed
        ' list is reported on its own and loading carries on, so one bad table leaves just that
        ' list empty.
        MessageText = DBUtil.BindDropdown("XMLData\STATE_CODE", ddPlateState, "CODE_ID", "DESCRIPTION")
        If MessageText.Length > 0 Then
            MsgBox(MessageText, MsgBoxStyle.Critical)
        End If


        ''''Get Plate Types
        MessageText = DBUtil.BindDropdown("XMLData\PLATE_TYPE", ddPlateType, "CODE_ID", "DESCRIPTION")
        If MessageText.Length > 0 Then
            MsgBox(MessageText, MsgBoxStyle.Critical)
        End If


        '''Get Plate Expiry Year
        Call BindStaticDropdown(ddYear, "YEAR")


        ''''Get Vehicle Styles
        MessageText = DBUtil.BindDropdown("XMLData\VEHICLE_STYLE", ddStyle, "CODE_ID", "DESCRIPTION")
        If MessageText.Length > 0 Then
            MsgBox(MessageText, MsgBoxStyle.Critical)
        End If


        ''''Get Violaton Types
        MessageText = DBUtil.BindDropdown("XMLData\HH_VIOLATION_TB", ddViolation, "VIOLATION_ID", "VIOLATION_DESC")
        If MessageText.Length > 0 Then
            MsgBox(MessageText, MsgBoxStyle.Critical)
        End If


        ''''Get Violaton Locations
        MessageText = DBUtil.BindDropdown("XMLData\PARKING_LOCATION", ddLocation, "CODE_ID", "DESCRIPTION")
        If MessageText.Length > 0 Then
            MsgBox(MessageText, MsgBoxStyle.Critical)
        End If


        ''''Get Comments codes
        MessageText = DBUtil.BindDropdown("XMLData\GENERAL_NOTES", ddComment, "CODE_ID", "DESCRIPTION")
        If MessageText.Length > 0 Then
            MsgBox(MessageText, MsgBoxStyle.Critical)
        End If


        ''''Get Printers
        MessageText = DBUtil.BindDropdown("XMLData\ZEBRA_PRINTER", ddPrinter, "CODE_ID", "DESCRIPTION")
        If MessageText.Length > 0 Then
            MsgBox(MessageText, MsgBoxStyle.Critical)
        End If


        ''''Load the user preference object
        Dim userPreference As New UserPref

        ' Any exception while restoring is shown in lblMessage instead of a dialog, and the lists
        ' after the failing step are left unselected.
        Try
            userPreference = UserPref.GetUserPref()

            ' An ID of 0 means nothing was saved; Save writes 0 when a list has no selection. The
            ' lists' values are text, so the IDs are set as text.
            If userPreference.PLATE_STATE_ID > 0 Then
                ddPlateState.SelectedValue = userPreference.PLATE_STATE_ID.ToString
            End If
            If userPreference.PLATE_TYPE_ID > 0 Then
                ddPlateType.SelectedValue = userPreference.PLATE_TYPE_ID.ToString
            End If
            ' The year list holds plain strings with no value member, so it is restored by text,
            ' not by SelectedValue. A file holding no year (Nothing) has Len 0.
            If Len(userPreference.PLATE_EXP_YEAR) > 0 Then
                ddYear.Text = userPreference.PLATE_EXP_YEAR
            End If
            If userPreference.VEH_STYLE_ID > 0 Then
                ddStyle.SelectedValue = userPreference.VEH_STYLE_ID.ToString
            End If
            If userPreference.VIOLATION_ID > 0 Then
                ddViolation.SelectedValue = userPreference.VIOLATION_ID.ToString
            End If
            If userPreference.LOCATION_ID > 0 Then
                ddLocation.SelectedValue = userPreference.LOCATION_ID.ToString
            End If
            If userPreference.COMMENT_ID > 0 Then
                ddComment.SelectedValue = userPreference.COMMENT_ID.ToString
            End If
            If userPreference.PRINTER_ID > 0 Then
                ddPrinter.SelectedValue = userPreference.PRINTER_ID.ToString
            End If
            ' Any positive stored value counts as on, but Save only ever writes 1 or 0.
            If userPreference.RUN_ON_WAKEUP > 0 Then
                chkRunAppOnWakeUp.Checked = True
            Else
                chkRunAppOnWakeUp.Checked = False
            End If


        Catch ex As Exception
            lblMessage.Text = ex.Message

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Runs each time the form gains focus, so the next form is set to the main form even before
    ''' any menu choice is made.
    ''' </summary>
    Private Sub frmOptionsScreen_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        LoginInfo.FormNameToShow = "MainForm"
        ipKeyboard.Enabled = False
    End Sub

#Region " Helper Methods "

    ''' <summary>
    ''' Fills a list with fixed text items instead of table rows. An sTableName other than "MONTH"
    ''' or "YEAR" just leaves the list empty.
    ''' </summary>
    Private Sub BindStaticDropdown(ByRef ddDropDown As ComboBox, ByVal sTableName As String)

        ddDropDown.Items.Clear()

        Dim iCount As Integer

        Select Case sTableName
            Case "MONTH"

                For iCount = 1 To 12
                    ' Builds a two-digit month number plus the first three letters of its name,
                    ' e.g. month 1 becomes "01-Jan" under an English culture.
                    ddDropDown.Items.Add(iCount.ToString.PadLeft(2, "0"c) & "-" & MonthName(iCount, False).Substring(0, 3))
                Next

            Case "YEAR"

                ' Counts down, newest first, from two years ahead to ten years back: 13 entries in
                ' all.
                For iCount = Now.Year + 2 To Now.Year - 10 Step -1
                    ddDropDown.Items.Add(iCount.ToString)
                Next

        End Select
    End Sub

#End Region


    Private Sub mnuitmSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuitmSave.Click

        ' Starts from the stored record, so any UserPref field not set below keeps its saved
        ' value.
        Dim userPreference As UserPref = UserPref.GetUserPref
        Try

            ' A selected item stores its value as the ID and its shown text as the description.
            ' With no selection the ID is 0 and the description is empty, which Load treats as
            ' nothing saved.
            If ddPlateState.SelectedValue > -1 Then
                userPreference.PLATE_STATE_ID = ddPlateState.SelectedValue
                userPreference.PLATE_STATE_DESC = ddPlateState.Text
            Else
                userPreference.PLATE_STATE_ID = 0
                userPreference.PLATE_STATE_DESC = ""
            End If
            If ddPlateType.SelectedValue > -1 Then
                userPreference.PLATE_TYPE_ID = ddPlateType.SelectedValue
                userPreference.PLATE_TYPE_DESC = ddPlateType.Text
            Else
                userPreference.PLATE_TYPE_ID = 0
                userPreference.PLATE_TYPE_DESC = ""
            End If
            If ddYear.SelectedText.Length > -1 Then
                userPreference.PLATE_EXP_YEAR = ddYear.Text
            Else
                userPreference.PLATE_EXP_YEAR = ""
            End If
            If ddStyle.SelectedValue > -1 Then
                userPreference.VEH_STYLE_ID = ddStyle.SelectedValue
                userPreference.VEH_STYLE_DESC = ddStyle.Text
            Else
                userPreference.VEH_STYLE_ID = 0
                userPreference.VEH_STYLE_DESC = ""
            End If
            If ddViolation.SelectedValue > -1 Then
                userPreference.VIOLATION_ID = ddViolation.SelectedValue
                userPreference.VIOLATION_DESC = ddViolation.Text
            Else
                userPreference.VIOLATION_ID = 0
                userPreference.VIOLATION_DESC = ""
            End If

            If ddLocation.SelectedValue > -1 Then
                userPreference.LOCATION_ID = ddLocation.SelectedValue
                userPreference.LOCATION_DESC = ddLocation.Text
            Else
                userPreference.LOCATION_ID = 0
                userPreference.LOCATION_DESC = ""
            End If

            If ddComment.SelectedValue > -1 Then
                userPreference.COMMENT_ID = ddComment.SelectedValue
                userPreference.COMMENT_DESC = ddComment.Text
            Else
                userPreference.COMMENT_ID = 0
                userPreference.COMMENT_DESC = ""
            End If

            ' Unlike the other lists, the printer is kept only when its value is above 0.
            If ddPrinter.SelectedValue > 0 Then
                userPreference.PRINTER_ID = ddPrinter.SelectedValue
                userPreference.PRINTER_DESC = ddPrinter.Text
                ' The printer's MAC address is read from the same ZEBRA_PRINTER table, from the
                ' row whose CODE_ID matches the selected value. Later code can then reach the
                ' printer without another lookup.
                userPreference.PRINTER_MAC_ADDRESS = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\ZEBRA_PRINTER"), "CODE_ID", CStr(ddPrinter.SelectedValue), "PRINTER_MAC_ADDRESS")
            Else
                userPreference.PRINTER_ID = 0
                userPreference.PRINTER_DESC = ""
                userPreference.PRINTER_MAC_ADDRESS = ""
            End If

            If chkRunAppOnWakeUp.Checked = True Then
                userPreference.RUN_ON_WAKEUP = 1
                ' Registers only when the session says the launch is off, so saving again with the
                ' box still checked does not register twice.
                If LoginInfo.IsWakeupFeatureOn = 0 Then
                    SetWakeupOn()
                    LoginInfo.IsWakeupFeatureOn = 1

                End If
            Else
                ' Unchecking always clears the registration, even if the session already shows it
                ' off.
                userPreference.RUN_ON_WAKEUP = 0
                SetWakeupOff()
                LoginInfo.IsWakeupFeatureOn = 0
            End If

            ' The form closes and hands back to the main form only on a successful save. On
            ' failure it stays open with the message shown.
            If UserPref.SaveUserPref(userPreference) Then

                MsgBox("User preference saved successfully.", MsgBoxStyle.Information, "Success")
                lblMessage.Text = "User preference saved..."
                LoginInfo.FormNameToShow = "MainForm"
                Me.Close()
            Else
                lblMessage.Text = "Error saving ser preference..."

            End If

        Catch ex As Exception
            lblMessage.Text = ex.Message

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Clears every list and then saves at once, so each stored ID becomes 0 with an empty
    ''' description. The wakeup checkbox is not touched, so its current state is saved as it is.
    ''' </summary>
    Private Sub mnuItmClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuItmClear.Click
        ddPlateState.SelectedIndex = -1
        ddPlateState.SelectedIndex = -1
        ddPlateType.SelectedIndex = -1
        ddPlateType.SelectedIndex = -1
        ddYear.SelectedIndex = -1
        ddYear.SelectedIndex = -1
        ddStyle.SelectedIndex = -1
        ddStyle.SelectedIndex = -1
        ddViolation.SelectedIndex = -1
        ddViolation.SelectedIndex = -1
        ddLocation.SelectedIndex = -1
        ddLocation.SelectedIndex = -1
        ddComment.SelectedIndex = -1
        ddComment.SelectedIndex = -1
        ddPrinter.SelectedIndex = -1
        ddPrinter.SelectedIndex = -1

        ' Sender and event arguments are passed as Nothing; the save handler does not read them. A
        ' successful save also closes this form.
        mnuitmSave_Click(Nothing, Nothing)
    End Sub


    ''' <summary>
    ''' Builds the path of PellaLia.exe in the folder of the running assembly. Calling with
    ''' NotificationEvent.None first removes the program from every event, so the Wakeup call leaves
    ''' one registration only.
    ''' </summary>
    Private Sub SetWakeupOn()

        Dim path As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
        path = path & "\PellaLia.exe"
        Win32.CeRunAppAtEvent(path, NotificationEvent.None)
        Win32.CeRunAppAtEvent(path, NotificationEvent.Wakeup)
    End Sub
    ''' <summary>
    ''' Uses the same path as SetWakeupOn. NotificationEvent.None removes the program from all
    ''' events, so it no longer starts on wakeup.
    ''' </summary>
    Private Sub SetWakeupOff()

        Dim path As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
        path = path & "\PellaLia.exe"
        Win32.CeRunAppAtEvent(path, NotificationEvent.None)

    End Sub

    ''' <summary>
    ''' Leaves without saving, so any list changes made on this visit are lost.
    ''' </summary>
    Private Sub mnuItmClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuItmClose.Click
        LoginInfo.FormNameToShow = "MainForm"
        Me.Close()
    End Sub
End Class
