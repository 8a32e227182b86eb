Imports System.Configuration
Imports System.Data
Imports System.Collections.Generic
Imports Cylaza.Sysatro.CAS.Core
Imports Npgsql

Namespace Cylaza.Sysatro.CAS.Domain

    ''' <summary>
    ''' The income groups, the accounts and each hospital's account for each group, on PostgreSQL
    ''' (connection string "CAS"; schema in App_Data/schema.sql).
    ''' </summary>
    Public Class FAInterfaceBLL

        Private ReadOnly _sConnection As String = ConfigurationManager.ConnectionStrings("CAS").ConnectionString

        ''' <summary>
        ''' pending True: the groups with no account for the hospital. pending False: with all "", the groups
        ''' that have one; with all "ALL", every group. A keyword keeps the rows whose group or account name holds it.
        ''' </summary>
        Public Function GetHospitalIncomeGroupMapping(ByVal sHospitalCode As String, ByVal bPending As Boolean, ByVal sAll As String, ByVal sKeyword As String) As DataTable
            Return GetData("SELECT g.dm_grcode, g.dm_grdesc, a.nacc_code, a.cacc_desc FROM fa_income_group g" _
                           & " LEFT JOIN fa_hospital_income_group_map m ON m.dm_grcode = g.dm_grcode AND m.hospital_code = @hospital" _
                           & " LEFT JOIN fa_account_master a ON a.nacc_code = m.nacc_code" _
                           & " WHERE (@all = 'ALL' OR (m.nacc_code IS NULL) = @pending)" _
                           & " AND (strpos(lower(g.dm_grdesc), lower(@keyword)) > 0 OR strpos(lower(a.cacc_desc), lower(@keyword)) > 0)" _
                           & " ORDER BY g.dm_grdesc, g.dm_grcode",
                           New NpgsqlParameter("hospital", sHospitalCode), New NpgsqlParameter("pending", bPending),
                           New NpgsqlParameter("all", If(sAll, "")), New NpgsqlParameter("keyword", If(sKeyword, "")))
        End Function

        ''' <summary>
        ''' Sets each item's account for its hospital and group, or takes it away where AccountCode1 is "",
        ''' all in one transaction. Returns True when saved, else False with the error logged.
        ''' </summary>
        Public Function SaveHospitalIncomeGroupMapping(ByVal PMapList As List(Of FAAccountMapDto)) As Object
            Try
                Using oConn As New NpgsqlConnection(_sConnection)
                    oConn.Open()
                    Using oTrans As NpgsqlTransaction = oConn.BeginTransaction()
                        For Each oMap As FAAccountMapDto In PMapList
                            Using oCmd As New NpgsqlCommand(If(oMap.AccountCode1 = "",
                                    "DELETE FROM fa_hospital_income_group_map WHERE hospital_code = @hospital AND dm_grcode = @group",
                                    "INSERT INTO fa_hospital_income_group_map (hospital_code, dm_grcode, nacc_code) VALUES (@hospital, @group, CAST(@account AS integer))" _
                                    & " ON CONFLICT (hospital_code, dm_grcode) DO UPDATE SET nacc_code = EXCLUDED.nacc_code"), oConn, oTrans)
                                oCmd.Parameters.AddWithValue("hospital", oMap.HospitalCode)
                                oCmd.Parameters.AddWithValue("group", oMap.MainCode)
                                oCmd.Parameters.AddWithValue("account", oMap.AccountCode1)
                                oCmd.ExecuteNonQuery()
                            End Using
                        Next
                        oTrans.Commit()
                    End Using
                End Using
                Return True
            Catch ex As Exception
                Dim objGenFunct As New GenFunction
                objGenFunct.AddToLogFile("FAInterfaceBLL: SaveHospitalIncomeGroupMapping:" & ex.Message, ex, "", "")
                Return False
            End Try
        End Function

        ''' <summary>The accounts whose name holds the filter.</summary>
        Public Function GetAccountMaster(ByVal sFilter As String) As DataTable
            Return GetData("SELECT nacc_code, cacc_desc FROM fa_account_master WHERE strpos(lower(cacc_desc), lower(@filter)) > 0 ORDER BY cacc_desc",
                           New NpgsqlParameter("filter", If(sFilter, "")))
        End Function

        Private Function GetData(ByVal sSql As String, ByVal ParamArray oParams() As NpgsqlParameter) As DataTable
            Dim objDT As New DataTable
            Using oConn As New NpgsqlConnection(_sConnection), oCmd As New NpgsqlCommand(sSql, oConn)
                oCmd.Parameters.AddRange(oParams)
                Using oAdapter As New NpgsqlDataAdapter(oCmd)
                    oAdapter.Fill(objDT)
                End Using
            End Using
            Return objDT
        End Function

    End Class

End Namespace
