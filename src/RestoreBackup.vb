''' <summary>
''' Backs up the database named in a connection string to a file, and restores it from one,
''' telling the user the outcome.
''' </summary>
Public Class RestoreBackup

    Public Shared Sub BackUp(ByVal path As String, ByVal connectionString As String)
        Dim database As String = New SqlConnectionStringBuilder(connectionString).InitialCatalog
        Execute("BACKUP DATABASE @db TO DISK = @path", database, path, connectionString, "Backup completed.")
    End Sub

    Public Shared Sub Restore(ByVal path As String, ByVal connectionString As String)
        ' No session may use the database while it is restored, not even a pooled one,
        ' so the pooled connections go and this one goes through master.
        SqlConnection.ClearAllPools()
        Dim builder As New SqlConnectionStringBuilder(connectionString)
        Dim database As String = builder.InitialCatalog
        builder.InitialCatalog = "master"
        Execute("RESTORE DATABASE @db FROM DISK = @path WITH REPLACE", database, path, builder.ConnectionString, "Restore completed.")
    End Sub

    Private Shared Sub Execute(ByVal sql As String, ByVal database As String, ByVal path As String, ByVal connectionString As String, ByVal done As String)
        Try
            Using connection As New SqlConnection(connectionString)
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
