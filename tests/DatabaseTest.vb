Imports System.Configuration
Imports Npgsql

' The tests share the page's tables, so they run one at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Empties the page's tables before each test, so that each test sees only the rows it makes, and after it.
''' </summary>
Public MustInherit Class DatabaseTest
    Implements IDisposable

    Protected Sub New()
        EmptyTables()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        EmptyTables()
    End Sub

    Private Shared Sub EmptyTables()
        Execute("DELETE FROM fa_hospital_income_group_map; DELETE FROM fa_income_group; DELETE FROM fa_account_master")
    End Sub

    Protected Shared Function Execute(ByVal sSql As String, ByVal ParamArray oValues() As Object) As Object
        Using oConn As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("CAS").ConnectionString)
            oConn.Open()
            Using oCmd As New NpgsqlCommand(sSql, oConn)
                For iLoop As Integer = 0 To oValues.Length - 1
                    oCmd.Parameters.AddWithValue("p" & iLoop, oValues(iLoop))
                Next
                Return oCmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>Income groups, each a code and a name: AddGroups("G1", "Laboratory", "G2", ...).</summary>
    Protected Shared Sub AddGroups(ByVal ParamArray sCodesAndNames() As String)
        For iLoop As Integer = 0 To sCodesAndNames.Length - 1 Step 2
            Execute("INSERT INTO fa_income_group (dm_grcode, dm_grdesc) VALUES (@p0, @p1)", sCodesAndNames(iLoop), sCodesAndNames(iLoop + 1))
        Next
    End Sub

    Protected Shared Sub AddAccount(ByVal iCode As Integer, ByVal sName As String)
        Execute("INSERT INTO fa_account_master (nacc_code, cacc_desc) VALUES (@p0, @p1)", iCode, sName)
    End Sub

    Protected Shared Sub Map(ByVal sHospitalCode As String, ByVal sGroupCode As String, ByVal iAccountCode As Integer)
        Execute("INSERT INTO fa_hospital_income_group_map (hospital_code, dm_grcode, nacc_code) VALUES (@p0, @p1, @p2)", sHospitalCode, sGroupCode, iAccountCode)
    End Sub

    ''' <summary>The hospital's account code for the group, or Nothing.</summary>
    Protected Shared Function MappedAccount(ByVal sHospitalCode As String, ByVal sGroupCode As String) As Object
        Return Execute("SELECT nacc_code FROM fa_hospital_income_group_map WHERE hospital_code = @p0 AND dm_grcode = @p1", sHospitalCode, sGroupCode)
    End Function

End Class
