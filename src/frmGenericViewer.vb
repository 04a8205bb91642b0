' Lists rows from an XML table named in the shared session object, then hands control back by
' recording which form to show next and closing itself. Each activation rebuilds the list: for the
' plates-with-permits table it shows only rows matching the session's agency, plate state and
' plate number, and for the general-notes table it shows every row. Picking an item writes the
' chosen ID and a looked-up description into the session before closing. The buttons only set the
' next form name, and Start Over also clears the in-memory citation first.
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports System.Data
Imports System.IO

Public Class frmGenericViewer

    ''' <summary>
    ''' Both fields hold the same singleton, so a write through either one is seen through the other
    ''' and by every form that reads the session.
    ''' </summary>
    Private GenericInfoValues As SessionVariables = SessionVariables.GetSingleton()
    Private CitationInfoValues As SessionVariables = SessionVariables.GetSingleton()

    Public Sub New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Runs on every activation, not just the first, so the list is cleared first to keep repeated
    ''' showings from stacking duplicate entries.
    ''' </summary>
    Private Sub GenericViewer_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Dim XMLPath As String
        Dim GenericDataSet As DataSet
        Dim row As DataRow
        Dim values As String()
        Dim value As String

        ipKeyboard.Enabled = False

        lstBoxReview.Items.Clear()

        XMLPath = DBUtil.GetXmlPath("XMLData\" & GenericInfoValues.GenericTableName) ' location from where data is read.

        If Not System.IO.File.Exists(XMLPath) Then
            lblReviewHeader.Text = "Errror Occured."
            lstBoxReview.Items.Add("XML file not found.")

        Else
            GenericDataSet = New DataSet
            GenericDataSet.ReadXml(XMLPath)

            ' Only the first table of the file is read, and a table name matching neither case
            ' adds no entries.
            For Each row In GenericDataSet.Tables(0).Rows
                Select Case GenericInfoValues.GenericTableName
                    Case "HH_PLATES_WITH_PERMITS_TB"

                        ' The three tests are joined with And, not AndAlso, so all of them are
                        ' evaluated for every row.
                        If (row("AGENCY_CD").Equals(GenericInfoValues.AgencyCode) And row("VEH_PLATE_STATE").Equals(GenericInfoValues.PlateStateCode) And row("VEH_PLATE_NBR").Equals(GenericInfoValues.PlateNbr)) Then
                            lstBoxReview.Items.Add(New GenericIDValueList(row("CODE_ID"), "Plate/Permit: " & row("VEH_PLATE_NBR").ToString))
                            If (row("ADDITIONAL_DESC").ToString.Trim.Length > 0) Then
                                ' Each line-feed-separated line of the description becomes its own
                                ' indented entry, tagged with the row's CODE_ID so a click on any
                                ' of them maps back to that row.
                                values = row("ADDITIONAL_DESC").ToString.Split(CType(vbLf, Char))

                                lstBoxReview.Items.Add(New GenericIDValueList(row("CODE_ID"), "Additional Desc:"))
                                For Each value In values
                                    lstBoxReview.Items.Add(New GenericIDValueList(row("CODE_ID"), "  " & value))
                                Next
                            End If

                            lstBoxReview.Items.Add(New GenericIDValueList(row("CODE_ID"), "Permit Code: " & row("CODE_CD").ToString))
                            ' With several matching rows, the session keeps the code of the last
                            ' one read.
                            CitationInfoValues.PermitDesc = (row("CODE_CD").ToString)

                            lstBoxReview.Items.Add(New GenericIDValueList(row("CODE_ID"), "Desc: " & row("CODE_DESC").ToString))

                            ' The date line is skipped when start and end text are identical;
                            ' otherwise both are parsed with CDate under the current culture.
                            If (row("START_DT").ToString <> row("END_DT").ToString) Then
                                lstBoxReview.Items.Add(New GenericIDValueList(row("CODE_ID"), "Dates: " & CDate(row("START_DT").ToString).ToShortDateString & " - " & CDate(row("END_DT").ToString).ToShortDateString))
                            End If

                            lstBoxReview.Items.Add(New GenericIDValueList(row("CODE_ID"), "Active: " & row("ACTIVE_IND").ToString))
                            ' The separator is a plain string, so selecting it fails the TryCast
                            ' below and the click is ignored.
                            lstBoxReview.Items.Add("--------------------------------------------------------------")
                        End If

                    Case "GENERAL_NOTES"
                        lstBoxReview.Items.Add(New GenericIDValueList(row("CODE_ID"), row("CODE_DESC").ToString))

                End Select
            Next
        End If

        'If the main table which is used to load the list in this form is HH_PLATES_WITH_PERMITS_TB, show the btnStartOver
        If GenericInfoValues.GenericTableName.Equals("HH_PLATES_WITH_PERMITS_TB") Then
            btnStartOver.Visible = True
        Else
            btnStartOver.Visible = False
        End If

    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        GenericInfoValues.FormNameToShow = GenericInfoValues.CallingFormName
        Me.Close()
    End Sub

    Private Sub btnContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinue.Click
        GenericInfoValues.FormNameToShow = GenericInfoValues.RedirectToFormName
        Me.Close()
    End Sub

    Private Sub btnStartOver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartOver.Click
        DBUtil.ClearCitationInMemory(GenericInfoValues)
        GenericInfoValues.FormNameToShow = "ValidatePlate"
        Me.Close()
    End Sub

    Private Sub lstBoxReview_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstBoxReview.SelectedIndexChanged

        Dim SelectedGenericIDValueList As GenericIDValueList = TryCast(lstBoxReview.SelectedItem, GenericIDValueList)
        If SelectedGenericIDValueList Is Nothing Then
            Exit Sub
        End If
        If GenericInfoValues.GenericTableName.Equals("HH_PLATES_WITH_PERMITS_TB") Then
            'All the three labels come from HH_PLATES_WITH_PERMITS_TB table. So when any of the label is clicked block the lead.
            If (SelectedGenericIDValueList.ListText.StartsWith("Plate/Permit") Or SelectedGenericIDValueList.ListText.StartsWith("Permit Code:") Or SelectedGenericIDValueList.ListText.StartsWith("Desc:")) Then
                GenericInfoValues.CallingFormName = "PlateInfoEntry"
                GenericInfoValues.RedirectToFormName = "PlateInfoEntry"
                GenericInfoValues.FormNameToShow = "PlateInfoEntry"

                GenericInfoValues.PermitID = SelectedGenericIDValueList.ListID
                ' Replaces the code stored during loading with the description found in
                ' KNOWN_PERMIT for the same CODE_ID.
                GenericInfoValues.PermitDesc = (DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\KNOWN_PERMIT"), "CODE_ID", SelectedGenericIDValueList.ListID, "CODE_DESC"))

                Me.Close()
            End If

        ElseIf GenericInfoValues.GenericTableName.Equals("GENERAL_NOTES") Then

            GenericInfoValues.LocationCommentsID = SelectedGenericIDValueList.ListID
            GenericInfoValues.LocationCommentsCode = (DBUtil.GetFieldValue(DBUtil.GetXmlPath("XMLData\GENERAL_NOTES"), "CODE_ID", SelectedGenericIDValueList.ListID, "CODE_DESC"))
            GenericInfoValues.FormNameToShow = "LocationInfoEntry"
            ' Appends to any earlier comments; with none, "" & "," & "Gate" gives ",Gate" and
            ' TrimStart leaves "Gate". Picking the same note again appends it again.
            GenericInfoValues.LocationCommentsDesc = (GenericInfoValues.LocationCommentsDesc & "," & SelectedGenericIDValueList.ListText).TrimStart(CType(",", Char()))

            Me.Close()
        End If

    End Sub
End Class
