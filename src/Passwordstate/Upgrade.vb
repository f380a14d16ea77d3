Namespace Passwordstate
    Public Class Upgrade

        ''' <summary>
        ''' Each table of the re-encryption with its status and its number of records at this moment,
        ''' in StatusID order.
        ''' </summary>
        Public Shared Function QueryReEncryptionStatus() As DataTable

            Dim status As New DataTable()
            Using connection As SqliteConnection = Common.OpenConnection()
                Using adapter As New SqliteDataAdapter("SELECT StatusID, TableName, 0 AS RecordCount, Status FROM ReEncryptionStatus ORDER BY StatusID", connection)
                    adapter.Fill(status)
                End Using
                For Each row As DataRow In status.Rows
                    Using command As New SqliteCommand("SELECT COUNT(*) FROM " & row("TableName"), connection)
                        row("RecordCount") = command.ExecuteScalar()
                    End Using
                Next
            End Using
            Return status

        End Function

    End Class
End Namespace
