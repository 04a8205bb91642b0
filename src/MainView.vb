''' <summary>
''' Shows the handheld's main menu as both a soft menu and an icon list, and turns each choice into
''' a screen name. Every choice writes that name to FormNameToShow on the shared SessionVariables
''' singleton and then closes this form, so navigation is handed on through that shared state
''' instead of opening the next form here. Citation choices first check for the HH_DEVICE_TB file
''' under the XML data path and, when it is missing, pick SyncCitations instead. Load builds the
''' soft menu with SetMenu(True).
''' </summary>
Public Class MainView
    ''' <summary>
    ''' Holds the singleton, so values set here are shared with every other holder of
    ''' SessionVariables.
    ''' </summary>
    Private Mainforms As SessionVariables = SessionVariables.GetSingleton

    ''' <summary>
    ''' True adds a Main Menu item with five sub-items plus a Logout item; False removes every
    ''' top-level item, and their sub-items with them. Adding does not clear first, so each True
    ''' call appends another set.
    ''' </summary>
    Private Sub SetMenu(ByVal bAddItems As Boolean)
        Dim mnuMaster As MenuItem
        If bAddItems = True Then
            mnuMaster = New MenuItem()
            mnuMaster.Text = "Main Menu"
            AddHandler mnuMaster.Click, AddressOf Me.mnuItemMenu_Click
            Me.menuCitation.MenuItems.Add(mnuMaster)

            Dim mnuSub As MenuItem
            mnuSub = New MenuItem()
            mnuSub.Text = "Citation"
            AddHandler mnuSub.Click, AddressOf Me.mnuItemCitation_Click
            mnuMaster.MenuItems.Add(mnuSub)

            mnuSub = New MenuItem()
            mnuSub.Text = "Citation List"
            AddHandler mnuSub.Click, AddressOf Me.mnuItemCitationList_Click
            mnuMaster.MenuItems.Add(mnuSub)

            mnuSub = New MenuItem()
            mnuSub.Text = "Sync"
            AddHandler mnuSub.Click, AddressOf Me.mnuItemSync_Click
            mnuMaster.MenuItems.Add(mnuSub)

            mnuSub = New MenuItem()
            mnuSub.Text = "Options"
            AddHandler mnuSub.Click, AddressOf Me.mnuItemOptions_Click
            mnuMaster.MenuItems.Add(mnuSub)

            mnuSub = New MenuItem()
            mnuSub.Text = "About"
            AddHandler mnuSub.Click, AddressOf Me.mnuItemAbout_Click
            mnuMaster.MenuItems.Add(mnuSub)

            mnuMaster = New MenuItem()
            mnuMaster.Text = "Logout"
            AddHandler mnuMaster.Click, AddressOf Me.mnuItemLogout_Click
            Me.menuCitation.MenuItems.Add(mnuMaster)

        ElseIf Me.menuCitation.MenuItems.Count > 0 Then
            Dim iCount As Integer

            ' Counts down so that removing an item does not shift the indices still to be visited.
            For iCount = Me.menuCitation.MenuItems.Count - 1 To 0 Step -1
                mnuMaster = Me.menuCitation.MenuItems(iCount)
                Me.menuCitation.MenuItems.Remove(mnuMaster)
            Next
        End If
    End Sub

#Region "Menu Items"
    Private Sub mnuItemMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub mnuItemSync_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Mainforms.FormNameToShow = "SyncCitations"
        Me.Close()
    End Sub

    Private Sub mnuItemOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Mainforms.FormNameToShow = "UserPref"
        Me.Close()
    End Sub

    Private Sub mnuItemAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Mainforms.FormNameToShow = "About"
        Me.Close()
    End Sub

    Private Sub mnuItemCitation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The HH_DEVICE_TB file is taken as proof that the device has synced; Exit Sub keeps the
        ' ValidatePlate assignment below from replacing SyncCitations. Unlike the icon path, this
        ' menu path never asks about an active citation.
        If System.IO.File.Exists(DBUtil.GetXmlPath("XMLData\HH_DEVICE_TB")) = False Then
            MsgBox("Handheld is not set up yet. You need to run SYNCHRONIZATION first.", _
                   MsgBoxStyle.Information, "Run Sync First")
            Mainforms.FormNameToShow = "SyncCitations"
            Me.Close()
            Exit Sub
        End If
        Mainforms.FormNameToShow = "ValidatePlate"
        Me.Close()
    End Sub

    Private Sub mnuItemCitationList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Mainforms.FormNameToShow = "CitationList"
        Me.Close()
    End Sub

    Private Sub mnuItemLogout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Setting the user ID to 0 before choosing Login drops the signed-in user from the shared
        ' session.
        Mainforms.LoginUserID = 0
        Mainforms.FormNameToShow = "Login"
        Me.Close()
    End Sub
#End Region

    ''' <summary>
    ''' Each icon position maps to a screen: 0 citation, 1 citation list, 2 sync, 3 options, 4
    ''' about, matching the menu items.
    ''' </summary>
    Private Sub lvMenuImage_ItemActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvMenuImage.ItemActivate
        Dim iIndex As Integer
        Dim iResult As Double
        Dim lsi As ListView.SelectedIndexCollection = Me.lvMenuImage.SelectedIndices
        For Each iIndex In lsi
            If Me.lvMenuImage.Items(iIndex).Selected = True Then

                Select Case iIndex
                    Case 0
                        If System.IO.File.Exists(DBUtil.GetXmlPath("XMLData\HH_DEVICE_TB")) = False Then
                            MsgBox("Handheld is not set up yet. You need to run SYNCHRONIZATION first.", _
                                                MsgBoxStyle.Information, "Run Sync First")
                            Mainforms.FormNameToShow = "SyncCitations"
                            Me.Close()
                            ' Skips the active-citation prompt and the ValidatePlate assignment,
                            ' leaving SyncCitations as the target.
                            Continue For
                        End If

                        ' A plate number that is non-blank after trimming means a citation is in
                        ' progress; a plate of two spaces trims to length 0 and gets no prompt. OK
                        ' keeps the citation, while Cancel clears it before ValidatePlate is
                        ' chosen.
                        If Mainforms.PlateNbr.ToString.Trim.Length > 0 Then
                            iResult = MsgBox("You have an active citation. Continue with Citation? Click ""OK"" to continue or ""Cancel"" to start a new citation." _
                                                    , MsgBoxStyle.OkCancel, "Active Citation")
                            If iResult = MsgBoxResult.Cancel Then
                                '   this will reset the globals used in the citation process
                                DBUtil.ClearCitationInMemory(Mainforms)
                            End If
                        End If
                        Mainforms.FormNameToShow = "ValidatePlate"
                        Me.Close()
                    Case 1
                        Mainforms.FormNameToShow = "CitationList"
                        Me.Close()
                    Case 2
                        Mainforms.FormNameToShow = "SyncCitations"
                        Me.Close()
                    Case 3
                        Mainforms.FormNameToShow = "UserPref"
                        Me.Close()
                    Case 4
                        Mainforms.FormNameToShow = "About"
                        Me.Close()
                End Select

            End If
        Next
    End Sub

    Private Sub MainView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        SetMenu(True)
        ' The keyboard control starts disabled on this screen.
        ipKeyboard.Enabled = False
    End Sub
End Class
