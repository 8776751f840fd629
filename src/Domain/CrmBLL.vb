Imports Cylaza.Mediware.CAS.Core

Namespace Cylaza.Mediware.CAS.Domain
    Public Class CrmBLL

        Public Function GetDepartments(ByVal dto As CrmDepatmentsDto) As DataTable
            ' Lists one user's departments ordered by GR_CODE; OUTLETS is a per-row subquery count
            ' of CRM_OUTLETS rows, so a department with no outlets gets 0 rather than being
            ' dropped.
            Return Query("SELECT d.GR_CODE, d.GRC_DESC, d.GRC_DESCINFO, d.GRC_STATUS, " &
                         "(SELECT COUNT(*) FROM CRM_OUTLETS o WHERE o.GR_CODE = d.GR_CODE) AS OUTLETS " &
                         "FROM CRM_DEPARTMENTS d WHERE d.US_CODE = @US_CODE ORDER BY d.GR_CODE", dto)
        End Function

        Public Function GetDepartmentsDetails(ByVal dto As CrmDepatmentsDto) As DataTable
            ' A nonzero GR_CODE looks up that one row; with GR_CODE 0 it finds rows by owner and
            ' exact name, e.g. US_CODE 7 and GRC_DESC "Sales" matches only user 7's "Sales".
            Return Query("SELECT GR_CODE, GRC_DESC, GRC_DESCINFO, GRC_ALIAS, GRC_STATUS, US_CODE FROM CRM_DEPARTMENTS WHERE " &
                         If(dto.GR_CODE <> 0, "GR_CODE = @GR_CODE", "US_CODE = @US_CODE AND GRC_DESC = @GRC_DESC"), dto)
        End Function

        Public Function SaveDepartments(ByVal dto As CrmDepatmentsDto) As Boolean
            ' GR_CODE 0 inserts a new row owned by dto.US_CODE; any other code updates that row's
            ' four text fields and leaves its owner unchanged.
            Dim sql As String = If(dto.GR_CODE = 0,
                "INSERT INTO CRM_DEPARTMENTS (GRC_DESC, GRC_DESCINFO, GRC_ALIAS, GRC_STATUS, US_CODE) VALUES (@GRC_DESC, @GRC_DESCINFO, @GRC_ALIAS, @GRC_STATUS, @US_CODE)",
                "UPDATE CRM_DEPARTMENTS SET GRC_DESC = @GRC_DESC, GRC_DESCINFO = @GRC_DESCINFO, GRC_ALIAS = @GRC_ALIAS, GRC_STATUS = @GRC_STATUS WHERE GR_CODE = @GR_CODE")
            Using connection As New Npgsql.NpgsqlConnection(ConnectionString)
                connection.Open()
                ' True only if a row was written, so an update for a GR_CODE with no row returns
                ' False.
                Return Command(sql, dto, connection).ExecuteNonQuery() > 0
            End Using
        End Function

        Private Shared ReadOnly Property ConnectionString As String
            Get
                Return ConfigurationManager.ConnectionStrings("CRM").ConnectionString
            End Get
        End Property

        ''' <summary>
        ''' The adapter's Fill opens the still-closed connection and closes it again; Using then
        ''' disposes it.
        ''' </summary>
        Private Shared Function Query(ByVal sql As String, ByVal dto As CrmDepatmentsDto) As DataTable
            Dim table As New DataTable
            Using connection As New Npgsql.NpgsqlConnection(ConnectionString)
                Dim adapter As New Npgsql.NpgsqlDataAdapter(Command(sql, dto, connection))
                adapter.Fill(table)
            End Using
            Return table
        End Function

        ''' <summary>
        ''' Every statement gets all six parameters, so one builder serves selects, inserts and
        ''' updates alike.
        ''' </summary>
        Private Shared Function Command(ByVal sql As String, ByVal dto As CrmDepatmentsDto, ByVal connection As Npgsql.NpgsqlConnection) As Npgsql.NpgsqlCommand
            Dim cmd As New Npgsql.NpgsqlCommand(sql, connection)
            cmd.Parameters.AddWithValue("GR_CODE", dto.GR_CODE)
            cmd.Parameters.AddWithValue("US_CODE", dto.US_CODE)
            ' A Nothing string is sent as DBNull.Value, so the column is stored or compared as SQL
            ' NULL.
            cmd.Parameters.AddWithValue("GRC_DESC", If(CObj(dto.GRC_DESC), DBNull.Value))
            cmd.Parameters.AddWithValue("GRC_DESCINFO", If(CObj(dto.GRC_DESCINFO), DBNull.Value))
            cmd.Parameters.AddWithValue("GRC_ALIAS", If(CObj(dto.GRC_ALIAS), DBNull.Value))
            cmd.Parameters.AddWithValue("GRC_STATUS", If(CObj(dto.GRC_STATUS), DBNull.Value))
            Return cmd
        End Function

    End Class
End Namespace
