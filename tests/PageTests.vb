Imports Xunit

''' <summary>
''' The page's jobs, through the site that ./run.sh test serves, as a signed-in user's browser runs them.
''' </summary>
Public Class PageTests
    Inherits DatabaseTest

    ''' <summary>Three income groups and two accounts; the hospital has an account for "Lab Tests" only.</summary>
    Private Shared Function SignInWithOneMarked(ByVal sHoCode As String) As PageClient
        AddAccount(1, "Laboratory Income")
        AddAccount(2, "Pharmacy Sales")
        AddGroups("G1", "Lab Tests", "G2", "Medicines", "G3", "Room Rent")
        ' The rows are stored before signing in, and each test passes its own hospital code.
        Map(sHoCode, "G1", 1)
        Return PageClient.SignIn(sHoCode)
    End Function

    <Fact>
    Public Sub OpeningThePageShowsTheHospitalsCounts()
        Dim oPage As PageClient = SignInWithOneMarked("HP1")

        ' The counts are read from the values of the three buttons: two pending (Medicines and
        ' Room Rent), one with an account, and three in all.
        Assert.Equal({"2", "1", "3"}, {oPage.ButtonValue("btnMarkPending"), oPage.ButtonValue("btnMarked"), oPage.ButtonValue("btnTotal")})
        ' Across these tests the second SetVisibility value is 'A' when some groups are pending,
        ' 'T' when none are pending, and 'N' when there are no groups at all.
        Assert.Contains("SetVisibility('N');SetVisibility('A');", oPage.Html)
    End Sub

    <Fact>
    Public Sub VisibilityIsNWithNoGroupAndTWithNonePending()
        ' The base class empties the tables before each test, so HV1 signs in with no groups.
        Assert.Contains("SetVisibility('N');SetVisibility('N');", PageClient.SignIn("HV1").Html)

        AddAccount(1, "Laboratory Income")
        AddGroups("G1", "Lab Tests")
        Map("HV2", "G1", 1)
        Assert.Contains("SetVisibility('N');SetVisibility('T');", PageClient.SignIn("HV2").Html)
    End Sub

    <Fact>
    Public Sub PendingListsTheGroupsWithNoAccount()
        Dim oPage As PageClient = SignInWithOneMarked("HP2")
        ' Posts back the fields of the page that loaded at sign-in, with btnMarkPending as
        ' __EVENTTARGET.
        oPage.PostBack("btnMarkPending")

        ' The serial numbers count the shown rows from 1, and a group with no account shows empty
        ' text after the colon.
        Assert.Equal({"1 Medicines: ", "2 Room Rent: "}, oPage.Rows())
        Assert.Contains("SetActiveButtonClass('btnMarkPending');", oPage.Html)
    End Sub

    <Fact>
    Public Sub PendingWithNonePendingShowsTheTotalList()
        AddAccount(1, "Laboratory Income")
        AddGroups("G1", "Lab Tests")
        Map("HP2N", "G1", 1)
        Dim oPage As PageClient = PageClient.SignIn("HP2N")
        oPage.PostBack("btnMarkPending")

        ' Only the browser would run the trigger on btnTotal, so this response holds no rows.
        Assert.Empty(oPage.Rows())
        Assert.Contains("ShowError('Warning','No data Found');;$('#btnTotal').trigger('click');", oPage.Html)
    End Sub

    <Fact>
    Public Sub MarkedListsTheGroupsWithTheirAccount()
        Dim oPage As PageClient = SignInWithOneMarked("HP3")
        oPage.PostBack("btnMarked")

        ' Each row shows its account by name, taken from the value of its txtAccount box.
        Assert.Equal({"1 Lab Tests: Laboratory Income"}, oPage.Rows())
    End Sub

    <Fact>
    Public Sub TotalListsEveryGroup()
        Dim oPage As PageClient = SignInWithOneMarked("HP4")
        oPage.PostBack("btnTotal")

        Assert.Equal({"1 Lab Tests: Laboratory Income", "2 Medicines: ", "3 Room Rent: "}, oPage.Rows())
    End Sub

    <Fact>
    Public Sub SearchKeepsTheRowsThatHoldTheTextAndClearShowsAllAgain()
        Dim oPage As PageClient = SignInWithOneMarked("HP5")
        oPage.PostBack("btnTotal")
        ' Fields is keyed by input name, so this fills the search box for the next postback.
        oPage.Fields("txtSearch") = "ROOM"
        oPage.PostBack("btnView")
        ' The numbering starts again at 1 for the filtered list.
        Assert.Equal({"1 Room Rent: "}, oPage.Rows())

        oPage.PostBack("btnClear")
        ' After Clear, all three groups are listed again, so the Total list is still the one
        ' shown.
        Assert.Equal(3, oPage.Rows().Length)
        Assert.Equal("", oPage.Fields("txtSearch"))
    End Sub

    <Fact>
    Public Sub PageTwoNumbersOnFromSixteen()
        ' The two-digit codes and names keep the name order the same as the number order, so
        ' "Group 10" sorts after "Group 09".
        For iLoop As Integer = 1 To 17
            AddGroups("G" & iLoop.ToString("00"), "Group " & iLoop.ToString("00"))
        Next
        Dim oPage As PageClient = PageClient.SignIn("HP7")
        oPage.PostBack("btnTotal")
        ' "Page$2" is the pager's argument for the second page. Rows 16 and 17 landing there means
        ' 15 rows a page, with the serial numbers running on across pages.
        oPage.PostBack("grdMarking", "Page$2")

        Assert.Equal({"16 Group 16: ", "17 Group 17: "}, oPage.Rows())
    End Sub

    <Fact>
    Public Sub PageChangeWithAnUnsavedRowStaysAndWarns()
        Dim oPage As PageClient = SignInWithOneMarked("HP7U")
        ' These groups are added after sign-in but before the Total postback, so they are listed.
        ' Their names sort before "Lab Tests", which puts Group 04 first on page 1.
        For iLoop As Integer = 4 To 17
            AddGroups("G" & iLoop.ToString("00"), "Group " & iLoop.ToString("00"))
        Next
        oPage.PostBack("btnTotal")
        ' Each row's field is found through its hidden group code, and the name of the text box
        ' takes the place of the hidden field's name.
        oPage.SetRowField("G04", "txtAccount", "Pharmacy Sales")
        oPage.SetRowField("G04", "hdnAccCode", "2")
        oPage.PostBack("grdMarking", "Page$2")

        Assert.Contains("ShowError('Warning', 'Please save changes before leaving page!')", oPage.Html)
        ' The grid stays on page 1 and still shows the account typed into the row.
        Assert.Equal("1 Group 04: Pharmacy Sales", oPage.Rows()(0))
    End Sub

    <Fact>
    Public Sub AccountLookUpListsTheMatchesWithTheMatchInRed()
        Dim oPage As PageClient = SignInWithOneMarked("HP8")
        Dim sList As String = oPage.LoadAjax("INC")

        ' The match ignores letter case, so "INC" marks "Inc" in its stored case. The link passes
        ' the account name, its code and the control id "box1" to SelectAccount.
        Assert.Contains("SelectAccount('Laboratory Income',1,'box1');"">Laboratory <span style='color:red'>Inc</span>ome</a>", sList)
        Assert.DoesNotContain("Pharmacy", sList)
    End Sub

    <Fact>
    Public Sub AccountLookUpSaysNoDataFoundAndSessionExpired()
        Assert.Contains("No Data Found", SignInWithOneMarked("HP8E").LoadAjax("rent"))
        ' A new client carries no cookies, so the request has no session.
        Assert.Contains("Session Expired", New PageClient().LoadAjax("inc"))
    End Sub

    <Fact>
    Public Sub SaveStoresEachRowsAccountAndRefreshesTheCounts()
        Dim oPage As PageClient = SignInWithOneMarked("HP9")
        oPage.PostBack("btnTotal")
        ' Only G1's text is emptied, and its hidden code stays as loaded; the test expects that
        ' row's account to be taken away.
        oPage.SetRowField("G1", "txtAccount", "")
        oPage.SetRowField("G2", "txtAccount", "Pharmacy Sales")
        oPage.SetRowField("G2", "hdnAccCode", "2")
        oPage.SetRowField("G3", "txtAccount", "Laboratory Income")
        oPage.SetRowField("G3", "hdnAccCode", "1")
        oPage.PostBack("btSave")

        Assert.Null(MappedAccount("HP9", "G1"))
        Assert.Equal(2, MappedAccount("HP9", "G2"))
        Assert.Equal(1, MappedAccount("HP9", "G3"))
        Assert.Contains("ShowError('Info','Data Saved Successfully')", oPage.Html)
        ' After the save only G1 is pending, and G2 and G3 both have accounts.
        Assert.Equal({"1", "2"}, {oPage.ButtonValue("btnMarkPending"), oPage.ButtonValue("btnMarked")})
    End Sub

    <Fact>
    Public Sub OpeningThePageSignedOutSendsTheBrowserToTheSignIn()
        Dim oPage As New PageClient
        ' The request follows the redirect, so LastPath gives the path of the page the browser
        ' ends up on.
        oPage.Request(PageClient.PagePath)

        Assert.Equal("/Login.aspx", oPage.LastPath)
    End Sub

End Class
