Imports System.Configuration
Imports Npgsql

Namespace Cylaza.Mediware.CAS.Domain
    Public Class IPAdmissionBLL

        ' Death register entries, newest first; filter is the caller's SQL condition, appended as it comes.
        Public Function SerachDeathEntry(ByVal moduleName As String, ByVal filter As String) As DataTable
            ' The query starts with WHERE 1 = 1 so each optional condition can begin with AND. The
            ' inner join drops entries whose patient is missing, while the left joins keep entries
            ' that have no salutation or user. The death time is returned as 12-hour text, for
            ' example 04:30:00 PM.
            Dim sql As String = "SELECT DEATHREGMAST.DR_NO, DEATHREGMAST.DR_SLNO, DEATHREGMAST.PT_NO, DEATHREGMAST.IPOP, DEATHREGMAST.IP_NO, DEATHREGMAST.VSC_SLNO, " &
                "SALUTATIONMAST.SAC_ALIAS, PATIENTMAST.PTC_PTNAME, USERMAST.USC_NAME, to_char(DEATHREGMAST.DRD_DEATH, 'DD/MM/YYYY HH:MI:SS AM') AS DRD_DEATH " &
                "FROM DEATHREGMAST JOIN PATIENTMAST ON PATIENTMAST.PT_NO = DEATHREGMAST.PT_NO " &
                "LEFT JOIN SALUTATIONMAST ON SALUTATIONMAST.SA_CODE = PATIENTMAST.SA_CODE " &
                "LEFT JOIN USERMAST ON USERMAST.US_CODE = DEATHREGMAST.US_CODE WHERE 1 = 1"
            ' A blank moduleName, or Nothing, which VB compares equal to "", lists every module.
            If moduleName <> "" Then sql &= " AND DEATHREGMAST.DRC_MODULE = @module"
            ' A filter that already begins with AND is used as it is. Otherwise one AND is put in
            ' front of it. A Nothing filter throws at Trim.
            If filter.Trim() <> "" AndAlso Not filter.TrimStart().StartsWith("AND", StringComparison.OrdinalIgnoreCase) Then sql &= " AND"
            ' DR_SLNO breaks ties between entries that share a DRD_DATE.
            sql &= filter & " ORDER BY DEATHREGMAST.DRD_DATE DESC, DEATHREGMAST.DR_SLNO DESC"
            Using con As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("CAS").ConnectionString),
                  cmd As New NpgsqlCommand(sql, con)
                ' The parameter is added even when the module condition was left out.
                cmd.Parameters.AddWithValue("module", moduleName)
                Dim dt As New DataTable
                Using da As New NpgsqlDataAdapter(cmd)
                    ' Fill opens the closed connection itself and closes it again afterwards.
                    da.Fill(dt)
                End Using
                Return dt
            End Using
        End Function

    End Class
End Namespace
