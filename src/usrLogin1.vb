Imports MySql.Data.MySqlClient

Public Class usrLogin1

    Private Sub cmdLogin_Click(sender As Object, e As EventArgs) Handles cmdLogin.Click
        ' Only a non-archived student may log in. The form stays hidden while usrClient is open,
        ' because usrClient and the rule modules read txtMatrikel.
        Dim conn As New MySqlConnection(Connection.Conection())
        Dim command As New MySqlCommand("SELECT COUNT(*) FROM Studenten WHERE Archiv = 0 AND Matrikelnummer = @matrikel;", conn)
        Dim gefunden As Integer
        Try
            conn.Open()
            command.Parameters.AddWithValue("@matrikel", txtMatrikel.Text)
            gefunden = command.ExecuteScalar()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        conn.Close()

        If txtMatrikel.Text = "" Or gefunden = 0 Then
            MsgBox("Die Matrikelnummer ist unbekannt.")
            Exit Sub
        End If

        usrClient.Show()
        Me.Hide()
    End Sub
End Class
