' Lists the citations stored as TICKET_*.xml files in the XMLData folder beside the running
' assembly and lets the user void or unvoid, edit, print or start one. LoadCitations reads each
' file into a DataSet and adds several display lines per citation, all tagged with one numeric id,
' followed by a dashed separator string. Selecting a "Citation #:" line stores the citation number
' and file path in two fields, which the Edit, Void and Print handlers require; selecting any
' other line clears them. Navigation works by writing a form name into the shared SessionVariables
' singleton and then closing this form.
Imports System
Imports System.Runtime.InteropServices
Imports System.Data
Imports System.IO

Public Class frmCitationList
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Session object from SessionVariables.GetSingleton; handlers read the user and void settings
  ''' from it and write FormNameToShow into it before closing.
  ''' </summary>
  Dim CitationInfoValues As SessionVariables = SessionVariables.GetSingleton()
  ''' <summary>
  ''' Set only by selecting a "Citation #:" line and reset to empty by selecting any other line; an
  ''' empty value makes the Edit, Void and Print handlers stop with a message.
  ''' </summary>
  Private sSelectedCitationNbr As String = ""
  ''' <summary>
  ''' Full path of the selected citation's XML file, built from the citation number by
  ''' DBUtil.GetXmlPath; SaveCitation and the Edit handler read it.
  ''' </summary>
  Private sSelectedCitationPath As String = ""
#Region " Windows Form Designer generated code "
  Const WS_HSCROLL As Int32 = &H100000
  Dim lWindowStyle As Long
  Dim lResult As Long
  Const GWL_STYLE As Int32 = 50

  Public Sub New()
    MyBase.New()

    'This call is required by the Windows Form Designer.
    InitializeComponent()

    'Add any initialization after the InitializeComponent() call
    
  End Sub
