' Fills two list views on either the user form or the admin form with the people entered for a
' given date. Both methods first look up a student by matriculation number and take a key from the
' last matching row: the study group in one, the course name in the other. They then close the
' connection, reopen it and query the entries on RelDatum that share that key, leaving out rows
' whose status is "Gelöscht". Formname chooses which form's controls are cleared, filled and
' labelled; any other value still runs the queries but changes nothing on screen. One command
' object is reused for both queries in each method.
Imports MySql.Data.MySqlClient

Module Listenupdate
    ''' <summary>
    ''' Lists everyone from the student's study group who has an entry on RelDatum, with the course
    ''' name in the second column.
    ''' </summary>
    Public Sub masterupdateGruppenliste(ByVal Formname As String, ByVal RelDatum As String, ByVal WHOISMatrikel As String)
        Dim cnn As New MySqlConnection() ' Connection Objekt erzeugen
        Dim cmd As New MySqlCommand ' Command Objekt erzeugen


        ' The list is cleared before any query, so a failed query leaves it empty rather than
        ' showing rows from an earlier call.
        If Formname = "usrClient" Then
            usrClient.lstGleich.Items.Clear()
        ElseIf Formname = "adminform" Then
            adminform.lstGleich.Items.Clear()
        End If

        cnn.ConnectionString = Connection.Conection()  'Verbindung zum Objekt aufbauen
        cmd.Connection = cnn

        ' Set only inside the read loop; if no student row matches, it stays Nothing when it is
        ' bound in the second query.
        Dim studgru_id As String

        Try
                cnn.Open() 'Verbindung zur Datenbank aufbauen
                'zu was gehört die Matrikelnummer von oben, welche Gruppe und welchen Kurs
                cmd.CommandText = "SELECT `Studenten`.`Name` AS `Name`, `Studenten`.`Vorname` AS `Vorname`, `Studiengruppen`.`studgru_id` AS `studgru_id`, `Sprachkurse`.`Kursname` AS `Kursname` " &
                        "FROM Studenten, Studiengruppen, Sprachkurse " &
                        "WHERE `Studenten`.`studgru_id`=`Studiengruppen`.`studgru_id` AND `Sprachkurse`.`sprachkurs_id`=`Sprachkurse`.`sprachkurs_id` AND `Studenten`.`Matrikelnummer` = @Matrikel;"
                ' The same command object is reused for every query, so the parameters are cleared
                ' to bind only the current query's values.
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@Matrikel", WHOISMatrikel)
            Dim myReader As MySqlDataReader
                myReader = cmd.ExecuteReader()
                ' If several rows come back, each one overwrites the last, and the group of the
                ' final row is used.
                While myReader.Read()
                    studgru_id = myReader("studgru_id").ToString
                End While
                myReader.Close()
        Catch ex As Exception
                ' The prefix "1 " in the message tells which of the two queries failed; execution
                ' then carries on to the second query.
                cnn.Close()
                MsgBox("1 " & ex.Message)
            End Try

        ' Closing again after the Catch has already closed the connection does no harm, and it
        ' frees the connection before it is reopened.
        cnn.Close() 'Verbindung zur Datenbank schließen

        Try
            cnn.Open() 'Verbindung zur Datenbank aufbauen

            'zu welcher studgru_id denn nun, gibt es denn für diese Person auch gleichlautende Kurse am selben Tag?

            cmd.CommandText = "SELECT `Studenten`.`Name` AS `Name`, `Studenten`.`Vorname` AS `Vorname`, `Status`.`Status` AS `Status`, `Sprachkurse`.`Kursname` AS `Kursname` " &
                    "FROM Eintragungen, Studenten, Sprachkurse, Status, Studiengruppen " &
                    "WHERE `Eintragungen`.`status_id` = `Status`.`status_id` AND `Studenten`.`studgru_id` = `Studiengruppen`.`studgru_id` AND `Eintragungen`.`sprachkurs_id` = `Sprachkurse`.`sprachkurs_id` AND `Eintragungen`.`stud_id` = `Studenten`.`stud_id` AND `Eintragungen`.`Datum` = @Datum AND `Studiengruppen`.`studgru_id` = @studgru_id;"
            ' Only entries whose date equals RelDatum and whose student belongs to the group found
            ' above are returned.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@Datum", RelDatum)
            cmd.Parameters.AddWithValue("@studgru_id", studgru_id)
            Dim myReader As MySqlDataReader
            myReader = cmd.ExecuteReader()

            While myReader.Read()
                ' Entries marked "Gelöscht" are skipped; each remaining row becomes one item
                ' "Name, Vorname" with Kursname as its sub-item.
                If Not myReader("Status") = "Gelöscht" Then
                    If Formname = "usrClient" Then
                        usrClient.lstGleich.Items.Add(myReader("Name") & ", " & myReader("Vorname")).SubItems.Add(myReader("Kursname"))
                    ElseIf Formname = "adminform" Then
                        adminform.lstGleich.Items.Add(myReader("Name") & ", " & myReader("Vorname")).SubItems.Add(myReader("Kursname"))
                    End If
                End If
            End While
            myReader.Close()


        Catch ex As Exception
            cnn.Close()
            MsgBox("2 " & ex.Message)
        End Try

        cnn.Close() 'Verbindung zur Datenbank schließen

        ' The heading is set even when a query failed, so it can show a date above an empty list.
        If Formname = "usrClient" Then
            usrClient.txtInfo.Text = "am " & RelDatum & " sind eingetragen:"
            ' Sizing to the content first and then to the header means the second call decides the
            ' final column widths.
            usrClient.lstGleich.AutoResizeColumns(ColumnHeaderAutoResizeStyle.ColumnContent)
            usrClient.lstGleich.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)

        ElseIf Formname = "adminform" Then
            adminform.txtInfo.Text = "am " & RelDatum & " sind eingetragen:"
            adminform.lstGleich.AutoResizeColumns(ColumnHeaderAutoResizeStyle.ColumnContent)
            adminform.lstGleich.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)
        End If
    End Sub

    ''' <summary>
    ''' Lists everyone booked on RelDatum in the same language course as the student, with the study
    ''' group in the second column; it does nothing while the course checkbox is unchecked.
    ''' </summary>
    Public Sub masterupdateSprachkursliste(ByVal Formname As String, ByVal RelDatum As String, ByVal WHOISMatrikel As String)
        ' Leaving here before the list is cleared means an unchecked box keeps whatever the list
        ' showed before.
        If Formname = "usrClient" Then
            If usrClient.chbKurs.Checked = False Then
                Exit Sub
            End If
        ElseIf Formname = "adminform" Then
            If adminform.chbKurs.Checked = False Then
                Exit Sub
            End If
        End If

        Dim cnn As New MySqlConnection() ' Connection Objekt erzeugen
        Dim cmd As New MySqlCommand ' Command Objekt erzeugen
        cnn.ConnectionString = Connection.Conection()  'Verbindung zum Objekt aufbauen

        cmd.Connection = cnn

        If Formname = "usrClient" Then
            usrClient.LstGleichKurs.Items.Clear()
        ElseIf Formname = "adminform" Then
            adminform.LstGleichKurs.Items.Clear()
        End If

        ' Receives the course name of the last row the lookup returns; it stays Nothing if no row
        ' matches or the query fails.
        Dim Sprachkurs As String

        Try
            cnn.Open()
            ' 'zu was gehört die Matrikelnummer von oben, welche Gruppe und welchen Kurs
            cmd.CommandText = "SELECT `Studenten`.`Name` AS `Name`, `Studenten`.`Vorname` AS `Vorname`, `Studiengruppen`.`Studiengruppe` AS `Studiengruppe`, `Sprachkurse`.`Kursname` AS `Kursname` " &
                    "FROM Studenten, Sprachkurse, Studiengruppen " &
                    "WHERE `Studenten`.`sprachkurs_id`=`Sprachkurse`.`sprachkurs_id` AND `Studenten`.`studgru_id`=`Studiengruppen`.`studgru_id` AND `Studenten`.`Matrikelnummer` = @Matrikel;"
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@Matrikel", WHOISMatrikel)
            Dim myReader As MySqlDataReader
            myReader = cmd.ExecuteReader()
                While myReader.Read()
                    Sprachkurs = myReader("Kursname").ToString

                End While
                myReader.Close()

            Catch ex As Exception
            ' "3.1 " marks a failure of the course lookup, as opposed to "4 " for the entry query
            ' below.
            MsgBox("3.1 " & ex.Message)
            cnn.Close()
            End Try
            cnn.Close()


            ' In VB a string that is Nothing compares equal to "", so a missing student, a failed
            ' lookup or an empty course name all end here with the heading and list blanked.
            If Sprachkurs = "" Then
                If Formname = "usrClient" Then
                    usrClient.txtInfo2.Text = ""
                    usrClient.LstGleichKurs.Items.Clear()
                ElseIf Formname = "adminform" Then
                    adminform.txtInfo2.Text = ""
                    adminform.LstGleichKurs.Items.Clear()
                End If

                Exit Sub
            End If

            Try
            cnn.Open()
            cmd.CommandText = "SELECT `Status`.`Status` AS `Status`, `Studenten`.`Name` AS `Name`, `Studenten`.`Vorname` AS `Vorname`, `Sprachkurse`.`Kursname` AS `Kursname`, `Studiengruppen`.`Studiengruppe` AS `Studiengruppe` " &
                "FROM Eintragungen, Status, Studenten, Studiengruppen, Sprachkurse " &
                "WHERE `Eintragungen`.`status_id`=`Status`.`status_id` AND `Eintragungen`.`stud_id`=`Studenten`.`stud_id` AND `Studenten`.`studgru_id`=`Studiengruppen`.`studgru_id` AND `Eintragungen`.`sprachkurs_id`=`Sprachkurse`.`sprachkurs_id` AND `Eintragungen`.`Datum` = @Datum " &
                "AND `Sprachkurse`.`sprachkurs_id` = `Studenten`.`sprachkurs_id` AND `Sprachkurse`.`Kursname` = @Kursname;"
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@Datum", RelDatum)
            cmd.Parameters.AddWithValue("@Kursname", Sprachkurs)
            Dim myReader As MySqlDataReader
            myReader = cmd.ExecuteReader()

            While myReader.Read()
                    ' Deleted entries are left out; each remaining row shows "Name, Vorname" with
                    ' the study group as its sub-item.
                    If Not myReader("Status") = "Gelöscht" Then
                        If Formname = "usrClient" Then
                            usrClient.LstGleichKurs.Items.Add(myReader("Name") & ", " & myReader("Vorname")).SubItems.Add(myReader("Studiengruppe"))
                        ElseIf Formname = "adminform" Then
                            adminform.LstGleichKurs.Items.Add(myReader("Name") & ", " & myReader("Vorname")).SubItems.Add(myReader("Studiengruppe"))
                        End If
                    End If

                End While
                myReader.Close()


            Catch ex As Exception
                MsgBox("4 " & ex.Message)
            cnn.Close()
        End Try
        cnn.Close()


        ' The heading names the course and the date, for example "Aus Kurs: (X) sind am D
        ' eingetragen:" for course X and date D.
        If Formname = "usrClient" Then
            usrClient.txtInfo2.Text = "Aus Kurs: (" & Sprachkurs & ") sind am " & RelDatum & " eingetragen:"
            usrClient.LstGleichKurs.AutoResizeColumns(ColumnHeaderAutoResizeStyle.ColumnContent)
            usrClient.LstGleichKurs.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)

        ElseIf Formname = "adminform" Then
            adminform.txtInfo2.Text = "Aus Kurs: (" & Sprachkurs & ") sind am " & RelDatum & " eingetragen:"
            adminform.LstGleichKurs.AutoResizeColumns(ColumnHeaderAutoResizeStyle.ColumnContent)
            adminform.LstGleichKurs.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)
        End If

    End Sub
End Module
