Imports System.Collections.Generic
Imports System.Data
Imports System.Linq
Imports Cylaza.Sysatro.CAS.Core
Imports Cylaza.Sysatro.CAS.Domain
Imports Xunit

Public Class FAInterfaceBLLTests
    Inherits DatabaseTest

    ''' <summary>
    ''' xUnit builds a new instance of the test class for each test, so each test gets its own
    ''' FAInterfaceBLL, which reads the "CAS" connection string when it is created.
    ''' </summary>
    Private ReadOnly _FAInterfaceBLL As New FAInterfaceBLL

    ''' <summary>
    ''' Joins one column's values in row order with commas, so a test can compare both the rows and
    ''' their order in one string; an empty table gives "". The upper-case column names still find
    ''' the lower-case PostgreSQL columns because a DataTable's column lookup ignores letter case.
    ''' </summary>
    Private Shared Function Codes(ByVal objDT As DataTable, ByVal sColumn As String) As String
        Return String.Join(",", objDT.Rows.Cast(Of DataRow).Select(Function(oRow) oRow(sColumn).ToString))
    End Function

    ''' <summary>
    ''' Takes the items as flat triples of hospital, group and account, so Save("HS1", "G1", "2",
    ''' "HS1", "G2", "1") makes two items; a count that is not a multiple of three runs past the end
    ''' of the array.
    ''' </summary>
    Private Function Save(ByVal ParamArray sHospitalGroupAccount() As String) As Object
        Dim PMapList As New List(Of FAAccountMapDto)
        For iLoop As Integer = 0 To sHospitalGroupAccount.Length - 1 Step 3
            PMapList.Add(New FAAccountMapDto With {.HospitalCode = sHospitalGroupAccount(iLoop), .MainCode = sHospitalGroupAccount(iLoop + 1), .AccountCode1 = sHospitalGroupAccount(iLoop + 2)})
        Next
        Return _FAInterfaceBLL.SaveHospitalIncomeGroupMapping(PMapList)
    End Function

    <Fact>
    Public Sub ListsPendingMarkedAndTotalOfOneHospitalAndKeepsTheRowsThatHoldTheKeyword()
        AddAccount(1, "Laboratory Income")
        AddAccount(2, "Pharmacy Sales")
        AddGroups("G1", "Lab Tests", "G2", "Medicines", "G3", "Room Rent")
        Map("HL1", "G1", 1)
        Map("HL1", "G2", 2)
        Map("HL-OTHER", "G3", 1)

        ' G3 is mapped only for HL-OTHER, and the join on the map also matches on hospital, so for
        ' HL1 that group has no account and counts as pending. A Nothing keyword still keeps every
        ' row here.
        Assert.Equal("G3", Codes(_FAInterfaceBLL.GetHospitalIncomeGroupMapping("HL1", True, "", Nothing), "DM_GRCODE"))
        Dim objMarked As DataTable = _FAInterfaceBLL.GetHospitalIncomeGroupMapping("HL1", False, "", Nothing)
        Assert.Equal("G1,G2", Codes(objMarked, "DM_GRCODE"))
        Assert.Equal("Laboratory Income,Pharmacy Sales", Codes(objMarked, "CACC_DESC"))
        ' With "ALL" the pending flag is ignored, and rows come back sorted by group name: Lab
        ' Tests, Medicines, Room Rent.
        Assert.Equal("G1,G2,G3", Codes(_FAInterfaceBLL.GetHospitalIncomeGroupMapping("HL1", False, "ALL", Nothing), "DM_GRCODE"))

        ' The group's name or the account's name, whatever the letter case.
        Assert.Equal("G3", Codes(_FAInterfaceBLL.GetHospitalIncomeGroupMapping("HL1", False, "ALL", "ROOM"), "DM_GRCODE"))
        ' "sales" is found only in the account name "Pharmacy Sales", so only G2 is kept.
        Assert.Equal("G2", Codes(_FAInterfaceBLL.GetHospitalIncomeGroupMapping("HL1", False, "", "sales"), "DM_GRCODE"))
        ' Pending rows have no account name, so only the group name can match, and no group name
        ' holds "sales".
        Assert.Equal("", Codes(_FAInterfaceBLL.GetHospitalIncomeGroupMapping("HL1", True, "", "sales"), "DM_GRCODE"))
    End Sub

    <Fact>
    Public Sub SaveSetsChangesAndTakesAwayOnlyThatHospitalsAccounts()
        AddAccount(1, "Laboratory Income")
        AddAccount(2, "Pharmacy Sales")
        AddGroups("G1", "Lab Tests", "G2", "Medicines")
        Map("HS1", "G1", 1)
        Map("HS-OTHER", "G1", 1)

        ' G1 already has account 1 for HS1, so the upsert changes it to 2, while G2 gets a new
        ' row; the method returns a boxed Boolean, so the test compares it with True.
        Assert.Equal(True, Save("HS1", "G1", "2", "HS1", "G2", "1"))
        Assert.Equal(2, MappedAccount("HS1", "G1"))
        Assert.Equal(1, MappedAccount("HS1", "G2"))

        Assert.Equal(True, Save("HS1", "G1", ""))
        ' The empty account deletes the row, and ExecuteScalar finds no row and gives Nothing.
        Assert.Null(MappedAccount("HS1", "G1"))
        Assert.Equal(1, MappedAccount("HS1", "G2"))
        ' The delete matches on the hospital too, so HS-OTHER keeps its G1 account.
        Assert.Equal(1, MappedAccount("HS-OTHER", "G1"))
    End Sub

    <Fact>
    Public Sub SaveThatFailsStoresNoneOfItsItemsAndReturnsFalse()
        AddAccount(1, "Laboratory Income")
        AddGroups("G1", "Lab Tests", "G2", "Medicines")

        ' The test expects the second item, account 999 with no row in fa_account_master, to make
        ' the save fail. The first item's insert is then not kept, because the transaction is
        ' never committed.
        Assert.Equal(False, Save("HF1", "G1", "1", "HF1", "G2", "999"))
        Assert.Null(MappedAccount("HF1", "G1"))
    End Sub

    <Fact>
    Public Sub AccountLookUpKeepsTheAccountsWhoseNameHoldsTheFilter()
        AddAccount(1, "Laboratory Income")
        AddAccount(2, "Pharmacy Sales")
        AddAccount(3, "Other INCOME")

        ' The match ignores letter case, so both "Income" and "INCOME" match; the rows are sorted
        ' by account name, which puts "Laboratory Income" (1) before "Other INCOME" (3).
        Assert.Equal("1,3", Codes(_FAInterfaceBLL.GetAccountMaster("income"), "NACC_CODE"))
        ' No name holds "rent", so the table is empty and Codes gives "".
        Assert.Equal("", Codes(_FAInterfaceBLL.GetAccountMaster("rent"), "NACC_CODE"))
    End Sub

End Class