#End Region

  Private Sub CitationList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' The input panel is switched off before the list is filled.
    Me.ipKeyboard.Enabled = False

    LoadCitations()
  End Sub

  ''' <summary>
  ''' Load a Listbox with the citation number that can be viewed and update if needed.
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub LoadCitations()
    ' Citation files are looked up in the XMLData folder under the directory of the running
    ' assembly, not the current working directory.
    Dim currentdirectory As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) & "\XMLData"
    Dim filenames() As String
    Dim eachFileName As String
    Dim sCitationNbr As String
    Dim SearchPattern As String = "TICKET_*.xml"
    Dim ds As DataSet
    Dim iCitationId As Integer

    Try
      ' Clearing first lets the Void handler call this method again to rebuild the whole list
      ' after a change.
      Me.lstCitations.Items.Clear()

    Catch e As Exception
      'No citations in list. Do nothing.
    End Try

    ' The "TICKET_.xml" template also matches the search pattern. It is the empty file that is used
    ' to create and update citations xml tables, so it is left out of the list and its total.
    filenames = Array.FindAll(Directory.GetFiles(currentdirectory, SearchPattern), Function(f) Not f.EndsWith("TICKET_.xml"))
    Me.lblMessage.Text = String.Format("Total citations in handheld: {0}.", filenames.Length)

    For Each eachFileName In filenames

      ' Only an exact match of the folder text and the TICKET_ prefix is removed; this value is
      ' used only in the not-found line.
      sCitationNbr = eachFileName.Replace("\Program Files\RALTANOR Handheld\XMLData\", "").Replace("TICKET_", "")

      'Load Dateset
      If Not (File.Exists(eachFileName)) Then
        Me.lstCitations.Items.Add("Citation " & sCitationNbr & " not found.")
      Else

        ' Each file gets its own DataSet, and only the first row of its first table is read.
        ds = New DataSet
        ds.ReadXml(eachFileName)

        ' The id joins the first two and the last five characters of the trimmed number, then
        ' converts to Integer: "1234567890" gives "12" and Mid(s, 6, 5) = "67890", so 1267890. The
        ' number needs at least five characters and the joined text must be numeric.
        iCitationId = Mid(ds.Tables(0).Rows(0).Item("HH_CITATION_NBR").ToString().Trim(), 1, 2) & Mid(ds.Tables(0).Rows(0).Item("HH_CITATION_NBR").ToString().Trim(), ds.Tables(0).Rows(0).Item("HH_CITATION_NBR").ToString().Trim().Length - 4, 5)

        ' All lines of one citation share iCitationId; only the line starting with "Citation #:"
        ' is acted on when selected, and its text carries the full number.
        Me.lstCitations.Items.Add(New GenericIDValueList(iCitationId, "Citation #: " & ds.Tables(0).Rows(0).Item("HH_CITATION_NBR").ToString()))
        Me.lstCitations.Items.Add(New GenericIDValueList(iCitationId, "Violation: " & ds.Tables(0).Rows(0).Item("VIOLATION_DESC").ToString()))
        Me.lstCitations.Items.Add(New GenericIDValueList(iCitationId, "Date: " & CDate(ds.Tables(0).Rows(0).Item("CITATION_DT").ToString())))
        Me.lstCitations.Items.Add(New GenericIDValueList(iCitationId, "Plate: " & ds.Tables(0).Rows(0).Item("VEH_STATE_CD").ToString() & " " & ds.Tables(0).Rows(0).Item("VEH_PLATE_NBR").ToString() & " " & ds.Tables(0).Rows(0).Item("VEH_PLATE_TYPE_CD").ToString()))
        Me.lstCitations.Items.Add(New GenericIDValueList(iCitationId, "M/M/S/C: " & ds.Tables(0).Rows(0).Item("VEH_MAKE_CD").ToString() & " " & ds.Tables(0).Rows(0).Item("VEH_MODEL_CD").ToString() & " " & ds.Tables(0).Rows(0).Item("VEH_STYLE_CD").ToString() & " " & ds.Tables(0).Rows(0).Item("VEH_COLOR_CD").ToString()))
        ' The void line is added only when VOID_IND is exactly "Y", so a citation shows six or
        ' seven lines before its separator.
        If ds.Tables(0).Rows(0).Item("VOID_IND").ToString().Equals("Y") Then
          Me.lstCitations.Items.Add(New GenericIDValueList(iCitationId, "Void: Yes - " & CDate(ds.Tables(0).Rows(0).Item("VOID_DT").ToString())))
        End If
        Me.lstCitations.Items.Add(New GenericIDValueList(iCitationId, "By: " & ds.Tables(0).Rows(0).Item("USER_FULL_NAME").ToString()))
        ' The separator is a plain String, not a GenericIDValueList; the selection handler checks
        ' for the dashes before casting.
        Me.lstCitations.Items.Add("--------------------------------------------------------------")

        ds = Nothing

      End If

    Next

  End Sub

  Private Sub lstCitations_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstCitations.SelectedIndexChanged
    Dim ds As DataSet

    ' Separator lines are Strings, so they are filtered out here before the DirectCast below,
    ' which needs a GenericIDValueList.
    If Me.lstCitations.SelectedItem.ToString().StartsWith("-----") Then
      Return
    End If

    Dim clickedOnItem As GenericIDValueList = DirectCast(Me.lstCitations.SelectedItem, GenericIDValueList)

    If clickedOnItem.ListText.StartsWith("Citation #:") Then

      ' The number comes from the list text itself: "Citation #: 1234567890" gives "1234567890".
      Me.sSelectedCitationNbr = clickedOnItem.ListText.ToString().Replace("Citation #:", "").Trim()
      Me.sSelectedCitationPath = DBUtil.GetXmlPath("XMLData\TICKET_" & Me.sSelectedCitationNbr)

      'Load Dateset
      ds = New DataSet
      ' The file is reread so the menu follows the void state stored on disk rather than the list
      ' text.
      ds.ReadXml(sSelectedCitationPath)

      ' Voiding can be turned off per user through the session's DisableVoidForUser flag; only an
      ' exact "Y" after trimming disables the menu.
      If CitationInfoValues.DisableVoidForUser.Trim().Equals("Y") Then
        Me.mnuItmDelete.Enabled = False
      Else
        Me.mnuItmDelete.Enabled = True
      End If

      ' The same menu item both voids and unvoids; its caption follows the file's VOID_IND,
      ' matching the toggle SaveCitation performs.
      If ds.Tables(0).Rows(0).Item("VOID_IND").ToString().Equals("Y") Then
        Me.mnuItmDelete.Text = "Unvoid"
      Else
        Me.mnuItmDelete.Text = "Void"
      End If

      ds = Nothing

    Else

      'Clear variable so Delete option does not work.
      Me.sSelectedCitationNbr = ""
      Me.sSelectedCitationPath = ""

    End If

  End Sub

  ''' <summary>
  ''' Insert the citation header and line items into the database for later upload to the SQL server.
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Private Function SaveCitation() As String
    ' Returns an empty string on success and an error text otherwise; the Void handler tests for
    ' an empty result.
    Dim oCitation As New Citation
    Dim ds As DataSet = New DataSet

    ' A CInt or CDate conversion of a blank or missing field throws before Citation.SaveCitation
    ' is reached and comes back as an "Error :" message.
    Try
      'Load Dateset
      ds.ReadXml(sSelectedCitationPath)

      ' Every field is copied unchanged from the file's first row; only VOID_IND and VOID_DT are
      ' changed below.
      oCitation.AGENCY_CD = ds.Tables(0).Rows(0).Item("AGENCY_CD").ToString()
      oCitation.HH_CITATION_NBR = ds.Tables(0).Rows(0).Item("HH_CITATION_NBR").ToString()
      oCitation.CITATION_DT = CDate(ds.Tables(0).Rows(0).Item("CITATION_DT").ToString())
      oCitation.CITATION_DT_STR = ds.Tables(0).Rows(0).Item("CITATION_DT_STR").ToString()
      oCitation.COURT_ID = CInt(ds.Tables(0).Rows(0).Item("COURT_ID").ToString())
      oCitation.USER_ID = CInt(ds.Tables(0).Rows(0).Item("USER_ID").ToString())
      oCitation.USERNAME = ds.Tables(0).Rows(0).Item("USERNAME").ToString()
      oCitation.USER_FULL_NAME = ds.Tables(0).Rows(0).Item("USER_FULL_NAME").ToString()

      oCitation.VIOLATION_ID = CInt(ds.Tables(0).Rows(0).Item("VIOLATION_ID").ToString())
      oCitation.VIOLATION_DESC = ds.Tables(0).Rows(0).Item("VIOLATION_DESC").ToString()
      oCitation.VIOLATION_FEE = CInt(ds.Tables(0).Rows(0).Item("VIOLATION_FEE").ToString())

      oCitation.LOCATION_ID = CInt(ds.Tables(0).Rows(0).Item("LOCATION_ID").ToString())
      oCitation.LOCATION_CD = ds.Tables(0).Rows(0).Item("LOCATION_CD").ToString()
      oCitation.LOCATION_DESC = ds.Tables(0).Rows(0).Item("LOCATION_DESC").ToString()

      oCitation.LOCATION_COMMENTS_ID = CInt(ds.Tables(0).Rows(0).Item("LOCATION_COMMENTS_ID").ToString())
      oCitation.LOCATION_COMMENTS_CD = ds.Tables(0).Rows(0).Item("LOCATION_COMMENTS_CD").ToString()
      oCitation.LOCATION_COMMENTS_DESC = ds.Tables(0).Rows(0).Item("LOCATION_COMMENTS_DESC").ToString()

      oCitation.METER_NBR = ds.Tables(0).Rows(0).Item("METER_NBR").ToString()
      oCitation.CHALK_DT = CDate(ds.Tables(0).Rows(0).Item("CHALK_DT").ToString())

      oCitation.VEH_PLATE_NBR = ds.Tables(0).Rows(0).Item("VEH_PLATE_NBR").ToString()

      oCitation.VEH_STATE_ID = CInt(ds.Tables(0).Rows(0).Item("VEH_STATE_ID").ToString())
      oCitation.VEH_STATE_CD = ds.Tables(0).Rows(0).Item("VEH_STATE_CD").ToString()
      oCitation.VEH_STATE_DESC = ds.Tables(0).Rows(0).Item("VEH_STATE_DESC").ToString()

      oCitation.VEH_VIN_NBR = ds.Tables(0).Rows(0).Item("VEH_VIN_NBR").ToString()

      oCitation.VEH_PLATE_TYPE_ID = CInt(ds.Tables(0).Rows(0).Item("VEH_PLATE_TYPE_ID").ToString())
      oCitation.VEH_PLATE_TYPE_CD = ds.Tables(0).Rows(0).Item("VEH_PLATE_TYPE_CD").ToString()
      oCitation.VEH_PLATE_TYPE_DESC = ds.Tables(0).Rows(0).Item("VEH_PLATE_TYPE_DESC").ToString()

      oCitation.VEH_PLATE_EXP_MONTH = ds.Tables(0).Rows(0).Item("VEH_PLATE_EXP_MONTH").ToString()
      oCitation.VEH_PLATE_EXP_YEAR = ds.Tables(0).Rows(0).Item("VEH_PLATE_EXP_YEAR").ToString()

      oCitation.VEH_MAKE_ID = CInt(ds.Tables(0).Rows(0).Item("VEH_MAKE_ID").ToString())
      oCitation.VEH_MAKE_CD = ds.Tables(0).Rows(0).Item("VEH_MAKE_CD").ToString()
      oCitation.VEH_MAKE_DESC = ds.Tables(0).Rows(0).Item("VEH_MAKE_DESC").ToString()

      oCitation.VEH_MODEL_ID = CInt(ds.Tables(0).Rows(0).Item("VEH_MODEL_ID").ToString())
      oCitation.VEH_MODEL_CD = ds.Tables(0).Rows(0).Item("VEH_MODEL_CD").ToString()
      oCitation.VEH_MODEL_DESC = ds.Tables(0).Rows(0).Item("VEH_MODEL_DESC").ToString()

      oCitation.VEH_STYLE_ID = CInt(ds.Tables(0).Rows(0).Item("VEH_STYLE_ID").ToString())
      oCitation.VEH_STYLE_CD = ds.Tables(0).Rows(0).Item("VEH_STYLE_CD").ToString()
      oCitation.VEH_STYLE_DESC = ds.Tables(0).Rows(0).Item("VEH_STYLE_DESC").ToString()

      oCitation.VEH_COLOR_ID = CInt(ds.Tables(0).Rows(0).Item("VEH_COLOR_ID").ToString())
      oCitation.VEH_COLOR_CD = ds.Tables(0).Rows(0).Item("VEH_COLOR_CD").ToString()
      oCitation.VEH_COLOR_DESC = ds.Tables(0).Rows(0).Item("VEH_COLOR_DESC").ToString()

      ' Toggles the void state: "N" becomes "Y" stamped with the current time, while "Y" or any
      ' other value, including blank, becomes "N".
      If ds.Tables(0).Rows(0).Item("VOID_IND").ToString().Equals("N") Then
        oCitation.VOID_IND = "Y"
        oCitation.VOID_DT = DateAndTime.Now
      Else
        oCitation.VOID_IND = "N"
        ' An unvoided citation gets the fixed date 1/1/1900 rather than the current time.
        oCitation.VOID_DT = CDate("1/1/1900")
      End If

      oCitation.ADDITIONAL_COMMENTS_TXT = ds.Tables(0).Rows(0).Item("ADDITIONAL_COMMENTS_TXT").ToString()

      oCitation.DEVICE_ID = CInt(ds.Tables(0).Rows(0).Item("DEVICE_ID").ToString())
      oCitation.CREATED_BY = CInt(ds.Tables(0).Rows(0).Item("CREATED_BY").ToString())
      oCitation.CREATED_DT = CDate(ds.Tables(0).Rows(0).Item("CREATED_DT").ToString())
      oCitation.UPDATED_BY = CInt(ds.Tables(0).Rows(0).Item("UPDATED_BY").ToString())
      oCitation.UPDATED_DT = CDate(ds.Tables(0).Rows(0).Item("UPDATED_DT").ToString())

      ' Citation.SaveCitation returns a Boolean; False becomes a fixed error text.
      If (Citation.SaveCitation(oCitation)) Then
        Return ""
      Else
        Return "Error saving citation."
      End If

    Catch ex As Exception
      Return "Error :" & ex.Message
    Finally
      ds = Nothing
    End Try

  End Function

  Private Sub mnuItmEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuItmEdit.Click
    If sSelectedCitationNbr.Equals("") Then
      MsgBox("No citation selected. Please select a citation by clikcing the Citation # line on the list and try again.", MsgBoxStyle.Information, "Select a citation")
      Return
    End If

    ' Checked before loading, so a file removed since the list was built gives a clear message.
    If Not (File.Exists(sSelectedCitationPath)) Then
      MsgBox("File not found: " & sSelectedCitationNbr, MsgBoxStyle.Critical, "Error")
      Return
    End If

    'Load in Memory.
    Dim message As String = DBUtil.LoadCitationInMemory(CitationInfoValues, Me.sSelectedCitationNbr)

    ' DBUtil.LoadCitationInMemory reports failure through a message starting with "Error"; any
    ' other text counts as success.
    If message.StartsWith("Error") Then
      MsgBox("Error loading citation. - " & message, MsgBoxStyle.Critical, "Error")
    Else
      'Only the user that originated a citation can update it.
      If CitationInfoValues.CitationUserID <> CitationInfoValues.LoginUserID Then
        MsgBox("Citation: " & sSelectedCitationNbr & " was written by a different user.", MsgBoxStyle.Exclamation, "Cannot Update")
        Return
      End If
      ' Setting FormNameToShow and closing is how this form hands over to the review form.
      CitationInfoValues.FormNameToShow = "CitationReview"
      Me.Close()
    End If
  End Sub

  Private Sub mnuItmDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuItmDelete.Click
    If sSelectedCitationNbr.Equals("") Then
      MsgBox("No citation selected. Please select a citation and try again.", MsgBoxStyle.Information, "Select a citation")
      Return
    End If

    ' The change happens only after a Yes answer; SaveCitation flips VOID_IND whichever state the
    ' citation is in.
    If MsgBox("Are you sure you want to void this citation " & sSelectedCitationNbr & "?", MsgBoxStyle.YesNo, "Void Citation?") = MsgBoxResult.Yes Then
      'Update citation status as void.
      Dim returnMesage As String = SaveCitation()

      If returnMesage.Trim().Length = 0 Then
        MsgBox("Citation " & sSelectedCitationNbr & " voided.", MsgBoxStyle.Information, "Citation Voided")
        ' Rebuilding the list adds or drops the Void line for the changed citation.
        LoadCitations()
      Else
        MsgBox("Error: " & returnMesage, MsgBoxStyle.Critical, "Error Saving Citation")
      End If

    End If

  End Sub

  Private Sub mnuItmPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuItmPrint.Click
    If sSelectedCitationNbr.Equals("") Then
      MsgBox("No citation selected. Please select a citation and try again.", MsgBoxStyle.Information, "Select a citation")
      Return
    End If

    'Load citation information in memory and then send information to print form.
    Dim activeCitation As SessionVariables = SessionVariables.GetSingleton()

    'Load in Memory.
    Dim message As String = DBUtil.LoadCitationInMemory(activeCitation, Me.sSelectedCitationNbr)

    If message.StartsWith("Error") Then
      MsgBox("Error loading citation. - " & message, MsgBoxStyle.Critical, "Error")
    Else
      ' Both the caller and the redirect target are this list, unlike Edit, which sets only
      ' FormNameToShow.
      activeCitation.CallingFormName = "CitationList"
      activeCitation.RedirectToFormName = "CitationList"  'In case of an error
      activeCitation.FormNameToShow = "PrintCitation"

      Me.Close()
    End If
  End Sub

  Private Sub mnuItmClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuItmClose.Click
    ' Close also records this list as caller and redirect target before handing over to the main
    ' form.
    CitationInfoValues.CallingFormName = "CitationList"
    CitationInfoValues.RedirectToFormName = "CitationList"  'In case of an error
    CitationInfoValues.FormNameToShow = "MainForm"

    Me.Close()
  End Sub

  Private Sub mnuItmNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuItmNew.Click
    ' An empty CurrentCitationNbr means no citation is in progress, so plate validation opens with
    ' no prompt.
    If Not (CitationInfoValues.CurrentCitationNbr.ToString().Trim().Length() > 0) Then
      CitationInfoValues.FormNameToShow = "ValidatePlate"
      Me.Close()
      Return
    End If

    'User already started a citation.
    If (MsgBox("You have an active citation that has not been saved and printed. " & vbNewLine & "Are you sure you want to clear this citation and start a blank one?", MsgBoxStyle.YesNo, "New Citation?") = MsgBoxResult.Yes) Then
      ' The in-progress citation is cleared only after the user confirms; a No answer keeps it and
      ' leaves this form open.
      DBUtil.ClearCitationInMemory(CitationInfoValues)
      CitationInfoValues.FormNameToShow = "ValidatePlate"
      Me.Close()
    End If
  End Sub

End Class
