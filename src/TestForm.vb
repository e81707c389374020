''' <summary>
''' Lets the user choose a .bak path for a backup through a save dialog and one for a restore
''' through an open dialog, putting each path in its text box. The backup and restore buttons then
''' read those text boxes, not the dialogs, and pass the path with the shared connection string to
''' RestoreBackup.
''' </summary>
Public Class TestForm
    ''' <summary>
    ''' The same connection string is handed to both the backup and the restore call.
    ''' </summary>
    Dim connectionString As String = "Data Source=127.0.0.1;Initial Catalog=SAH; User Id=sa; Password=<password>;Integrated Security=false"

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        sfdBackUp.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        sfdBackUp.Filter = "Archivos Bak (*.bak)|*.bak|Todos los archivos (*.*)|*.*"

        If (sfdBackUp.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK) Then

            ' Only an OK result updates the box, so cancelling keeps the previous path.
            txtPathBackUp.Text = sfdBackUp.FileName
        End If


    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        ofdRestore.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        ofdRestore.Filter = "Archivos Bak (*.bak)|*.bak|Todos los archivos (*.*)|*.*"

        If (ofdRestore.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK) Then

            txtPathRestore.Text = ofdRestore.FileName

        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' The path is read from the text box, so a typed or empty path is passed on as it stands.
        RestoreBackup.BackUp(txtPathBackUp.Text, connectionString)

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        RestoreBackup.Restore(txtPathRestore.Text, connectionString)

    End Sub
End Class
