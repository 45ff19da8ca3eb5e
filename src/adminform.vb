Imports MySql.Data.MySqlClient

Public Class adminform

    ' Lists the non-deleted days of the student selected in lstStud, as usrClient's Load lists its own.
    Private Sub LadeTage()
        ' The query links each entry to its course name and status text and keeps one student's
        ' rows. That student's id comes from the third column of the selected lstStud row, which
        ' holds stud_id, so a student must be selected before this runs.
        Dim conn As New MySqlConnection(Connection.Conection())
        Dim command As New MySqlCommand("SELECT `Eintragungen`.`Datum` AS `Datum`, `Status`.`Status` AS `Status`, `Sprachkurse`.`Kursname` AS `Kursname` FROM Eintragungen, Sprachkurse, Status WHERE `Eintragungen`.`sprachkurs_id`=`Sprachkurse`.`sprachkurs_id` AND `Eintragungen`.`status_id`=`Status`.`status_id` AND `Eintragungen`.`stud_id` = @stud_id;", conn)
        lstTage.Items.Clear()
        Try
            conn.Open()
            command.Parameters.AddWithValue("@stud_id", lstStud.SelectedItems(0).SubItems(2).Text)
            Dim myReader As MySqlDataReader = command.ExecuteReader()
            Do While myReader.Read()
                ' Deleted entries are fetched but dropped here instead of in SQL, so every other
                ' status, confirmed or not, is listed.
                If Not myReader("Status") = "Gelöscht" Then
                    ' The columns are Datum, Kursname and Status. Einfaerben reads the status from
                    ' SubItems(2), so this order must stay.
                    lstTage.Items.Add(myReader("Datum").ToString).SubItems.AddRange({myReader("Kursname").ToString, myReader("Status").ToString})
                End If
            Loop
            myReader.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        conn.Close()
        ' This runs after the connection is closed, even when the query failed, and colours
        ' whatever rows were added. Einfaerben picks lstTage because Me.Name is "adminform".
        Einfaerben(Me.Name)
    End Sub

    ' The peer lists are shown for pckDate2 and the selected student.
    Private Sub Listenaktualisieren()
        ' Both lists are keyed by the date as the picker's text and by the selected student's
        ' Matrikelnummer from the second lstStud column.
        Listenupdate.masterupdateGruppenliste(Me.Name, pckDate2.Text, lstStud.SelectedItems(0).SubItems(1).Text)
        Listenupdate.masterupdateSprachkursliste(Me.Name, pckDate2.Text, lstStud.SelectedItems(0).SubItems(1).Text)
    End Sub

    Private Sub lstStud_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstStud.SelectedIndexChanged
        ' A change of selection also raises this event while no item is selected, so the guard
        ' keeps SelectedItems(0) from failing.
        If lstStud.SelectedItems.Count = 1 Then
            LadeTage()
            Listenaktualisieren()
        End If
    End Sub

    Private Sub pckDate2_ValueChanged(sender As Object, e As EventArgs) Handles pckDate2.ValueChanged
        ' Without a selected student there is nothing to key the lists on, so a date change alone
        ' does nothing.
        If lstStud.SelectedItems.Count = 1 Then
            Listenaktualisieren()
        End If
    End Sub

    Private Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
        If lstStud.SelectedItems.Count <> 1 Then
            MsgBox("Bitte einen Studenten auswählen.")
            Exit Sub
        End If

        ' The same rules as on usrClient, in the same order; the first one that fails ends the booking.
        If Kriterienkatalog.sperrtest(Me.Name) = False Then
            Exit Sub
        End If
        ' The lists are refreshed for the current date and student before the remaining rules run.
        ' OrElse stops at the first rule returning False, so later rules neither run nor show
        ' their messages.
        Listenaktualisieren()
        If Kriterienkatalog.Fristcheck(Me.Name) = False OrElse Kriterienkatalog.MaxEST(Me.Name) = False OrElse
           Kriterienkatalog.Dopplung(Me.Name) = False OrElse Kriterienkatalog.Gruppenquote(Me.Name) = False OrElse
           Kriterienkatalog.Sprachkursabfrage(Me.Name) = False Then
            Exit Sub
        End If

        ' Stored for the selected student with their own course, as usrClient's course insert does.
        Dim daten() As String = Split(Date.Now, " ")
        Dim conn As New MySqlConnection(Connection.Conection())
        ' status_id and sprachkurs_id come from subqueries. The new day starts as 'Noch nicht
        ' bestätigt', so Einfaerben colours it red, and it takes the course stored on the
        ' student's own record.
        Dim command As New MySqlCommand("insert into Eintragungen (Datum, stud_id, Wann, status_id, inlist, sprachkurs_id, StatvonWem, EintrvonWem) values (@datum, @stud_id, @wann, (SELECT `Status`.`status_id` FROM Status WHERE `Status`.`Status`= 'Noch nicht bestätigt'), 'Yes', (SELECT `Studenten`.`sprachkurs_id` FROM Studenten WHERE `Studenten`.`stud_id` = @stud_id), @statvonwem, @eintrvonwem);", conn)
        Try
            conn.Open()
            ' Datum is stored as the picker's display text, the same text that LadeTage later
            ' lists.
            command.Parameters.AddWithValue("@datum", pckDate2.Text)
            command.Parameters.AddWithValue("@stud_id", lstStud.SelectedItems(0).SubItems(2).Text)
            command.Parameters.AddWithValue("@wann", daten(0) & " um " & daten(1))
            ' The Windows logon name of whoever runs the form is recorded both as the status
            ' setter and as the one who entered the day.
            command.Parameters.AddWithValue("@statvonwem", Environ("USERNAME"))
            command.Parameters.AddWithValue("@eintrvonwem", Environ("USERNAME"))
            command.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        conn.Close()

        ' Reloading shows the new day in lstTage and brings it into the group and course lists.
        LadeTage()
        Listenaktualisieren()
    End Sub

    Private Sub cmdZurueck_Click(sender As Object, e As EventArgs) Handles cmdZurueck.Click
        ' usrClient's default instance is shown again. This form is only hidden, so its selection
        ' and date stay as they were for the next visit.
        usrClient.Show()
        Me.Hide()
    End Sub
End Class
