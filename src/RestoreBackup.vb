' Backs up the database of a connection string to a file and restores it from one,
' telling the user the outcome.
Public Class RestoreBackup

    Public Shared Sub BackUp(ByVal path As String, ByVal connectionString As String)
        Execute("BACKUP DATABASE @db TO DISK = @path", path, connectionString, "Backup completed.")
    End Sub

    ' No session, not even a pooled one, may use the database while it is restored.
    Public Shared Sub Restore(ByVal path As String, ByVal connectionString As String)
        SqlConnection.ClearAllPools()
        Execute("RESTORE DATABASE @db FROM DISK = @path WITH REPLACE", path, connectionString, "Restore completed.", "master")
    End Sub

    Private Shared Sub Execute(ByVal sql As String, ByVal path As String, ByVal connectionString As String, ByVal done As String, Optional ByVal catalog As String = Nothing)
        Dim builder As New SqlConnectionStringBuilder(connectionString)
        Dim database As String = builder.InitialCatalog
        builder.InitialCatalog = If(catalog, database)
        Try
            Using connection As New SqlConnection(builder.ConnectionString)
                Dim command As New SqlCommand(sql, connection)
                command.Parameters.AddWithValue("@db", database)
                command.Parameters.AddWithValue("@path", path)
                connection.Open()
                command.ExecuteNonQuery()
            End Using
            MessageBox.Show(done)
        Catch ex As SqlException
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class
