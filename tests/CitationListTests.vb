Imports PellaLia

''' <summary>
''' Tests of the Citation List screen. Each test opens it modally through RunList, over two
''' citations saved by TestData, and drives its menu items inside the officer's OnForm callback. It
''' then checks the screen name that the session holds afterwards. Message boxes are answered from
''' the officer's Answers queue, and their texts are gathered in Messages. The session comes from
''' GetSingleton, so each test calls TestData.Reset and sets the session fields its checks depend
''' on.
''' </summary>
Public Class CitationListTests

    ''' <summary>
    ''' Opens the Citation List as MainForm does on two saved citations, 03 of jsmith (101) and 04
    ''' of mjones (102), runs the officer's steps on it, and returns the screen it chose.
    ''' </summary>
    Private Function RunList(ByVal officer As Screens, ByVal steps As Action(Of frmCitationList)) As String
        TestData.SaveCitation("26ETHH0100003", 101)
        TestData.SaveCitation("26ETHH0100004", 102)
        ' ShowDialog blocks until the list closes, so the steps must end with an action that
        ' leaves the screen; FormNameToShow is read only after that.
        officer.OnForm = Sub(f) steps(DirectCast(f, frmCitationList))
        Using screen As New frmCitationList
            screen.ShowDialog()
        End Using
        Return SessionVariables.GetSingleton.FormNameToShow
    End Function

    Private Shared Sub Choose(ByVal list As frmCitationList, ByVal citationNbr As String)
        ' FindIndex gives -1 when no line reads "Citation #: " plus the number, and setting
        ' SelectedIndex to -1 clears the selection, so a wrong number leaves nothing chosen.
        list.lstCitations.SelectedIndex = list.lstCitations.Items.Cast(Of Object).ToList.FindIndex(Function(line) line.ToString = "Citation #: " & citationNbr)
    End Sub

    <Fact>
    Public Sub TheOfficerVoidsUnvoidsAndEditsTheirOwnCitationOnly()
        TestData.Reset()
        Dim session As SessionVariables = SessionVariables.GetSingleton
        session.LoginUserID = 101
        Dim voidStates As New List(Of String)
        Using officer As New Screens
            officer.Answers.Enqueue(DialogResult.Yes)
            officer.Answers.Enqueue(DialogResult.Yes)
            Dim nextScreen = RunList(officer, Sub(list)
                                                  ' Edit is clicked before any citation is chosen,
                                                  ' which the test expects to give "No citation
                                                  ' selected." as the first message.
                                                  list.mnuItmEdit.PerformClick()
                                                  Choose(list, "26ETHH0100003")
                                                  ' The void item's caption is read before each click;
                                                  ' the expected list shows it reading Void for a live
                                                  ' citation and Unvoid for a voided one.
                                                  voidStates.Add(list.mnuItmDelete.Text)
                                                  list.mnuItmDelete.PerformClick()
                                                  voidStates.Add(TestData.Field("TICKET_26ETHH0100003.xml", "VOID_IND"))
                                                  ' Counting the lines that start with "Void: Yes"
                                                  ' checks that the list was redrawn after voiding and
                                                  ' that exactly one citation shows as void.
                                                  voidStates.Add(list.lstCitations.Items.Cast(Of Object).Count(Function(line) line.ToString.StartsWith("Void: Yes")).ToString)
                                                  Choose(list, "26ETHH0100003")
                                                  voidStates.Add(list.mnuItmDelete.Text)
                                                  list.mnuItmDelete.PerformClick()
                                                  voidStates.Add(TestData.Field("TICKET_26ETHH0100003.xml", "VOID_IND"))
                                                  ' After the unvoid, VOID_DT is expected to hold a
                                                  ' date in 1900, not an empty value.
                                                  voidStates.Add(CDate(TestData.Field("TICKET_26ETHH0100003.xml", "VOID_DT")).Year.ToString)
                                                  ' Editing 04, saved under user 102 while 101 is
                                                  ' logged in, is expected to be refused with the
                                                  ' different-user message; editing 03 then leaves for
                                                  ' CitationReview with 03 as the current citation.
                                                  Choose(list, "26ETHH0100004")
                                                  list.mnuItmEdit.PerformClick()
                                                  Choose(list, "26ETHH0100003")
                                                  list.mnuItmEdit.PerformClick()
                                              End Sub)
            Assert.StartsWith("No citation selected.", officer.Messages(0))
            Assert.Equal({"Void", "Y", "1", "Unvoid", "N", "1900"}, voidStates)
            Assert.Equal("Citation: 26ETHH0100004 was written by a different user.", officer.Messages.Last)
            Assert.Equal("CitationReview", nextScreen)
            Assert.Equal("26ETHH0100003", session.CurrentCitationNbr)
        End Using
    End Sub

    <Fact>
    Public Sub VoidIsOffForAUserWhoMayNotVoid()
        TestData.Reset()
        SessionVariables.GetSingleton.DisableVoidForUser = "Y"
        ' voidEnabled starts True, so the assertion fails if the step never runs as well as when
        ' the item is enabled.
        Dim voidEnabled As Boolean = True
        Using officer As New Screens
            RunList(officer, Sub(list)
                                 ' A citation is chosen before Enabled is read, so the check also
                                 ' covers a selection not turning void back on.
                                 Choose(list, "26ETHH0100003")
                                 voidEnabled = list.mnuItmDelete.Enabled
                                 list.mnuItmClose.PerformClick()
                             End Sub)
        End Using
        Assert.False(voidEnabled)
    End Sub

    <Theory>
    <InlineData("Print", "PrintCitation")>
    <InlineData("New", "ValidatePlate")>
    <InlineData("Close", "MainForm")>
    Public Sub PrintNewAndCloseLeaveForTheirScreens(ByVal action As String, ByVal expectedScreen As String)
        TestData.Reset()
        Dim session As SessionVariables = SessionVariables.GetSingleton
        ' The preset number is not in the list, so the final check can tell the actions apart:
        ' Print sets it to the chosen 03, New clears it to "", and Close leaves 09.
        session.CurrentCitationNbr = "26ETHH0100009"
        Using officer As New Screens
            officer.Answers.Enqueue(DialogResult.Yes)
            Assert.Equal(expectedScreen, RunList(officer, Sub(list)
                                                              Choose(list, "26ETHH0100003")
                                                              Select Case action
                                                                  Case "Print" : list.mnuItmPrint.PerformClick()
                                                                  Case "New" : list.mnuItmNew.PerformClick()
                                                                  Case "Close" : list.mnuItmClose.PerformClick()
                                                              End Select
                                                          End Sub))
        End Using
        Assert.Equal(If(action = "Print", "26ETHH0100003", If(action = "New", "", "26ETHH0100009")), session.CurrentCitationNbr)
        ' Only Print is expected to record CitationList as the calling screen.
        If action = "Print" Then Assert.Equal("CitationList", session.CallingFormName)
    End Sub

End Class
