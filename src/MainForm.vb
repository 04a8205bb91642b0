' Runs a parking-citation workflow on one form that hosts six entry panels (plate check, plate
' info, vehicle, violation, location, review) and opens modal dialogs for login, lists, sync,
' options, a generic viewer and printing. Navigation goes through the shared SessionVariables
' object: a handler writes the next screen name to FormNameToShow and calls ToggleShowPanels,
' which either shows a panel or opens a dialog; when a dialog closes, the choice is made again
' through Activated. Each Next button validates its panel and copies IDs, codes and descriptions
' into the session, looking them up in the XMLData code tables through DBUtil. LoadScreenValues
' refills a panel from the session or from the UserPref defaults. The review panel assigns a
' citation number, and Save builds a Citation record from the session before the printer dialog
' opens.
Imports System.Reflection
Imports System.Data
Imports System.Xml.Serialization
Imports System.IO
Imports System.Runtime.InteropServices

Public Class MainForm

    ''' <summary>
    ''' Both session fields come from SessionVariables.GetSingleton(). Citation values are written
    ''' through Mainforms (the Next buttons) and read back through CitationInfoValues (the review
    ''' and save code), so the screens agree only while both names reach one shared object.
    ''' </summary>
    Dim Mainforms As SessionVariables = SessionVariables.GetSingleton()
    Dim CitationInfoValues As SessionVariables = SessionVariables.GetSingleton()
    ''' <summary>
    ''' Preference defaults for the entry panels. Every read of it in this form sits inside a Try,
    ''' so a missing preference record, or a failure reading one, only leaves that default unset.
    ''' </summary>
    Dim dsUserPref As UserPref
    ''' <summary>
    ''' Each dialog field gets a new form in ToggleShowPanels for a single ShowDialog call, and that
    ''' form is disposed as soon as the call returns; no instance is reused on a later visit.
    ''' </summary>
    Private frmGenericViewer As frmGenericViewer
    Private frmCitations As frmCitationList
    Private frmSync As frmSyncScreen
    Private frmOptions As frmOptionsScreen
    Private frmAbout As frmAboutScreen
    Private frmLogin As Login
    Private frmMainView As MainView
    ''' <summary>
    ''' Created along with the form, shown by the constructor while the lists bind, and closed by
    ''' the Load handler.
    ''' </summary>
    Dim splashScreen As New _Raltanor_Splash
    Private dtDateStamp As Date
#Region "Public Events"

#End Region
#Region "Public Methods"
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' The form stays disabled while the splash is up and the drop-down lists are being bound;
        ' the Load handler enables it again.
        Me.Enabled = False
        'show splash screen
        splashScreen.Owner = Me
        splashScreen.Show()
        ' DoEvents lets the splash paint before LoadDropDowns blocks the UI thread with its
        ' binding work.
        Application.DoEvents()
        Cursor.Current = Cursors.WaitCursor
        LoadDropDowns()
        ' Seeds navigation so that the first Activated pass opens the login dialog instead of
        ' falling through to the main view.
        Mainforms.FormNameToShow = "Login"
    End Sub
#End Region
    ''' <summary>
    ''' Runs after the constructor has bound the lists. It reveals the form, closes the splash and
    ''' reads the preferences again, because LoadDropDowns read them before anyone logged in.
    ''' </summary>
    Private Sub PellaLia_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Enabled = True
        Me.Visible = True
        splashScreen.Close()
        dsUserPref = UserPref.GetUserPref()
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Activated fires when this form is first shown, and ToggleShowPanels raises it again whenever
    ''' a dialog that it opened closes (ActivateAgain; Mono does not raise it on that close). Each
    ''' dialog can set FormNameToShow before closing, and this handler then shows the screen it
    ''' chose, so this is the main navigation loop.
    ''' </summary>
    Private Sub MainForm_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        Cursor.Current = Cursors.WaitCursor
        ' While a modal dialog is open, control stays inside this call. The wake-up check below
        ' runs only after ToggleShowPanels returns.
        ToggleShowPanels()
        Try
            ' The wake-up registration is done once while the option is on, guarded by
            ' IsWakeupFeatureOn, which Options resets when it turns it off. The empty Catch
            ' covers dsUserPref being Nothing, so a failure here never blocks showing the screen.
            If dsUserPref.RUN_ON_WAKEUP > 0 AndAlso Mainforms.IsWakeupFeatureOn = 0 Then
                SetWakeupOn()
                Mainforms.IsWakeupFeatureOn = 1
            End If
        Catch ex As Exception
        End Try
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Raises Activated once more, after the handler that showed the dialog has returned, as the
    ''' device does when a dialog owned by this form closes.
    ''' </summary>
    Private Sub ActivateAgain()
        ' BeginInvoke posts the call to the message queue instead of making it directly. The
        ' dialog case in ToggleShowPanels therefore returns and the stack unwinds before the next
        ' screen is chosen, so repeated dialog round-trips do not nest calls.
        BeginInvoke(New EventHandler(AddressOf MainForm_Activated), Me, EventArgs.Empty)
    End Sub
    ''' <summary>
    ''' Registers the executable to be started when the device wakes. The option check and the
    ''' IsWakeupFeatureOn flag in MainForm_Activated make this run once per session while the
    ''' preference is on.
    ''' </summary>
    Private Sub SetWakeupOn()
        Dim currentPath As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
        ' The file name is a fixed literal appended to the folder of the executing assembly; it is
        ' not taken from Assembly.Location itself.
        currentPath &= "\PellaLia.exe"
        ' On Windows CE, calling CeRunAppAtEvent with the None event removes the application's
        ' existing event registrations. Doing that first means the Wakeup call that follows leaves
        ' a single registration instead of adding another one.
        Win32.CeRunAppAtEvent(currentPath, NotificationEvent.None)
        Win32.CeRunAppAtEvent(currentPath, NotificationEvent.Wakeup)
    End Sub
    ''' <summary>
    ''' The single dispatcher for every screen change, keyed on FormNameToShow. Panel names only
    ''' switch the visible panel and return, leaving the form waiting for a button. Dialog names
    ''' open a modal form, dispose it and call ActivateAgain, so whatever FormNameToShow the dialog
    ''' left decides the next screen. A dialog that closes without changing FormNameToShow is opened
    ''' again on the next pass.
    ''' </summary>
    Private Sub ToggleShowPanels()
        Cursor.Current = Cursors.Default
        Select Case Mainforms.FormNameToShow
            Case "CloseApp"
                ' Exit ends the message loop once control returns to it; the other screen cases
                ' are not reached.
                Application.Exit()
            Case "Login"
                ' A caller that sets CallingFormName to ReloadDropDowns before asking for login
                ' gets every list rebound first. The name is then cleared so that the reload
                ' happens only once.
                If Mainforms.CallingFormName = "ReloadDropDowns" Then
                    LoadDropDowns()
                End If
                Mainforms.CallingFormName = ""
                frmLogin = New Login
                frmLogin.Text = Me.Text
                frmLogin.Owner = Me
                frmLogin.ShowDialog()
                frmLogin.Dispose()
                dsUserPref = UserPref.GetUserPref() 'the preferences of the officer who logged in
                ' The next Activated pass goes to whatever screen the login dialog chose.
                ActivateAgain()
            ' The session's screen names differ from ShowPanel's keys (PlateInfoEntry becomes
            ' PlateInfo, CitationReview becomes Review, and so on). None of these cases calls
            ' ActivateAgain, because the panel stays on this form.
            Case "ValidatePlate"
                ShowPanel("ValidatePlate")
            Case "PlateInfoEntry"
                ShowPanel("PlateInfo")
            Case "VehicleInfoEntry"
                ShowPanel("VehicleInfo")
            Case "ViolationInfoEntry"
                ShowPanel("Violation")
            Case "LocationInfoEntry"
                ShowPanel("LocationInfo")
            Case "CitationReview"
                ShowPanel("Review")
            Case "GenericViewer"
                ' Every dialog case follows the same pattern: new instance, caption copied from
                ' this form, owner set so it stays above this form, blocking ShowDialog, Dispose,
                ' then a fresh dispatch.
                frmGenericViewer = New frmGenericViewer
                frmGenericViewer.Text = Me.Text
                frmGenericViewer.Owner = Me
                frmGenericViewer.ShowDialog()
                frmGenericViewer.Dispose()
                ActivateAgain()
            Case "PrintCitation"
                ' The printer dialog comes from the Zebra SDK and is held in a local rather than a
                ' field. It is reached only through btnSaveAndPrint after a successful save.
                Dim oPrinter As New ZebraDevelopmentSDK.frmPrinterConnection
                oPrinter.Text = Me.Text
                oPrinter.Owner = Me
                oPrinter.ShowDialog()
                oPrinter.Dispose()
                ActivateAgain()
            Case "CitationList"
                frmCitations = New frmCitationList
                frmCitations.Text = Me.Text
                frmCitations.Owner = Me
                frmCitations.ShowDialog()
                frmCitations.Dispose()
                ActivateAgain()
            Case "SyncCitations"
                frmSync = New frmSyncScreen
                frmSync.Text = Me.Text
                frmSync.Owner = Me
                frmSync.ShowDialog()
                frmSync.Dispose()
                ActivateAgain()
            Case "UserPref"
                frmOptions = New frmOptionsScreen
                frmOptions.Text = Me.Text
                frmOptions.Owner = Me
                frmOptions.ShowDialog()
                frmOptions.Dispose()
                dsUserPref = UserPref.GetUserPref() 'the preferences just saved
                ActivateAgain()
            Case "About"
                frmAbout = New frmAboutScreen
                frmAbout.Text = Me.Text
                frmAbout.Owner = Me
                frmAbout.ShowDialog()
                frmAbout.Dispose()
                ActivateAgain()
            ' Catches MainView, which the menu handlers set, and any name not listed above. An
            ' unrecognised name therefore lands on the main view dialog, which can also rebind the
            ' lists when asked through CallingFormName.
            Case Else
                If Mainforms.CallingFormName = "ReloadDropDowns" Then
                    LoadDropDowns()
                End If
                frmMainView = New MainView
                frmMainView.Text = Me.Text
                frmMainView.Owner = Me
                frmMainView.ShowDialog()
                frmMainView.Dispose()
                ActivateAgain()
        End Select
    End Sub
    ''' <summary>
    ''' Enables the on-screen keyboard, hides all six panels, then loads values into and shows the
    ''' one that was asked for. After a known name exactly one panel is visible; Login and any
    ''' unknown name leave every panel hidden.
    ''' </summary>
    Private Sub ShowPanel(ByVal sPanelName As String)
        ipKeyboard.Enabled = True
        pnlValidatePlate.Hide()
        pnlPlateInfoEntry.Hide()
        pnlVehicleInfo3.Hide()
        pnlLocationInfo5.Hide()
        pnlViolation.Hide()
        pnlReview.Hide()
        Select Case sPanelName
            Case "Login"
                ' LoadScreenValues has no Login case, so this branch loads nothing and shows no
                ' panel.
                LoadScreenValues("Login")
            Case "ValidatePlate"
                LoadScreenValues("ValidatePlate")
                pnlValidatePlate.Show()
            Case "PlateInfo"
                LoadScreenValues("PlateInfo")
                pnlPlateInfoEntry.Show()
            Case "VehicleInfo"
                LoadScreenValues("VehicleInfo")
                pnlVehicleInfo3.Show()
            Case "LocationInfo"
                LoadScreenValues("LocationInfo")
                pnlLocationInfo5.Show()
            Case "Violation"
                LoadScreenValues("Violation")
                pnlViolation.Show()
            Case "Review"
                ' The review panel is a read-only list, so the input keyboard is turned off there
                ' and turned back on when any entry panel is shown.
                ipKeyboard.Enabled = False
                LoadScreenValues("Review")
                pnlReview.Show()
        End Select
    End Sub
    ''' <summary>
    ''' Each panel is filled with the same precedence: the value already in the session for this
    ''' citation, then the officer's preference, then a fixed lookup or the current year. Because of
    ''' this, going back and forth between panels keeps earlier entries.
    ''' </summary>
    Private Sub LoadScreenValues(ByVal sPanelName As String)
        ' The lists' values are text (ReadXml makes every column a string), so IDs are set as text.
        Select Case sPanelName
            Case "ValidatePlate"
                ' An empty citation number marks a new citation. In that case every entry control
                ' on every panel is reset, so nothing from the previous citation shows up on the
                ' later panels.
                If Mainforms.CurrentCitationNbr = "" Then
                    txtValPlateNbr.Text = ""
                    ddValPlateState.SelectedIndex = -1
                    ddValPlateState.SelectedValue = "0"
                    txtPlateNbr.Text = ""
                    ddPlateState.SelectedIndex = -1
                    ddPlateState.SelectedValue = "0"
                    ddYear.SelectedIndex = -1
                    ddMonth.SelectedIndex = -1
                    ddMake.SelectedIndex = -1
                    ddMake.SelectedValue = "0"
                    ddModel.SelectedIndex = -1
                    ddModel.SelectedValue = "0"
                    ddColor.SelectedIndex = -1
                    ddColor.SelectedValue = "0"
                    ddStyle.SelectedIndex = -1
                    ddStyle.SelectedValue = "0"
                    ddViolation.SelectedIndex = -1
                    ddViolation.SelectedValue = "0"
                    txtViolationFee.Text = ""
                    txtViolationFeeDesc.Text = ""
                    ddLocation.SelectedIndex = -1
                    ddLocation.SelectedValue = "0"
                    txtMeterNbr.Text = ""
                    txtLocationComments.Text = ""
                End If
                Try
                    ' The plate state defaults to the preferred state ID when it is positive.
                    ' Otherwise it uses the CODE_ID whose CODE_DESC in STATE_CODE is the literal
                    ' Michigan.
                    If dsUserPref.PLATE_STATE_ID > 0 Then
                        ddValPlateState.SelectedValue = dsUserPref.PLATE_STATE_ID.ToString
                    Else
                        ' The Items.Count guard skips the default when the state list failed to
                        ' bind and is empty.
                        If ddValPlateState.Items.Count > 0 Then
                            ddValPlateState.SelectedValue = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\STATE_CODE"), "CODE_DESC", "Michigan", "CODE_ID")
                        End If
                    End If
                Catch ex As Exception
                    ' Reached when reading the preference throws, for example when dsUserPref is
                    ' Nothing. It applies the same fixed-state fallback.
                    If ddValPlateState.Items.Count > 0 Then
                        ddValPlateState.SelectedValue = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\STATE_CODE"), "CODE_DESC", "Michigan", "CODE_ID")
                    End If
                End Try
            Case "PlateInfo"
                ' The stored plate number is shown upper-cased, matching the KeyUp handlers that
                ' upper-case typed text.
                txtPlateNbr.Text = Mainforms.PlateNbr.ToUpper
                If Mainforms.PlateStateID > 0 Then ddPlateState.SelectedValue = Mainforms.PlateStateID.ToString
                ' Whether a plate type has been chosen is judged from the stored code text, not
                ' the ID. The preferred type is used only while that code is blank.
                If Not Mainforms.PlateTypeCode.Trim.Equals("") Then
                    ddPlateType.SelectedValue = Mainforms.PlateTypeID.ToString
                Else
                    Try
                        If dsUserPref.PLATE_TYPE_ID > 0 Then
                            ddPlateType.SelectedValue = dsUserPref.PLATE_TYPE_ID.ToString
                        End If
                    Catch ex As Exception
                    End Try
                End If
                ' Month and year are set through Text, so the stored strings must match list items
                ' exactly, for example 03-Mar for the month and the four-digit year as
                ' BindStaticDropdown writes them.
                If Not Mainforms.ExpDateMonth.Trim.Equals("") Then ddMonth.Text = Mainforms.ExpDateMonth
                If Not Mainforms.ExpDateYear.Trim.Equals("") Then
                    ddYear.Text = Mainforms.ExpDateYear
                Else
                    ' A blank stored year takes the preferred year when it is non-empty. If
                    ' reading the preference throws, the current year is used; an empty preferred
                    ' year leaves the list as it was.
                    Try
                        If dsUserPref.PLATE_EXP_YEAR.Trim.Length > 0 Then
                            ddYear.Text = dsUserPref.PLATE_EXP_YEAR
                        End If
                    Catch ex As Exception
                        ddYear.Text = Now.Year.ToString
                    End Try
                End If
            Case "VehicleInfo"
                ' The make is restored only when both its code and a positive ID are stored,
                ' because the model file name is built from the code.
                If Not Mainforms.VehMakeCode.Trim.Equals("") AndAlso Mainforms.VehMakeID > 0 Then
                    ddMake.SelectedValue = Mainforms.VehMakeID.ToString
                    'bind models based on the veh make selection
                    Dim strModelXmlName As String = "XMLData\VEHICLE_MODEL_" & Mainforms.VehMakeCode
                    ' Models are rebound explicitly because ddMake's SelectedIndexChanged fires
                    ' only when the index actually changes. Without this, restoring the same make
                    ' would leave the model list from another make, or empty, before the model ID
                    ' is set.
                    Dim strModelBindError As String = DBUtil.BindDropdown(strModelXmlName, ddModel, "CODE_ID", "DESCRIPTION")
                    If strModelBindError.Length > 0 Then
                        lblVehicleInfoHdr.Text = strModelBindError
                    End If
                    ' A model ID of zero means no model was chosen, and the list is left with no
                    ' selection.
                    If Mainforms.VehModelID > 0 Then ddModel.SelectedValue = Mainforms.VehModelID.ToString
                End If
                ' Color and style follow the same rule as plate type: the stored code decides
                ' whether a choice exists. Style alone falls back to the preference.
                If Not Mainforms.VehColorCode.Trim.Equals("") Then ddColor.SelectedValue = Mainforms.VehColorID.ToString
                If Not Mainforms.VehStyleCode.Trim.Equals("") Then
                    ddStyle.SelectedValue = Mainforms.VehStyleID.ToString
                Else
                    Try
                        If dsUserPref.VEH_STYLE_ID > 0 Then
                            ddStyle.SelectedValue = dsUserPref.VEH_STYLE_ID.ToString
                        End If
                    Catch ex As Exception
                    End Try
                End If
            Case "Violation"
                ' A positive stored violation ID brings back the fee and fee description saved
                ' with it. Otherwise the preferred violation is selected and its FEE_AMT and
                ' FEE_DESC are read from HH_VIOLATION_TB by VIOLATION_ID.
                If Mainforms.ViolationID > 0 Then
                    ddViolation.SelectedValue = Mainforms.ViolationID.ToString
                    txtViolationFee.Text = Mainforms.ViolationFee
                    txtViolationFeeDesc.Text = Mainforms.ViolationFeeDesc
                Else
                    Try
                        If dsUserPref.VIOLATION_ID > 0 Then
                            ddViolation.SelectedValue = dsUserPref.VIOLATION_ID.ToString
                            txtViolationFee.Text = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\HH_VIOLATION_TB"), "VIOLATION_ID", dsUserPref.VIOLATION_ID, "FEE_AMT")
                            txtViolationFeeDesc.Text = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\HH_VIOLATION_TB"), "VIOLATION_ID", dsUserPref.VIOLATION_ID, "FEE_DESC")
                        End If
                    Catch ex As Exception
                    End Try
                End If
                ' The fee boxes are always disabled, so the fee shown always comes from the
                ' violation table, through this load or through ddViolation_SelectedIndexChanged,
                ' never from typing.
                txtViolationFee.Enabled = False
                txtViolationFeeDesc.Enabled = False
            Case "LocationInfo"
                ' The location takes the stored ID when it is positive, otherwise the preferred
                ' location ID.
                If Mainforms.LocationID > 0 Then
                    ddLocation.SelectedValue = Mainforms.LocationID.ToString
                Else
                    Try
                        If dsUserPref.LOCATION_ID > 0 Then
                            ddLocation.SelectedValue = dsUserPref.LOCATION_ID.ToString
                        End If
                    Catch ex As Exception
                    End Try
                End If
                ' The meter number has no preference default and is always copied from the
                ' session, so it is blank on a new citation.
                txtMeterNbr.Text = Mainforms.LocationMeterNbr
                If Mainforms.LocationCommentsDesc.ToString.Trim.Length > 0 Then
                    txtLocationComments.Text = Mainforms.LocationCommentsDesc
                Else
                    Try
                        ' The default comment from GENERAL_NOTES, looked up by the preferred
                        ' COMMENT_ID, is applied only while no location has been stored. Once the
                        ' panel has been saved with a location, blank comments stay blank.
                        If Mainforms.LocationID = 0 Then
                            txtLocationComments.Text = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\GENERAL_NOTES"), "CODE_ID", dsUserPref.COMMENT_ID, "CODE_DESC")
                        End If
                    Catch ex As Exception
                    End Try
                End If
            Case "Review"
                'generate a citation nbr for a new citation if not yet generated
                If CitationInfoValues.CurrentCitationNbr.Equals("") Then
                    Dim strCitationNbr As String
                    strCitationNbr = DBUtil.GenerateCitationNbr()
                    ' DBUtil signals failure by returning text that contains Error. The number
                    ' stays empty, so the next review pass tries again, and FormNameToShow is set
                    ' to send the next dispatch back to location entry.
                    If strCitationNbr.Contains("Error") Then
                        CitationInfoValues.FormNameToShow = "LocationInfoEntry"
                        MsgBox("Error generating citation number!", MsgBoxStyle.Critical, "Citation Nbr Error")
                    Else
                        CitationInfoValues.CurrentCitationNbr = strCitationNbr
                    End If
                End If
                ' Every line below starts with a fixed label that
                ' lstBoxReview_SelectedIndexChanged matches by prefix to open the matching edit
                ' screen. Renaming a label changes where tapping that line leads.
                lstBoxReview.Items.Clear()
                lstBoxReview.Items.Add("Citation #: " & CitationInfoValues.CurrentCitationNbr)
                ' A CitationDate in year 1900 means the citation has not been saved yet, so the
                ' current time is shown. After btnSaveAndPrint stores the save time, that time is
                ' shown instead.
                lstBoxReview.Items.Add("Time: " & IIf(CitationInfoValues.CitationDate.Year = 1900, Now.ToShortDateString & " " & Now.ToShortTimeString, CitationInfoValues.CitationDate.ToShortDateString & " " & CitationInfoValues.CitationDate.ToShortTimeString))
                lstBoxReview.Items.Add("Operator: " & CitationInfoValues.LoginFullName)
                ' An empty permit description produces the exact text Permit: None., which the
                ' list handler excludes from opening the permit viewer.
                If CitationInfoValues.PermitDesc.Equals("") Then
                    lstBoxReview.Items.Add("Permit: None.")
                Else
                    lstBoxReview.Items.Add("Permit: " & CitationInfoValues.PermitDesc)
                End If
                lstBoxReview.Items.Add("Lic: " & CitationInfoValues.PlateStateCode & " " & CitationInfoValues.PlateNbr.Trim & " " & CitationInfoValues.PlateTypeDesc)
                lstBoxReview.Items.Add("Exp: " & CitationInfoValues.ExpDateMonth & "/" & CitationInfoValues.ExpDateYear)
                lstBoxReview.Items.Add("Veh: " & CitationInfoValues.VehMakeDesc & "/" & CitationInfoValues.VehModelDesc & " - " & CitationInfoValues.VehColorCode & "/" & CitationInfoValues.VehStyleCode)
                lstBoxReview.Items.Add("Violation: " & CitationInfoValues.ViolationDesc & " $" & CitationInfoValues.ViolationFee.ToString)
                lstBoxReview.Items.Add("Fee Desc: " & CitationInfoValues.ViolationFeeDesc)
                lstBoxReview.Items.Add("Location: " & CitationInfoValues.LocationDesc)
                lstBoxReview.Items.Add("Comments: " & CitationInfoValues.LocationCommentsDesc)
                lstBoxReview.Items.Add("Meter No.: " & CitationInfoValues.LocationMeterNbr)
        End Select
    End Sub
    ''' <summary>
    ''' Checks the plate against the permit table before any other entry. With a permit, the generic
    ''' viewer shows it and is told to continue to plate info; without one, plate info opens
    ''' directly.
    ''' </summary>
    Private Sub btnCheckPlate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheckPlate.Click
        'validate entry
        If txtValPlateNbr.Text.Trim.Equals("") Then
            MsgBox("Plate number is required.", vbInformation, "Required Field")
            txtValPlateNbr.Focus()
            Exit Sub
        ElseIf ddValPlateState.SelectedIndex = -1 Then
            MsgBox("Plate state is required.", MsgBoxStyle.Information, "Required Field")
            ddValPlateState.Focus()
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor
        Mainforms.PlateNbr = txtValPlateNbr.Text.Trim
        ' The list values are text, so CInt converts the selected state ID for the session's
        ' integer field; the code and description come from the same STATE_CODE row.
        Mainforms.PlateStateID = CInt(ddValPlateState.SelectedValue)
        Mainforms.PlateStateCode = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\STATE_CODE"), "CODE_ID", ddValPlateState.SelectedValue, "CODE_CD")
        Mainforms.PlateStateDesc = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\STATE_CODE"), "CODE_ID", ddValPlateState.SelectedValue, "CODE_DESC")
        ' PlateHasPermit reads the PlateNbr and PlateStateCode just stored above, so those
        ' assignments must come before this call.
        If PlateHasPermit() Then
            Mainforms.CallingFormName = "ValidatePlate" 'set from where this form was called
            Mainforms.RedirectToFormName = "PlateInfoEntry" 'set where this screen will redirect to
            Mainforms.FormNameToShow = "GenericViewer" 'set generic viewer as the next screen to display
        Else
            Mainforms.FormNameToShow = "PlateInfoEntry"
            ' The default cursor is restored only on the direct path; on the permit path the wait
            ' cursor stays until the dispatcher resets it.
            Cursor.Current = Cursors.Default
        End If
        ToggleShowPanels()
    End Sub
    ''' <summary>
    ''' Each key release rewrites the text as trimmed upper case and moves the caret to the end, so
    ''' typing continues at the end after the rewrite.
    ''' </summary>
    Private Sub txtValPlateNbr_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtValPlateNbr.KeyUp
        txtValPlateNbr.Text = txtValPlateNbr.Text.Trim.ToUpper
        txtValPlateNbr.SelectionStart = txtValPlateNbr.Text.Trim.Length
        txtValPlateNbr.SelectionLength = 1
    End Sub
    ''' <summary>
    ''' Looks up the current plate in HH_PLATES_WITH_PERMITS_TB and returns True only when a
    ''' non-empty CODE_ID greater than zero comes back. On True it also sets GenericTableName, so
    ''' that table is the one the generic viewer opens.
    ''' </summary>
    Private Function PlateHasPermit() As Boolean
        Dim strTBName As String
        strTBName = DBUtil.GetXmlPath("XMLData\HH_PLATES_WITH_PERMITS_TB")
        ' The two key columns and the two values are joined with a tilde, and GetFieldValue is
        ' given the pairs together; for a plate ABC123 in state MI the key value sent is
        ' MI~ABC123.
        Dim strPlateHasPermit As String = DBUtil.GetFieldValue(strTBName, "VEH_PLATE_STATE~VEH_PLATE_NBR", Mainforms.PlateStateCode & "~" & Mainforms.PlateNbr, "CODE_ID")
        If strPlateHasPermit.Length > 0 Then
            If CInt(strPlateHasPermit) > 0 Then
                Mainforms.GenericTableName = "HH_PLATES_WITH_PERMITS_TB"
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Fills the month or year list from code instead of an XML table. Any other table name only
    ''' clears the list.
    ''' </summary>
    Private Sub BindStaticDropdown(ByRef ddDropDown As ComboBox, ByVal sTableName As String)
        ddDropDown.Items.Clear()
        Dim iCtr As Integer
        Select Case sTableName
            Case "MONTH"
                For iCtr = 1 To 12
                    ' Each item is a two-digit month, a dash and the first three letters of the
                    ' month name, giving 01-Jan through 12-Dec. The month name comes from
                    ' MonthName, so the letters follow the device culture.
                    ddDropDown.Items.Add(iCtr.ToString.PadLeft(2, "0"c) & "-" & MonthName(iCtr, False).Substring(0, 3))
                Next
            Case "YEAR"
                ' Thirteen years are listed newest first, from two years after the current year
                ' down to ten years before it.
                For iCtr = Now.Year + 2 To Now.Year - 10 Step -1
                    ddDropDown.Items.Add(iCtr.ToString)
                Next
        End Select
    End Sub
    Private Sub txtPlateNbr_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPlateNbr.KeyUp
        txtPlateNbr.Text = txtPlateNbr.Text.Trim.ToUpper
        txtPlateNbr.SelectionStart = txtPlateNbr.Text.Trim.Length
        txtPlateNbr.SelectionLength = 1
    End Sub
    ''' <summary>
    ''' Start over: after confirmation the in-memory citation is cleared through DBUtil and the
    ''' plate check panel is shown. The ValidatePlate load clears the controls only when
    ''' CurrentCitationNbr has become empty.
    ''' </summary>
    Private Sub btnPrev2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrev2.Click
        If MsgBox("Are you sure you want to clear this citation and start a blank one?", MsgBoxStyle.YesNo, "Start Over?") = MsgBoxResult.Yes Then
            DBUtil.ClearCitationInMemory(CitationInfoValues)
            CitationInfoValues.FormNameToShow = "ValidatePlate"
            ToggleShowPanels()
        End If
    End Sub
    ''' <summary>
    ''' Requires plate number, state, type, month and year, stores the type and expiry, then chooses
    ''' the next screen. A new plate or state runs the permit check again; an unchanged plate goes
    ''' straight to vehicle entry.
    ''' </summary>
    Private Sub btnNext2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext2.Click
        'validate entry
        If txtPlateNbr.Text.Trim.Equals("") Then
            MsgBox("Plate number is required.", vbInformation, "Required Field")
            txtPlateNbr.Focus()
            Exit Sub
        ElseIf ddPlateState.SelectedIndex = -1 Then
            MsgBox("Plate state is required.", vbInformation, "Required Field")
            ddPlateState.Focus()
            Exit Sub
        ElseIf ddPlateType.SelectedIndex = -1 Then
            MsgBox("Plate type is required.", vbInformation, "Required Field")
            ddPlateType.Focus()
            Exit Sub
        ElseIf ddMonth.SelectedIndex = -1 Then
            MsgBox("Exp Month is required.", vbInformation, "Required Field")
            ddMonth.Focus()
            Exit Sub
        ElseIf ddYear.SelectedIndex = -1 Then
            MsgBox("Exp Year is required.", vbInformation, "Required Field")
            ddYear.Focus()
            Exit Sub
        End If
        Mainforms.PlateTypeID = CInt(ddPlateType.SelectedValue)
        Mainforms.PlateTypeCode = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\PLATE_TYPE"), "CODE_ID", ddPlateType.SelectedValue, "CODE_CD")
        Mainforms.PlateTypeDesc = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\PLATE_TYPE"), "CODE_ID", ddPlateType.SelectedValue, "CODE_DESC")
        ' Month and year are stored as list text, for example 03-Mar, which LoadScreenValues later
        ' writes back into the lists' Text.
        Mainforms.ExpDateMonth = ddMonth.Text
        Mainforms.ExpDateYear = ddYear.Text
        'query the permits only if the plate number or state changed
        If Mainforms.PlateNbr <> txtPlateNbr.Text.Trim OrElse Mainforms.PlateStateID <> CInt(ddPlateState.SelectedValue) Then
            Mainforms.PlateNbr = txtPlateNbr.Text.Trim.ToUpper
            Mainforms.PlateStateID = CInt(ddPlateState.SelectedValue)
            Mainforms.PlateStateCode = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\STATE_CODE"), "CODE_ID", ddPlateState.SelectedValue, "CODE_CD")
            Mainforms.PlateStateDesc = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\STATE_CODE"), "CODE_ID", ddPlateState.SelectedValue, "CODE_DESC")
            If PlateHasPermit() Then
                Mainforms.CallingFormName = "PlateInfoEntry" 'set from where this form was called
                Mainforms.RedirectToFormName = "VehicleInfoEntry" 'set where this screen will redirect to
                Mainforms.FormNameToShow = "GenericViewer" 'set generic viewer as the next screen to display
            Else
                Mainforms.FormNameToShow = "VehicleInfoEntry"
            End If
        Else
            Mainforms.FormNameToShow = "VehicleInfoEntry"
        End If
        ToggleShowPanels()
    End Sub
    ''' <summary>
    ''' Going back keeps partial vehicle entries without validating them. Each value is stored only
    ''' when its list has a selection, so earlier stored values survive an empty list.
    ''' </summary>
    Private Sub btnPrev3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrev3.Click
        Mainforms.FormNameToShow = "PlateInfoEntry"
        If ddMake.SelectedIndex > -1 Then
            Mainforms.VehMakeID = CInt(ddMake.SelectedValue)
            Mainforms.VehMakeCode = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\VEHICLE_MAKE"), "CODE_ID", ddMake.SelectedValue, "CODE_CD")
            Mainforms.VehMakeDesc = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\VEHICLE_MAKE"), "CODE_ID", ddMake.SelectedValue, "CODE_DESC")
            ' The model is stored only inside the make branch because its lookup file,
            ' VEHICLE_MODEL_ followed by the make code, depends on the make code stored just
            ' above.
            If ddModel.SelectedIndex > -1 Then
                Mainforms.VehModelID = CInt(ddModel.SelectedValue)
                Mainforms.VehModelCode = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\VEHICLE_MODEL_" & Mainforms.VehMakeCode), "CODE_ID", ddModel.SelectedValue, "CODE_CD")
                Mainforms.VehModelDesc = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\VEHICLE_MODEL_" & Mainforms.VehMakeCode), "CODE_ID", ddModel.SelectedValue, "CODE_DESC")
            End If
        End If
        If ddColor.SelectedIndex > -1 Then
            Mainforms.VehColorID = CInt(ddColor.SelectedValue)
            Mainforms.VehColorCode = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\COLOR_CODE"), "CODE_ID", ddColor.SelectedValue, "CODE_CD")
            Mainforms.VehColorDesc = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\COLOR_CODE"), "CODE_ID", ddColor.SelectedValue, "CODE_DESC")
        End If
        If ddStyle.SelectedIndex > -1 Then
            Mainforms.VehStyleID = CInt(ddStyle.SelectedValue)
            Mainforms.VehStyleCode = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\VEHICLE_STYLE"), "CODE_ID", ddStyle.SelectedValue, "CODE_CD")
            Mainforms.VehStyleDesc = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\VEHICLE_STYLE"), "CODE_ID", ddStyle.SelectedValue, "CODE_DESC")
        End If
        ToggleShowPanels()
    End Sub
    ''' <summary>
    ''' Requires all four vehicle lists before storing them and moving on to violation entry.
    ''' </summary>
    Private Sub btnNext3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext3.Click
        If ddMake.SelectedIndex = -1 Then
            MsgBox("Veh. make is required.", vbInformation, "Required Field")
            ddMake.Focus()
            Exit Sub
        ElseIf ddModel.SelectedIndex = -1 Then
            MsgBox("Veh. model is required.", vbInformation, "Required Field")
            ddModel.Focus()
            Exit Sub
        ElseIf ddColor.SelectedIndex = -1 Then
            MsgBox("Veh. color is required.", vbInformation, "Required Field")
            ddColor.Focus()
            Exit Sub
        ElseIf ddStyle.SelectedIndex = -1 Then
            MsgBox("Veh. style is required.", vbInformation, "Required Field")
            ddStyle.Focus()
            Exit Sub
        End If
        Mainforms.VehMakeID = CInt(ddMake.SelectedValue)
        Mainforms.VehMakeCode = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\VEHICLE_MAKE"), "CODE_ID", ddMake.SelectedValue, "CODE_CD")
        Mainforms.VehMakeDesc = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\VEHICLE_MAKE"), "CODE_ID", ddMake.SelectedValue, "CODE_DESC")
        Mainforms.VehModelID = CInt(ddModel.SelectedValue)
        ' VehMakeCode must be stored before these two lookups, since it names the model file they
        ' read.
        Mainforms.VehModelCode = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\VEHICLE_MODEL_" & Mainforms.VehMakeCode), "CODE_ID", ddModel.SelectedValue, "CODE_CD")
        Mainforms.VehModelDesc = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\VEHICLE_MODEL_" & Mainforms.VehMakeCode), "CODE_ID", ddModel.SelectedValue, "CODE_DESC")
        Mainforms.VehColorID = CInt(ddColor.SelectedValue)
        Mainforms.VehColorCode = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\COLOR_CODE"), "CODE_ID", ddColor.SelectedValue, "CODE_CD")
        Mainforms.VehColorDesc = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\COLOR_CODE"), "CODE_ID", ddColor.SelectedValue, "CODE_DESC")
        Mainforms.VehStyleID = CInt(ddStyle.SelectedValue)
        Mainforms.VehStyleCode = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\VEHICLE_STYLE"), "CODE_ID", ddStyle.SelectedValue, "CODE_CD")
        Mainforms.VehStyleDesc = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\VEHICLE_STYLE"), "CODE_ID", ddStyle.SelectedValue, "CODE_DESC")
        Mainforms.FormNameToShow = "ViolationInfoEntry"
        ToggleShowPanels()
    End Sub
    ''' <summary>
    ''' Rebinds the model list from the file for the selected make's CODE_CD, so only that make's
    ''' models are offered. A bind error replaces the vehicle header text so that the officer sees
    ''' it.
    ''' </summary>
    Private Sub ddMake_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddMake.SelectedIndexChanged
        If ddMake.SelectedIndex = -1 Then Exit Sub
        Dim sVehMakeCode As String = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\VEHICLE_MAKE"), "CODE_ID", ddMake.SelectedValue, "CODE_CD")
        Dim strModelXmlName As String = "XMLData\VEHICLE_MODEL_" & sVehMakeCode
        Dim strModelBindError As String = DBUtil.BindDropdown(strModelXmlName, ddModel, "CODE_ID", "DESCRIPTION")
        If strModelBindError.Length > 0 Then
            lblVehicleInfoHdr.Text = "ERROR::: Veh Model Load." & strModelBindError
        End If
    End Sub
    ''' <summary>
    ''' Stores the violation and fee only where present, so going back to vehicle entry keeps what
    ''' was picked here.
    ''' </summary>
    Private Sub btnPrev4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrev4.Click
        If ddViolation.SelectedIndex > -1 Then
            Mainforms.ViolationID = CInt(ddViolation.SelectedValue)
            Mainforms.ViolationDesc = ddViolation.Text
        End If
        If txtViolationFee.Text.Trim.Length > 0 Then Mainforms.ViolationFee = txtViolationFee.Text.Trim
        If txtViolationFeeDesc.Text.Trim.Length > 0 Then Mainforms.ViolationFeeDesc = txtViolationFeeDesc.Text.Trim
        Mainforms.FormNameToShow = "VehicleInfoEntry"
        ToggleShowPanels()
    End Sub
    ''' <summary>
    ''' The fee must be present, not the text 0, numeric and positive. OrElse means the numeric
    ''' comparison runs only after IsNumeric has accepted the text.
    ''' </summary>
    Private Sub btnNext4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext4.Click
        If ddViolation.SelectedIndex = -1 Then
            MsgBox("Violation is required.", vbInformation, "Required Field")
            ddViolation.Focus()
            Exit Sub
        ElseIf txtViolationFee.Text.Trim.Length = 0 OrElse txtViolationFee.Text.Trim.Equals("0") Then
            MsgBox("Fee amt. is required.", vbInformation, "Required Field")
            txtViolationFee.Focus()
            Exit Sub
        ElseIf Not IsNumeric(txtViolationFee.Text.Trim) OrElse txtViolationFee.Text.Trim <= 0.0 Then
            MsgBox("Fee amt. is invalid.", vbInformation, "Required Field")
            txtViolationFee.Focus()
            Exit Sub
        End If
        Mainforms.ViolationID = CInt(ddViolation.SelectedValue)
        Mainforms.ViolationDesc = ddViolation.Text
        Mainforms.ViolationFee = txtViolationFee.Text.Trim
        Mainforms.ViolationFeeDesc = txtViolationFeeDesc.Text.Trim
        Mainforms.FormNameToShow = "LocationInfoEntry"
        ToggleShowPanels()
    End Sub
    ''' <summary>
    ''' Selecting a violation fills its fee amount and description from HH_VIOLATION_TB. This also
    ''' runs when LoadScreenValues sets the selection from the session or the preferences.
    ''' </summary>
    Private Sub ddViolation_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddViolation.SelectedIndexChanged
        If ddViolation.SelectedIndex = -1 Then Exit Sub
        txtViolationFee.Text = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\HH_VIOLATION_TB"), "VIOLATION_ID", ddViolation.SelectedValue, "FEE_AMT")
        txtViolationFeeDesc.Text = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\HH_VIOLATION_TB"), "VIOLATION_ID", ddViolation.SelectedValue, "FEE_DESC")
    End Sub
    ''' <summary>
    ''' Stores partial location entries, each only when present, before going back to violation
    ''' entry.
    ''' </summary>
    Private Sub btnPrev5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrev5.Click
        If ddLocation.SelectedIndex > -1 Then
            Mainforms.LocationID = CInt(ddLocation.SelectedValue)
            Mainforms.LocationCode = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\PARKING_LOCATION"), "CODE_ID", ddLocation.SelectedValue, "CODE_CD")
            Mainforms.LocationDesc = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\PARKING_LOCATION"), "CODE_ID", ddLocation.SelectedValue, "CODE_DESC")
        End If
        If txtMeterNbr.Text.Trim.Length > 0 Then Mainforms.LocationMeterNbr = txtMeterNbr.Text.Trim
        If txtLocationComments.Text.Trim.Length > 0 Then Mainforms.LocationCommentsDesc = txtLocationComments.Text.Trim
        Mainforms.FormNameToShow = "ViolationInfoEntry"
        ToggleShowPanels()
    End Sub
    ''' <summary>
    ''' Only a location is required. The meter number and comments are saved as typed, even when
    ''' empty, before review opens.
    ''' </summary>
    Private Sub btnNext5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext5.Click
        If ddLocation.SelectedIndex = -1 Then
            MsgBox("Location is required.", vbInformation, "Required Field")
            ddLocation.Focus()
            Exit Sub
        ElseIf txtMeterNbr.Text.Trim.Length = 0 Then
        ElseIf txtLocationComments.Text.Trim.Length = 0 Then
        End If
        Mainforms.LocationID = CInt(ddLocation.SelectedValue)
        Mainforms.LocationCode = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\PARKING_LOCATION"), "CODE_ID", ddLocation.SelectedValue, "CODE_CD")
        Mainforms.LocationDesc = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\PARKING_LOCATION"), "CODE_ID", ddLocation.SelectedValue, "CODE_DESC")
        Mainforms.LocationMeterNbr = txtMeterNbr.Text.Trim
        Mainforms.LocationCommentsDesc = txtLocationComments.Text.Trim
        Mainforms.FormNameToShow = "CitationReview"
        ToggleShowPanels()
    End Sub
    ''' <summary>
    ''' Saves the partly entered location panel into the session first, because coming back from the
    ''' viewer reloads the panel from the session.
    ''' </summary>
    Private Sub lnkLabelCommentsLookup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lnkLabelCommentsLookup.Click
        If ddLocation.SelectedIndex > -1 Then
            Mainforms.LocationID = CInt(ddLocation.SelectedValue)
            Mainforms.LocationCode = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\PARKING_LOCATION"), "CODE_ID", ddLocation.SelectedValue, "CODE_CD")
            Mainforms.LocationDesc = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\PARKING_LOCATION"), "CODE_ID", ddLocation.SelectedValue, "CODE_DESC")
        End If
        If txtMeterNbr.Text.Trim.Length > 0 Then Mainforms.LocationMeterNbr = txtMeterNbr.Text.Trim
        If txtLocationComments.Text.Trim.Length > 0 Then Mainforms.LocationCommentsDesc = txtLocationComments.Text.Trim
        ' The viewer is told which table to show and is given location entry as both where it was
        ' called from and where to continue.
        Mainforms.GenericTableName = "GENERAL_NOTES" 'set generic table to be displayed
        Mainforms.CallingFormName = "LocationInfoEntry" 'set from where this form was called
        Mainforms.RedirectToFormName = "LocationInfoEntry" 'set where this screen will redirect to
        Mainforms.FormNameToShow = "GenericViewer" 'set generic viewer as the next screen to display
        ToggleShowPanels()
    End Sub
    ''' <summary>
    ''' Going back from review to location entry needs nothing saved, since review only displays
    ''' session values.
    ''' </summary>
    Private Sub btnPrev7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrev7.Click
        CitationInfoValues.FormNameToShow = "LocationInfoEntry"
        ToggleShowPanels()
    End Sub
    ''' <summary>
    ''' Same start-over behaviour as btnPrev2, offered from the review panel.
    ''' </summary>
    Private Sub btnStartOver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartOver.Click
        If MsgBox("Are you sure you want to clear this citation and start a blank one?", MsgBoxStyle.YesNo, "Start Over?") = MsgBoxResult.Yes Then
            DBUtil.ClearCitationInMemory(CitationInfoValues)
            CitationInfoValues.FormNameToShow = "ValidatePlate"
            ToggleShowPanels()
        End If
    End Sub
    ''' <summary>
    ''' Tapping a review line opens the screen that edits it, and records review as both the calling
    ''' screen and the redirect target. The Citation #, Time, Operator and Fee Desc lines match no
    ''' prefix and do nothing.
    ''' </summary>
    Private Sub lstBoxReview_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstBoxReview.SelectedIndexChanged
        If lstBoxReview.SelectedIndex = -1 Then Exit Sub
        Dim strItemSelected As String = lstBoxReview.SelectedItem.ToString
        ' A permit line opens the generic viewer on the permit table; the placeholder text Permit:
        ' None. is excluded.
        If strItemSelected.StartsWith("Permit:") AndAlso Not strItemSelected.Equals("Permit: None.") Then
            CitationInfoValues.CallingFormName = "CitationReview" 'set from where this form was called
            CitationInfoValues.RedirectToFormName = "CitationReview" 'set where this screen will redirect to
            CitationInfoValues.FormNameToShow = "GenericViewer" 'set generic viewer as the next screen to display
            CitationInfoValues.GenericTableName = "HH_PLATES_WITH_PERMITS_TB"
            ToggleShowPanels()
        ElseIf strItemSelected.StartsWith("Lic:") Or strItemSelected.StartsWith("Exp") Then
            CitationInfoValues.CallingFormName = "CitationReview" 'set from where this form was called
            CitationInfoValues.RedirectToFormName = "CitationReview" 'set where this screen will redirect to
            CitationInfoValues.FormNameToShow = "PlateInfoEntry"
            ToggleShowPanels()
        ElseIf strItemSelected.StartsWith("Veh:") Then
            CitationInfoValues.CallingFormName = "CitationReview" 'set from where this form was called
            CitationInfoValues.RedirectToFormName = "CitationReview" 'set where this screen will redirect to
            CitationInfoValues.FormNameToShow = "VehicleInfoEntry"
            ToggleShowPanels()
        ElseIf strItemSelected.StartsWith("Violation:") Then
            CitationInfoValues.CallingFormName = "CitationReview" 'set from where this form was called
            CitationInfoValues.RedirectToFormName = "CitationReview" 'set where this screen will redirect to
            CitationInfoValues.FormNameToShow = "ViolationInfoEntry"
            ToggleShowPanels()
        ElseIf strItemSelected.StartsWith("Location:") Or strItemSelected.StartsWith("Meter No.:") Or strItemSelected.StartsWith("Comments:") Then
            CitationInfoValues.CallingFormName = "CitationReview" 'set from where this form was called
            CitationInfoValues.RedirectToFormName = "CitationReview" 'set where this screen will redirect to
            CitationInfoValues.FormNameToShow = "LocationInfoEntry"
            ToggleShowPanels()
        End If
    End Sub
    ''' <summary>
    ''' Saves the citation, then opens the printer dialog. The header is reset before the result is
    ''' checked so that an earlier error message does not stay shown after a successful save.
    ''' </summary>
    Private Sub btnSaveAndPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndPrint.Click
        ' One timestamp is taken and used for both the session's CitationDate and the saved
        ' record, so the review panel and the stored citation show the same time.
        Dim dtDateStamp As Date = Now
        CitationInfoValues.CitationDate = dtDateStamp
        Dim sSaveCitResult As String = SaveCitation(dtDateStamp)
        lblReviewHeader.Text = "Review Citation"
        ' SaveCitation returns an empty string on success and message text otherwise.
        If sSaveCitResult.Trim.Length = 0 Then
            CitationInfoValues.CallingFormName = "CitationReview"
            CitationInfoValues.RedirectToFormName = "CitationReview" 'set where this screen will redirect to
            CitationInfoValues.FormNameToShow = "PrintCitation"
            ToggleShowPanels()
        Else
            lblReviewHeader.Text = sSaveCitResult
        End If
    End Sub
    ''' <summary>
    ''' Copies the session's citation fields into a new Citation and saves it through
    ''' Citation.SaveCitation. It returns an empty string on success, a fixed message when the save
    ''' reports failure, and Error : followed by the exception message when anything throws,
    ''' including the COURT_ID and fee conversions.
    ''' </summary>
    Private Function SaveCitation(ByVal dtCitationDate As Date) As String
        Dim CitationObject As Citation = New Citation
        Try
            CitationObject.AGENCY_CD = CitationInfoValues.AgencyCode
            CitationObject.HH_CITATION_NBR = CitationInfoValues.CurrentCitationNbr
            CitationObject.CITATION_DT = dtCitationDate.ToShortDateString & " " & dtCitationDate.ToShortTimeString
            ' The sortable date string is eight digits, year then month then day, with no time
            ' part.
            CitationObject.CITATION_DT_STR = dtCitationDate.ToString("yyyyMMdd")
            ' The court is looked up from HH_AGENCY_TB by the session's agency code. CInt throws
            ' if the lookup text is not numeric, and the Catch below turns that into the returned
            ' error.
            CitationObject.COURT_ID = CInt(DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\HH_AGENCY_TB"), "AGENCY_CD", CitationInfoValues.AgencyCode, "COURT_ID"))
            CitationObject.USER_ID = CitationInfoValues.LoginUserID
            CitationObject.USERNAME = CitationInfoValues.LoginUserName
            CitationObject.USER_FULL_NAME = CitationInfoValues.LoginFullName
            CitationObject.VIOLATION_ID = CitationInfoValues.ViolationID
            CitationObject.VIOLATION_DESC = CitationInfoValues.ViolationDesc
            ' CInt rounds to the nearest integer with halves going to even, so a fee of 12.50 is
            ' stored as 12 and 13.50 as 14.
            CitationObject.VIOLATION_FEE = CInt(CitationInfoValues.ViolationFee)
            CitationObject.LOCATION_ID = CitationInfoValues.LocationID
            CitationObject.LOCATION_CD = CitationInfoValues.LocationCode
            CitationObject.LOCATION_DESC = CitationInfoValues.LocationDesc
            CitationObject.LOCATION_COMMENTS_ID = CitationInfoValues.LocationCommentsID
            CitationObject.LOCATION_COMMENTS_CD = CitationInfoValues.LocationCommentsCode
            CitationObject.LOCATION_COMMENTS_DESC = CitationInfoValues.LocationCommentsDesc
            CitationObject.METER_NBR = CitationInfoValues.LocationMeterNbr
            CitationObject.CHALK_DT = CitationInfoValues.ChalkDate
            CitationObject.VEH_PLATE_NBR = CitationInfoValues.PlateNbr
            CitationObject.VEH_STATE_ID = CitationInfoValues.PlateStateID
            CitationObject.VEH_STATE_CD = CitationInfoValues.PlateStateCode
            CitationObject.VEH_STATE_DESC = CitationInfoValues.PlateStateDesc
            CitationObject.VEH_VIN_NBR = CitationInfoValues.VIN
            CitationObject.VEH_PLATE_TYPE_ID = CitationInfoValues.PlateTypeID
            CitationObject.VEH_PLATE_TYPE_CD = CitationInfoValues.PlateTypeCode
            CitationObject.VEH_PLATE_TYPE_DESC = CitationInfoValues.PlateTypeDesc
            CitationObject.VEH_PLATE_EXP_MONTH = CitationInfoValues.ExpDateMonth
            CitationObject.VEH_PLATE_EXP_YEAR = CitationInfoValues.ExpDateYear
            CitationObject.VEH_MAKE_ID = CitationInfoValues.VehMakeID
            CitationObject.VEH_MAKE_CD = CitationInfoValues.VehMakeCode
            CitationObject.VEH_MAKE_DESC = CitationInfoValues.VehMakeDesc
            CitationObject.VEH_MODEL_ID = CitationInfoValues.VehModelID
            CitationObject.VEH_MODEL_CD = CitationInfoValues.VehModelCode
            CitationObject.VEH_MODEL_DESC = CitationInfoValues.VehModelDesc
            CitationObject.VEH_STYLE_ID = CitationInfoValues.VehStyleID
            CitationObject.VEH_STYLE_CD = CitationInfoValues.VehStyleCode
            CitationObject.VEH_STYLE_DESC = CitationInfoValues.VehStyleDesc
            CitationObject.VEH_COLOR_ID = CitationInfoValues.VehColorID
            CitationObject.VEH_COLOR_CD = CitationInfoValues.VehColorCode
            CitationObject.VEH_COLOR_DESC = CitationInfoValues.VehColorDesc
            ' A new citation is saved as not voided, with the same 1900 placeholder date that
            ' marks an unset CitationDate on the review panel.
            CitationObject.VOID_IND = "N"
            CitationObject.VOID_DT = "1/1/1900"
            CitationObject.ADDITIONAL_COMMENTS_TXT = CitationInfoValues.Additional_Comments_Txt
            CitationObject.DEVICE_ID = CitationInfoValues.DeviceID
            CitationObject.CREATED_BY = CitationInfoValues.LoginUserID
            ' The created and updated stamps reuse the citation's own date text, so all three
            ' times are identical on a new record.
            CitationObject.CREATED_DT = CitationObject.CITATION_DT
            CitationObject.UPDATED_BY = CitationInfoValues.LoginUserID
            CitationObject.UPDATED_DT = CitationObject.CITATION_DT
            If Citation.SaveCitation(CitationObject) Then
                Return ""
            Else
                Return "Error saving citation."
            End If
        Catch ex As Exception
            Return "Error :" & ex.Message
        Finally
            CitationObject = Nothing
        End Try
    End Function
    Private Function PrintCitationSuccess() As Boolean
        Dim oPrinter As New ZebraDevelopmentSDK.frmPrinterConnection
        oPrinter.ShowDialog()

    End Function
    ''' <summary>
    ''' MainView matches no named case, so the dispatcher's Else branch opens the main view dialog.
    ''' </summary>
    Private Sub mnuItmGoToMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItmGoToMain.Click
        Mainforms.FormNameToShow = "MainView"
        ToggleShowPanels()
    End Sub
    Private Sub mnuItmCitationList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItmCitationList.Click
        Mainforms.CallingFormName = "MainForm"
        Mainforms.FormNameToShow = "CitationList" 'set screen to show
        ToggleShowPanels() 'show screen
    End Sub
    Private Sub mnuItmSync_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItmSync.Click
        Mainforms.CallingFormName = "MainForm"
        Mainforms.FormNameToShow = "SyncCitations" 'set screen to show
        ToggleShowPanels() 'show screen
    End Sub
    Private Sub mnuItmOptionScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItmOptionScreen.Click
        Mainforms.CallingFormName = "MainForm"
        Mainforms.FormNameToShow = "UserPref" 'set screen to show
        ToggleShowPanels() 'show screen
    End Sub
    ''' <summary>
    ''' Logging out asks for confirmation. While a plate number is in the session, it asks a second
    ''' time because the citation in progress would be lost.
    ''' </summary>
    Private Sub mnuItmLogOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItmLogOut.Click
        If MsgBox("Are you sure you want to log out?", MsgBoxStyle.YesNo, "Log Out?") = MsgBoxResult.Yes Then
            If Not Mainforms.PlateNbr.ToString.Trim.Equals("") AndAlso _
               MsgBox("You are currently writing a citation. Unprinted citation will be lost. Continue Log Out?", MsgBoxStyle.YesNo, "Log Out?") = MsgBoxResult.No Then
                Exit Sub
            End If
            ' The user ID is reset before the login dialog opens, and CallingFormName is set to
            ' MainForm, so the login case does not rebind the lists.
            Mainforms.LoginUserID = 0
            Mainforms.CallingFormName = "MainForm"
            Mainforms.FormNameToShow = "Login" 'set screen to show
            ToggleShowPanels() 'show screen
        End If
    End Sub
    ''' <summary>
    ''' Same navigation as mnuItmGoToMain, but it also sets CallingFormName to MainForm, so the Else
    ''' branch does not rebind the lists.
    ''' </summary>
    Private Sub mnItmMainMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnItmMainMenu.Click
        Mainforms.CallingFormName = "MainForm"
        Mainforms.FormNameToShow = "MainView" 'set screen to show
        ToggleShowPanels() 'show screen
    End Sub
    ''' <summary>
    ''' Binds every list from its XML code table and reloads the preferences. It is called from the
    ''' constructor and again whenever CallingFormName asks for ReloadDropDowns.
    ''' </summary>
    Private Sub LoadDropDowns()
        'Load initial Label Value
        dsUserPref = UserPref.GetUserPref()
        Dim strMsg As String = ""
        ' Each panel header is reset to its title first. A bind error then replaces it, so a
        ' failed list is reported on the panel that uses it, and a later error on the same panel
        ' overwrites an earlier one.
        lblPlateInfoHeader.Text = "Plate Info Entry"

        strMsg = DBUtil.BindDropdown("XMLData\STATE_CODE", ddValPlateState, "CODE_ID", "DESCRIPTION")
        If strMsg.Length > 0 Then lblPlateInfoHeader.Text = strMsg
        strMsg = DBUtil.BindDropdown("XMLData\STATE_CODE", ddPlateState, "CODE_ID", "DESCRIPTION")
        If strMsg.Length > 0 Then lblPlateInfoHeader.Text = strMsg
        strMsg = DBUtil.BindDropdown("XMLData\PLATE_TYPE", ddPlateType, "CODE_ID", "DESCRIPTION")
        If strMsg.Length > 0 Then lblPlateInfoHeader.Text = strMsg
        ' Month and year are generated in code rather than read from XML.
        BindStaticDropdown(ddMonth, "MONTH")
        BindStaticDropdown(ddYear, "YEAR")

        lblVehicleInfoHdr.Text = "Vehicle Info Entry"
        ' The model list is not bound here; ddMake_SelectedIndexChanged and the VehicleInfo load
        ' fill it per make.
        strMsg = DBUtil.BindDropdown("XMLData\VEHICLE_MAKE", ddMake, "CODE_ID", "DESCRIPTION")
        If strMsg.Length > 0 Then lblVehicleInfoHdr.Text = strMsg
        strMsg = DBUtil.BindDropdown("XMLData\COLOR_CODE", ddColor, "CODE_ID", "DESCRIPTION")
        If strMsg.Length > 0 Then lblVehicleInfoHdr.Text = strMsg
        strMsg = DBUtil.BindDropdown("XMLData\VEHICLE_STYLE", ddStyle, "CODE_ID", "DESCRIPTION")
        If strMsg.Length > 0 Then lblVehicleInfoHdr.Text = strMsg

        lblViolationHeader.Text = "Violation Info Entry"
        ' Violations bind on VIOLATION_ID and VIOLATION_DESC instead of the CODE_ID and
        ' DESCRIPTION pair the other tables use.
        strMsg = DBUtil.BindDropdown("XMLData\HH_VIOLATION_TB", ddViolation, "VIOLATION_ID", "VIOLATION_DESC")
        If strMsg.Length > 0 Then lblViolationHeader.Text = strMsg

        lblLocationHeader.Text = "Location Info Entry"
        strMsg = DBUtil.BindDropdown("XMLData\PARKING_LOCATION", ddLocation, "CODE_ID", "DESCRIPTION")
        If strMsg.Length > 0 Then lblLocationHeader.Text = strMsg
    End Sub
End Class
