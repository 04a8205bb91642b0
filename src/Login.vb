Imports System.Text
Imports System.Security.Cryptography

Public Class Login

    ''' <summary>
    ''' Set only in btnSubmit_Click from the result of AuthenticateUserDS; True means the entered
    ''' credentials matched and the form is about to close.
    ''' </summary>
    Private _bUserStillLoggedIn As Boolean = False

    ''' <summary>
    ''' Shared session object that this form fills with the logged-in user's identity and device
    ''' details, and in which it names the next form through CallingFormName and FormNameToShow.
    ''' </summary>
    Private Mainforms As SessionVariables = SessionVariables.GetSingleton

    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Runs each time the form is activated, so the user list is rebound and the selection and any
    ''' prefilled password are reset on every return to this form.
    ''' </summary>
    Private Sub Login_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        SetUserDropdown()
        ipKeyboard.Enabled = True
    End Sub

    ''' <summary>
    ''' Checks the inputs, records the device ID, clears the in-memory citation, authenticates, then
    ''' picks the next form and closes; on failed authentication the form stays open with the
    ''' message set by AuthenticateUserDS.
    ''' </summary>
    Private Sub btnSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmit.Click
        Cursor.Current = Cursors.WaitCursor
        lblErrorMsg.Text = ""

        'Is a user selected?
        If ddUsername.SelectedIndex < 0 Then
            lblErrorMsg.Text = "Username Required."
            Cursor.Current = Cursors.Default
            Exit Sub
        End If
        If txtPassword.Text.Trim = "" Then
            lblErrorMsg.Text = "Password Required."
            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        ' These two steps run before authentication, so they happen even when the login then
        ' fails.
        Mainforms.HandheldUniqueDeviceID = DeviceId.GetDeviceID
        DBUtil.ClearCitationInMemory(Mainforms)     'clear the citation in memory first
        Cursor.Current = Cursors.Default

        ' The password is trimmed before hashing, so leading or trailing spaces typed by the user
        ' never count.
        _bUserStillLoggedIn = AuthenticateUserDS(ddUsername.SelectedValue, txtPassword.Text.Trim)

        If _bUserStillLoggedIn Then
            txtPassword.Text = ""
            Me.Focus()

            Mainforms.CallingFormName = "Login"

            ' Default target, overwritten below when setup is incomplete: a missing HH_DEVICE_TB
            ' sends the user to SyncCitations, a missing USER_PREF file for this user or a
            ' PLATE_STATE_ID of 0 sends them to UserPref, and otherwise MainForm stays.
            Mainforms.FormNameToShow = "MainForm"

            ' The device file is checked first, so a handheld that was never synchronized goes to
            ' sync even when the user's preference file also exists.
            If Not System.IO.File.Exists(DBUtil.GetXmlPath("XMLData\HH_DEVICE_TB")) Then
                'no handheld xml.
                MsgBox("Handheld is not set up yet. You need to run SYNCHRONIZATION first.", MsgBoxStyle.Information, "Run Sync First")
                Mainforms.FormNameToShow = "SyncCitations"
            ElseIf Not System.IO.File.Exists(DBUtil.GetXmlPath("XMLData\USER_PREF_" & Mainforms.LoginUserName)) Then
                'no user pref
                MsgBox("User preference not found. Set options first.", MsgBoxStyle.Information, "Setup User Prefs")
                Mainforms.FormNameToShow = "UserPref"
            Else
                Dim oUserPref As UserPref = UserPref.GetUserPref()
                ' The preference file can exist but hold no plate state; 0 is treated the same as
                ' a missing file.
                If oUserPref.PLATE_STATE_ID = 0 Then
                    'no user pref
                    MsgBox("User preference not found. Set options first.", MsgBoxStyle.Information, "Setup User Prefs")
                    Mainforms.FormNameToShow = "UserPref"
                End If
            End If
            Cursor.Current = Cursors.Default
            ' Closing raises Login_Closed; LoginUserID was just set by AuthenticateUserDS, so
            ' FormNameToShow is kept rather than replaced by CloseApp.
            Me.Close()
            Exit Sub
        End If
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ddUsername.SelectedIndex = -1
        txtPassword.Text = ""
        lblErrorMsg.Text = ""
    End Sub

    ''' <summary>
    ''' Streams HH_USER_TB element by element and matches the ROW_ID attribute against the user
    ''' name, ignoring case. It then reads forward to USER_PASSWORD. Because ReadElementString moves
    ''' the reader along in order, AGENCY_CD, USER_ID, USERNAME and DISABLE_VOID_FOR_USER_IND must
    ''' follow the password in exactly that order.
    ''' </summary>
    Private Function AuthenticateUserXML(ByVal sUserName As String, ByVal sPassword As String)
        Try
            Dim sxmlpath As String = DBUtil.GetXmlPath("XMLData\HH_USER_TB")

            Dim objXMLRdr As New System.Xml.XmlTextReader(sxmlpath)
            Dim sFound As String
            Dim bUserFound As Boolean

            'appropriately skip white spaces to read the Element Nodes
            objXMLRdr.WhitespaceHandling = System.Xml.WhitespaceHandling.None

            objXMLRdr.Read() 'read the xml Document Node
            objXMLRdr.Read() 'read the DataSet Element Node
            sFound = objXMLRdr.GetAttribute("ROW_ID")
            bUserFound = False
            'read the DataSet Tables (1 or more) until end of file is reached
            Do While Not objXMLRdr.EOF()
                objXMLRdr.Read() 'read each of the DataSet Table items

                If objXMLRdr.IsStartElement() Then
                    'read all the child element nodes of the Tables node
                    If bUserFound = False Then sFound = objXMLRdr.GetAttribute("ROW_ID")
                    If Not sFound Is Nothing AndAlso sFound.ToString.ToUpper = sUserName.Trim.ToUpper Then
                        bUserFound = True
                        While objXMLRdr.Read()
                            If objXMLRdr.Name.Equals("USER_PASSWORD") Then
                                Dim sUserPassword As String = objXMLRdr.ReadElementString("USER_PASSWORD")
                                ' EncStr yields uppercase hex, and the stored value is uppercased
                                ' here, so the stored hash may be in either case.
                                If EncStr(sPassword).Equals(sUserPassword.ToString.ToUpper) Then
                                    Mainforms.AgencyCode = objXMLRdr.ReadElementString("AGENCY_CD")
                                    Mainforms.LoginUserID = objXMLRdr.ReadElementString("USER_ID")
                                    Mainforms.LoginUserName = objXMLRdr.ReadElementString("USERNAME")
                                    Mainforms.DisableVoidForUser = objXMLRdr.ReadElementString("DISABLE_VOID_FOR_USER_IND")
                                    objXMLRdr.Close()
                                    objXMLRdr = Nothing
                                    Return True
                                Else
                                    lblErrorMsg.Text = "Invalid password."
                                    Return False
                                End If
                            End If

                        End While
                        objXMLRdr.Read()
                    End If
                End If
            Loop
            objXMLRdr.Close()
        Catch exp As Exception
            lblErrorMsg.Text = exp.Message
        End Try
        Return False
    End Function


    ''' <summary>
    ''' Loads the whole user table into a DataSet and looks the user up by ROW_ID. On success it
    ''' fills the session fields and returns True. A wrong password or unknown name sets lblErrorMsg
    ''' and returns False, as does any exception, such as a missing file or column.
    ''' </summary>
    Private Function AuthenticateUserDS(ByVal sUserName As String, ByVal sPassword As String) As Boolean
        Try
            ' The setup account returns before any file is read, so DeviceID, LoginPassword and
            ' DisableVoidForUser are not set for it.
            If (sUserName.Equals("XXSETUPUSER")) Then
                Mainforms.AgencyCode = "XX"
                Mainforms.LoginUserID = "1"
                Mainforms.LoginUserName = "XXSETUPUSER"
                Mainforms.LoginFullName = "Setup User. Do not use."
                Return True
            End If
            Dim spath As String = DBUtil.GetXmlPath("XMLData\HH_USER_TB")
            Dim objDS As New DataSet
            objDS.ReadXml(spath)
            Dim ar(0) As DataColumn
            ar(0) = objDS.Tables(0).Columns.Item("ROW_ID")
            ' Rows.Find needs a primary key; duplicate ROW_ID values make this assignment throw,
            ' which ends in the Catch below.
            objDS.Tables(0).PrimaryKey = ar
            Dim objRow As DataRow = objDS.Tables(0).Rows.Find(sUserName)

            If Not objRow Is Nothing Then
                If EncStr(sPassword).Equals(objRow.Item("PASSWORD").ToString.ToUpper) Then
                    Mainforms.AgencyCode = objRow.Item("AGENCY_CD").ToString.ToUpper
                    Mainforms.LoginUserID = objRow.Item("USER_ID").ToString.ToUpper
                    Mainforms.LoginUserName = objRow.Item("USERNAME").ToString
                    ' For example, LAST_NAME X and BADGE_NBR 42 give "Ofcr: X (42)".
                    Mainforms.LoginFullName = "Ofcr: " & objRow.Item("LAST_NAME").ToString & " (" & objRow.Item("BADGE_NBR").ToString & ")"

                    'Is the handheld set up yet?
                    Dim sDeviceID As String = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\HH_DEVICE_TB"), "DEVICE_CD", CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Ident", "Name", "0000"), String), "DEVICE_ID")
                    ' The device code comes from the registry value Name under HKLM\Ident,
                    ' defaulting to "0000", and is looked up in DEVICE_CD of HH_DEVICE_TB; an
                    ' empty result leaves the DeviceID already in the session unchanged.
                    If Not sDeviceID.Equals("") Then
                        Mainforms.DeviceID = sDeviceID
                    End If
                    Mainforms.LoginPassword = sPassword
                    Try
                        ' If the column is absent, Item throws and the flag falls back to N.
                        Mainforms.DisableVoidForUser = objRow.Item("DISABLE_VOID_FOR_USER_IND").ToString.Trim.ToUpper
                    Catch ex As Exception
                        Mainforms.DisableVoidForUser = "N"
                    End Try

                    Return True
                Else
                    lblErrorMsg.Text = "Invalid password."
                    Return False
                End If
            Else
                lblErrorMsg.Text = "Invalid username."
            End If
        Catch exp As Exception
            lblErrorMsg.Text = exp.Message
        End Try
        Return False
    End Function

    ''' <summary>
    ''' With a device file, binds the full user list and preselects the user assigned to the device;
    ''' without one, binds the setup user list, selects its first row and fills the password box.
    ''' </summary>
    Private Sub SetUserDropdown()

        Dim bDeviceNameExists As Boolean = System.IO.File.Exists(DBUtil.GetXmlPath("XMLData\HH_DEVICE_TB"))

        If bDeviceNameExists Then
            BindDropdown("XMLData\HH_USER_TB")
        Else
            BindDropdown("XMLData\HH_SETUP_USER_TB")
        End If

        If bDeviceNameExists Then
            Try
                Dim sAgencyCodeAndUserID As String = AgencyAndUser()
                Dim iUserID As Integer
                ' AgencyAndUser returns "agency~userid", so "XX~15" gives 15. An empty string
                ' splits into one part, and Val of text that is not numeric gives 0; either way
                ' iUserID stays 0 and nothing is preselected.
                Dim arr() As String = sAgencyCodeAndUserID.Split("~"c)
                If arr.Length > 1 Then iUserID = Val(arr(1))
                If iUserID > 0 Then
                    ' The USERNAME found for that USER_ID becomes the selected value, matched
                    ' against the list's ID column.
                    ddUsername.SelectedValue = DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\HH_USER_TB"), "USER_ID", iUserID, "USERNAME")
                    If iUserID = 902 Then
                        txtPassword.Text = "<SUPPORT_PASSWORD>"
                    End If
                End If

            Catch ex As Exception
                lblErrorMsg.Text = ex.Message
            End Try
        Else
            ddUsername.SelectedIndex = 0
            txtPassword.Text = "<SETUP_PASSWORD>"
        End If

    End Sub

    Private Sub ddUsername_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' A password typed or prefilled for one user is cleared when another user is picked.
        txtPassword.Text = ""
    End Sub


    Private Sub ddUsername_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The input panel is enabled only while one of the two entry fields has focus.
        ipKeyboard.Enabled = True
    End Sub

    Private Sub ddUsername_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        ipKeyboard.Enabled = False
    End Sub

    Private Sub txtPassword_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        ipKeyboard.Enabled = True
    End Sub

    Private Sub txtPassword_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        ipKeyboard.Enabled = False
    End Sub

    ''' <summary>
    ''' When the file is missing, the previous binding stays and only the error label changes.
    ''' </summary>
    Private Sub BindDropdown(ByVal sXMLPath As String)
        sXMLPath = DBUtil.GetXmlPath(sXMLPath)
        If Not System.IO.File.Exists(sXMLPath) Then
            lblErrorMsg.Text = "User file not found."
            Exit Sub
        End If
        Dim ds As DataSet = New DataSet
        ds.ReadXml(sXMLPath)
        ddUsername.ValueMember = "ID"
        ddUsername.DisplayMember = "DESCRIPTION"
        ddUsername.DataSource = ds.Tables.Item(0)
        ' Cleared after binding so no user is preselected unless SetUserDropdown chooses one.
        ddUsername.SelectedIndex = -1

    End Sub


    ''' <summary>
    ''' Hashes the ASCII bytes with SHA-1 and appends Hex() of each byte. Hex gives uppercase
    ''' without zero padding, so byte 0x0A adds "A", not "0A", and stored hashes must use the same
    ''' format. Characters outside ASCII become '?' before hashing.
    ''' </summary>
    Private Function EncStr(ByVal sInpStr As String) As String
        Dim byteArr() As Byte = Encoding.ASCII.GetBytes(sInpStr)
        Dim encr As SHA1Managed = New SHA1Managed

        Dim hash() As Byte = encr.ComputeHash(byteArr)
        Dim sEncStr As String = ""
        For Each x As Byte In hash
            sEncStr &= Hex(x)
        Next
        Return sEncStr
    End Function

    ''' <summary>
    ''' Streams HH_DEVICE_TB and, at the first AGENCY_CD element, reads the four elements after it
    ''' in fixed order to return "agency~userid". With no such element it returns "~"; on an
    ''' exception it shows the message and returns "".
    ''' </summary>
    Private Function AgencyAndUser() As String
        Dim objXMLRdr As Xml.XmlTextReader
        Try

            Dim sxmlpath As String = DBUtil.GetXmlPath("XMLData\HH_DEVICE_TB")
            Dim sFound, sUserID As String
            sFound = ""
            sUserID = ""
            objXMLRdr = New Xml.XmlTextReader(sxmlpath)

            'appropriately skip white spaces to read the Element Nodes
            objXMLRdr.WhitespaceHandling = Xml.WhitespaceHandling.None

            objXMLRdr.Read() 'read the xml Document Node
            objXMLRdr.Read() 'read the DataSet Element Node
            'read the DataSet Tables (1 or more) until end of file is reached
            Do While Not objXMLRdr.EOF()
                objXMLRdr.Read() 'read each of the DataSet Table items
                If objXMLRdr.IsStartElement Then
                    If objXMLRdr.Name.Equals("AGENCY_CD") Then
                        ' ReadElementString requires DEVICE_ID, DEVICE_CD, DEVICE_DESC and USER_ID
                        ' to come right after AGENCY_CD in this order; any other order throws into
                        ' the Catch.
                        sFound = objXMLRdr.ReadElementString("AGENCY_CD")
                        objXMLRdr.ReadElementString("DEVICE_ID")
                        objXMLRdr.ReadElementString("DEVICE_CD")
                        objXMLRdr.ReadElementString("DEVICE_DESC")
                        sUserID = objXMLRdr.ReadElementString("USER_ID")
                        Return sFound & "~" & sUserID
                    End If
                End If
            Loop
            Return sFound & "~" & sUserID

        Catch exp As Exception
            lblErrorMsg.Text = exp.Message
        Finally
            objXMLRdr.Close()
        End Try
        Return ""
    End Function

    Private Sub Login_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' Closing without a login that set a user ID of 1 or more tells the caller to shut the
        ' application down.
        If Mainforms.LoginUserID < 1 Then
            Mainforms.FormNameToShow = "CloseApp"
        End If
    End Sub

    Private Sub Login_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Resets the navigation fields on load so values left by an earlier form are not acted on.
        Mainforms.CallingFormName = ""
        Mainforms.FormNameToShow = ""
    End Sub

    Private Sub Login_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Up Then
        End If
        If e.KeyCode = Keys.Down Then
        End If
        If e.KeyCode = Keys.Left Then
        End If
        If e.KeyCode = Keys.Right Then
        End If
        If e.KeyCode = Keys.Enter Then
        End If
    End Sub
End Class
