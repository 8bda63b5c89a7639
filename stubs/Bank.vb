' Stand-ins for the maker's library Pelravia.Bank: the session part is not rebuilt, and data access
' runs the stored procedure on PostgreSQL through Npgsql.
Namespace Pelravia.Bank
    Public Class AdDataAccessOptions
    End Class

    Public Class SessionHelper
        ' The name of the one connection string in Web.config.
        Public Shared ReadOnly Property BranchConnectionStringName As String
            Get
                Return "Branch"
            End Get
        End Property
    End Class

    Public Class AdDataAccessComponent
        Public Shared Function Execute(ByVal procedureName As String, ByVal parameters As Dictionary(Of String, Object), ByVal connectionStringName As String) As DataSet
            Dim pDataset As New DataSet
            Using pConnection As New Npgsql.NpgsqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings(connectionStringName).ConnectionString)
                Using pCommand As New Npgsql.NpgsqlCommand(procedureName, pConnection)
                    pCommand.CommandType = CommandType.StoredProcedure
                    For Each pParameter In parameters
                        pCommand.Parameters.AddWithValue(pParameter.Key, pParameter.Value)
                    Next
                    Call New Npgsql.NpgsqlDataAdapter(pCommand).Fill(pDataset)
                End Using
            End Using
            Return pDataset
        End Function
    End Class
End Namespace
