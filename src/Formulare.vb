Imports MySql.Data.MySqlClient

Module Formulare

    ''' <summary>
    ''' Colours the day list of the form named by Formname ("usrClient" or "adminform") by its
    ''' Status column: days not yet confirmed in red, all others in green.
    ''' </summary>
    Public Sub Einfaerben(Formname)
        Dim Tage As ListView
        Select Case Formname
            Case "usrClient"
                Tage = usrClient.lstEingetragen
            Case "adminform"
                Tage = adminform.lstTage
        End Select
        For Each Tag As ListViewItem In Tage.Items
            If Tag.SubItems(2).Text = "Noch nicht bestätigt" Then
                Tag.ForeColor = Color.Red
            Else
                Tag.ForeColor = Color.Green
            End If
        Next
    End Sub

    ''' <summary>
    ''' Fills adminform.lstStud with the non-archived students: "Name, Vorname" | Matrikelnummer | stud_id.
    ''' </summary>
    Public Sub loadadminform()
        Dim conn As New MySqlConnection(Connection.Conection())
        Dim command As New MySqlCommand("SELECT `Studenten`.`stud_id` AS `stud_id`, `Studenten`.`Matrikelnummer` AS `Matrikelnummer`, `Studenten`.`Name` AS `Name`, `Studenten`.`Vorname` AS `Vorname` FROM Studenten WHERE Archiv = 0 ORDER BY Name, Vorname;", conn)
        adminform.lstStud.Items.Clear()
        Try
            conn.Open()
            Dim myReader As MySqlDataReader = command.ExecuteReader()
            Do While myReader.Read()
                adminform.lstStud.Items.Add(myReader("Name") & ", " & myReader("Vorname")).SubItems.AddRange({myReader("Matrikelnummer").ToString, myReader("stud_id").ToString})
            Loop
            myReader.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        conn.Close()
    End Sub
End Module
