Imports MySql.Data.MySqlClient

Public Class usrClient

    Private Sub cmdGetout_Click(sender As Object, e As EventArgs) Handles cmdGetout.Click

        ' Ends the whole application, including the login form, not just this window.
        Application.Exit()

    End Sub


    Private Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click

        ' The lock test runs before the form is disabled, so leaving here needs no re-enable.
        If Kriterienkatalog.sperrtest(ActiveForm.Name) = False Then
            Exit Sub
        End If

        ' The group and course lists are refreshed for the picked date before any rule is checked.
        Listenupdate.masterupdateGruppenliste(ActiveForm.Name, pckDate.Text, usrLogin1.txtMatrikel.Text)
        Listenupdate.masterupdateSprachkursliste(ActiveForm.Name, pckDate.Text, usrLogin1.txtMatrikel.Text)
        ' The form stays disabled until the end of this handler. Every early exit below must set
        ' Enabled back to True, or the window stays locked.
        Me.Enabled = False
        Dim conn As New MySqlConnection                             'der neue conn
        Dim command As New MySqlCommand                             'der neue command
        Dim myReader As MySqlDataReader                             'der neue Reader

        txtInfo.Text = "am " & pckDate.Text & " sind eingetragen:"        'und es schonmal in der Textbox vormerken
        conn.ConnectionString = Conection()                            'lässt den Verbindungsstring aus dem Module berechen
        command.Connection = conn                                            'deklariert conn als den Verbindungspunkt

        'prüft die Einhaltung der Bedingungen
        'wenn sie ok ist, wird gefragt ob man tatsächlich dieses Datum willi

        If Kriterienkatalog.Fristcheck(ActiveForm.Name) = False Then
            ' The rules run in a fixed order: deadline, maximum days, duplicate, group quota,
            ' language course. The first one that fails ends the booking.
            Me.Enabled = True
            Exit Sub
        Else
            If Kriterienkatalog.MaxEST(ActiveForm.Name) = False Then
                Me.Enabled = True
                Exit Sub
            Else
                If Kriterienkatalog.Dopplung(ActiveForm.Name) = False Then
                    Me.Enabled = True
                    Exit Sub
                Else
                    If Kriterienkatalog.Gruppenquote(ActiveForm.Name) = False Then
                        Me.Enabled = True
                        Exit Sub
                    Else
                        If Kriterienkatalog.Sprachkursabfrage(ActiveForm.Name) = False Then
                            Me.Enabled = True
                            Exit Sub
                        End If
                    End If
                End If
            End If
        End If

        Dim antwort As Integer

        Dim sprachkurswunsch As String


        sprachkurswunsch = " ggfs. inklusive Sprachkurs"


        ' Only Yes continues. No and Cancel both return to the form with nothing stored.
        antwort = MsgBox("Die Bedingungen sind erfüllt. Sind sie sicher, dass sie das folgende Datum für das Eigenstudium anmelden möchten?" & vbCrLf & vbCrLf _
                             & pckDate.Text & sprachkurswunsch, MsgBoxStyle.YesNoCancel)

        If antwort = vbNo Or antwort = vbCancel Then
            Me.Enabled = True
            Exit Sub
        Else


            ' The lists and all rules run again after the dialog. The dialog waits for the user,
            ' and other bookings may have been stored in the meantime.
            Listenupdate.masterupdateGruppenliste(ActiveForm.Name, pckDate.Text, usrLogin1.txtMatrikel.Text)
            Listenupdate.masterupdateSprachkursliste(ActiveForm.Name, pckDate.Text, usrLogin1.txtMatrikel.Text)

            If Kriterienkatalog.Fristcheck(ActiveForm.Name) = False Then
                Me.Enabled = True
                Exit Sub
            Else
                If Kriterienkatalog.MaxEST(ActiveForm.Name) = False Then
                    Me.Enabled = True
                    Exit Sub
                Else
                    If Kriterienkatalog.Dopplung(ActiveForm.Name) = False Then
                        Me.Enabled = True
                        Exit Sub
                    Else
                        If Kriterienkatalog.Gruppenquote(ActiveForm.Name) = False Then
                            Me.Enabled = True
                            Exit Sub
                        Else
                            If Kriterienkatalog.Sprachkursabfrage(ActiveForm.Name) = False Then
                                Me.Enabled = True
                                Exit Sub
                            End If
                        End If
                    End If
                End If
            End If
        End If


        Dim sprachkurs_id As String
        Dim kursname As String
        Dim stud_id As String


        'Prüft die Einhaltung der o.g. Bedingungen
        'wenn sie OK ist, wird der Student anhand seiner Matrikelnummer in die Tabelle Eintragungen eingefügt


        Try
            conn.Open() 'Hier wird die Verbindung zu SQL geöffnet
            'Hier wird der Name der Gruppe, dem Namen des Sprachkurses, usw. anhand der Matrikelnummer aufgerufen und als lokale Variablen gespeichert
            command.CommandText = "SELECT `Studenten`.`stud_id` AS `stud_id`, `Studiengruppen`.`Studiengruppe` AS `Studiengruppe`, `Sprachkurse`.`sprachkurs_id` AS `sprachkurs_id`, `Sprachkurse`.`Kursname` AS `Kursname` FROM Studenten, Sprachkurse, Studiengruppen WHERE `Studenten`.`sprachkurs_id`=`Sprachkurse`.`sprachkurs_id` AND `Studenten`.`studgru_id`=`Studiengruppen`.`studgru_id` AND `Studenten`.`Matrikelnummer` = @matrikel;"
            ' The same command object is reused for every query, so old parameters must be cleared
            ' first.
            command.Parameters.Clear()
            command.Parameters.AddWithValue("@matrikel", usrLogin1.txtMatrikel.Text)
            myReader = command.ExecuteReader()
            ' If there are several rows, the last row's values win. If there are none, the
            ' variables stay Nothing.
            Do While myReader.Read()
                stud_id = myReader("stud_id")
                sprachkurs_id = myReader("sprachkurs_id").ToString()
                kursname = myReader("Kursname")
            Loop
            myReader.Close()
        Catch ex As Exception
            ' A read error ends the booking with nothing stored. Values that stay Nothing because
            ' no row was found are sent as empty strings by the inserts below.
            MsgBox(ex.Message)
            conn.Close()
            Me.Enabled = True
            Exit Sub
        End Try

        conn.Close()

        ' chbKurs starts checked and hidden in the designer, so the course branch is the default
        ' one.
        If chbKurs.Checked = True Then 'Wenn die Checkbox markiert ist wird der Sprachkurs und Status mit eingetragen
            Try
                Dim Eintragungen As ListViewItem

                Eintragungen = lstEingetragen.Items.Add(pckDate.Text)
                Eintragungen.SubItems.Add(kursname) 'Kursname
                ' This text must match the Status value that the insert looks up, so the list
                ' shows the same state as the stored row.
                Eintragungen.SubItems.Add("Noch nicht bestätigt") 'Status
            Catch ex As Exception

                MsgBox(ex.Message)
                conn.Close()

            End Try
            conn.Close()
        Else
            Dim Eintragungen As ListViewItem
            Eintragungen = lstEingetragen.Items.Add(pckDate.Text)
            Eintragungen.SubItems.Add("")
            Eintragungen.SubItems.Add("Noch nicht bestätigt") 'Status
        End If


        lstEingetragen.AutoResizeColumns(ColumnHeaderAutoResizeStyle.ColumnContent)
        lstEingetragen.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)

        Dim datumundzeit As String
        Dim daten() As String
        ' Date.Now becomes a string in the current culture and is split at the first space. For
        ' example, "07.02.2025 14:30:00" is stored as "07.02.2025 um 14:30:00". This only works if
        ' the date and time are separated by a space.
        datumundzeit = Date.Now
        daten = Split(datumundzeit, " ")

        Try
            conn.Open() 'Hier wird die Verbindung zu SQL geöffnet
            If chbKurs.Checked = True Then ' Wenn LOP gecheckt ist
                ' status_id is looked up by its text, so the insert depends on a Status row named
                ' exactly 'Noch nicht bestätigt'.
                command.CommandText = "insert into Eintragungen (Datum, stud_id, Wann, status_id, inlist, sprachkurs_id, StatvonWem, EintrvonWem) values (@datum , @stud_id , @wann , (SELECT `Status`.`status_id` FROM Status WHERE `Status`.`Status`= 'Noch nicht bestätigt') , 'Yes' , @sprachkurs_id, @statvonwem, @eintrvonwem);"
                command.Parameters.Clear()
                command.Parameters.AddWithValue("@datum", pckDate.Text)
                command.Parameters.AddWithValue("@stud_id", If(stud_id, ""))
                command.Parameters.AddWithValue("@wann", daten(0) & " um " & daten(1))
                command.Parameters.AddWithValue("@sprachkurs_id", If(sprachkurs_id, ""))
                ' The Windows login name is stored both as the one who set the status and as the
                ' one who made the entry.
                command.Parameters.AddWithValue("@statvonwem", Environ("USERNAME"))
                command.Parameters.AddWithValue("@eintrvonwem", Environ("USERNAME"))
                command.ExecuteNonQuery()  'SQL Statement ausführen
            Else
                command.CommandText = "insert into Eintragungen (Datum, stud_id, Wann, status_id, inlist, StatvonWem, EintrvonWem) values (@datum , @stud_id, @wann , (SELECT `Status`.`status_id` FROM Status WHERE `Status`.`Status`= 'Noch nicht bestätigt') , 'Yes' , @statvonwem , @eintrvonwem)"
                command.Parameters.Clear()
                command.Parameters.AddWithValue("@datum", pckDate.Text)
                command.Parameters.AddWithValue("@stud_id", If(stud_id, ""))
                command.Parameters.AddWithValue("@wann", daten(0) & " um " & daten(1))
                command.Parameters.AddWithValue("@statvonwem", Environ("USERNAME"))
                command.Parameters.AddWithValue("@eintrvonwem", Environ("USERNAME"))
                command.ExecuteNonQuery()  'SQL Statement ausführen
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            ' Nothing was stored, so the day added to the list above is taken out again.
            lstEingetragen.Items.RemoveAt(lstEingetragen.Items.Count - 1)
            conn.Close()

        End Try
        conn.Close()


        'Nach hinzugefügtem Tag wird die Bedingungsprüfung für Gruppenquote und maximaleEST erneuert, um die Farbschrift der Tage zu aktualisieren

        Listenupdate.masterupdateGruppenliste(ActiveForm.Name, pckDate.Text, usrLogin1.txtMatrikel.Text)
        ' The lists and day colours are refreshed again, so the new booking counts toward the
        ' quota display.
        Listenupdate.masterupdateSprachkursliste(ActiveForm.Name, pckDate.Text, usrLogin1.txtMatrikel.Text)

        Einfaerben(ActiveForm.Name)

        Me.Enabled = True


    End Sub

    Private Sub usrClient_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim kursname As String
        Dim Fehlquote As Integer
        Dim AnzahlTage As String
        Dim studiengruppe As String

        txt2.Text = "" 'das ist das Label für die Verbleibenden ESCTs
        ' Setting Value raises pckDate_ValueChanged, which refreshes the lists once more.
        pckDate.Value = Date.Now 'die TimepickBox wird auf das aktuelle Datum eingestellt

        ' The literal form name is passed because during Load this form need not be the active
        ' form yet.
        Listenupdate.masterupdateGruppenliste("usrClient", pckDate.Text, usrLogin1.txtMatrikel.Text)
        Listenupdate.masterupdateSprachkursliste("usrClient", pckDate.Text, usrLogin1.txtMatrikel.Text)

        SetMyCustomFormat()

        Dim conn As New MySqlConnection                             'der neue conn
        Dim command As New MySqlCommand                             'der neue command

        conn.ConnectionString = Connection.Conection()               'lässt den Verbindungsstring aus dem Module berechen
        command.Connection = conn                                   'deklariert conn als den Verbindungspunkt
        Dim myReader As MySqlDataReader                             'der neue Reader
        Dim adminWert As String                                'ist als Vergleich für die Ausgabe des Select-Befehls nötig
        Dim vollerName As String              'nimmt den Return-Value des commands zunächst als string auf.

        Try
            conn.Open() 'Hier wird die Verbindung zu SQL geöffnet
            command.CommandText = "SELECT `Studenten`.`Admin` AS `Admin`, `Studenten`.`Vorname` AS `Vorname`, `Studenten`.`Name` AS `Name`, `Studiengruppen`.`Studiengruppe` AS `Studiengruppe`, `Sprachkurse`.`Kursname` AS `Kursname` FROM Studenten, Sprachkurse, Studiengruppen WHERE `Studenten`.`studgru_id`=`Studiengruppen`.`studgru_id` AND `Studenten`.`sprachkurs_id`=`Sprachkurse`.`sprachkurs_id` AND `Studenten`.`Matrikelnummer` = @matrikel;"
            command.Parameters.Clear()
            command.Parameters.AddWithValue("@matrikel", usrLogin1.txtMatrikel.Text)
            myReader = command.ExecuteReader()
            Do While myReader.Read()
                vollerName = myReader("Vorname") & " " & myReader("Name")
                studiengruppe = myReader("Studiengruppe")
                kursname = myReader("Kursname").ToString()

                adminWert = myReader("Admin").ToString
                ' Only the value "x" shows the admin button. It is hidden in the designer and
                ' stays hidden otherwise.
                If adminWert = "x" Then
                    cmdAdmin.Visible = True
                End If
            Loop

            myReader.Close()
            conn.Close()
        Catch ex As Exception
            MsgBox("1 " & ex.Message) 'Kann eigentlich nicht sein. Kann man später weg lassen
            conn.Close()
        End Try

        txt1.Text = "Name: " & vollerName & " Studiengruppe: " & studiengruppe & " Sprachkurs: " & kursname

        'Tage kalender werden und Fehlquote bekommt die Anzahl festgelegt
        Try
            conn.Open() 'Hier wird die Verbindung zu SQL geöffnet
            command.CommandText = "SELECT `Studiengruppen`.`Fehlquote` AS `Fehlquote`, `Studiengruppen`.`AnzahlTage` AS `AnzahlTage`, `Studiengruppen`.`Semvon` AS `Semvon`, `Studiengruppen`.`Sembis` AS `Sembis` FROM Studiengruppen WHERE Studiengruppe = @gruppe " 'Hier wird die Anzahl der Eigentage erfragt.
            command.Parameters.Clear()
            command.Parameters.AddWithValue("@gruppe", If(studiengruppe, ""))
            myReader = command.ExecuteReader()
            Do While myReader.Read()
                ' Fehlquote is a percentage of the group that may be absent at the same time. It
                ' is used in the quota calculation below.
                Fehlquote = myReader("Fehlquote") 'Als Label wird die Tage plus die Anzahl der Tage die bleiben ausgegeben.
                AnzahlTage = myReader("AnzahlTage")
                ' The picker is limited to the semester. MinDate is set first, so Semvon must not
                ' be later than the current MaxDate, or the setter throws.
                pckDate.MinDate = myReader("Semvon")
                pckDate.MaxDate = myReader("Sembis")
            Loop

            myReader.Close()

        Catch ex As Exception
            MsgBox("2 " & ex.Message) 'Kann eigentlich nicht sein. Kann man später weg lassen
            conn.Close()
        End Try

        conn.Close()
        ' Counts only non-archived students of the student's own group.
        Dim iStudenten As Integer = 0
        'Hier wird die Anzahl der Studenten der jeweiligen Gruppe ermittelt
        Try
            conn.Open() 'Hier wird die Verbindung zu SQL geöffnet
            command.CommandText = "select * FROM Studenten WHERE Archiv = 0 AND studgru_id = (SELECT `Studiengruppen`.`studgru_id` FROM Studiengruppen WHERE `Studiengruppen`.`Studiengruppe` = @gruppe );"
            command.Parameters.Clear()
            command.Parameters.AddWithValue("@gruppe", If(studiengruppe, ""))
            myReader = command.ExecuteReader()
            Do While myReader.Read()
                iStudenten = iStudenten + 1
            Loop

            myReader.Close()

        Catch ex As Exception
            MsgBox("3 " & ex.Message) 'Kann eigentlich nicht sein. Kann man später weg lassen
            conn.Close()
        End Try
        conn.Close()

        Dim estquote As Integer
        'Hier wird die Anzahl der Eigentage berechnet
        Try

            ' Worked example: 25 students at a Fehlquote of 10 gives 2.5, which Fix truncates to
            ' 2. With fewer than 10 students at 10 %, the result is 0.
            estquote = CInt(Fix(iStudenten * Fehlquote / 100))

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


        txt2.Text = "Insgesamt stehen Ihnen " & AnzahlTage & " Tage für das Eigenstudium zur Verfügung."

        txt3.Text = "Gleichzeitig dürfen " & estquote & " Personen zum Eigenstudium abwesend sein."

        'In diesem Teil wird ermittelt welche Tage bereits eingetragen sind - und mit welchem Status.


        Try
            conn.Open() 'Hier wird die Verbindung zu SQL geöffnet
            ' Inner joins are used. An entry whose sprachkurs_id has no match in Sprachkurse is
            ' not returned.
            command.CommandText = "SELECT `Eintragungen`.`Datum` AS `Datum`, `Eintragungen`.`StatvonWem` AS `StatvonWem`, `Eintragungen`.`Info` AS `Info`, `Status`.`Status` AS `Status`, `Sprachkurse`.`Kursname` AS `Kursname` FROM Eintragungen, Sprachkurse, Status, Studenten WHERE `Eintragungen`.`stud_id`=`Studenten`.`stud_id` AND `Eintragungen`.`sprachkurs_id`=`Sprachkurse`.`sprachkurs_id` AND `Eintragungen`.`status_id`=`Status`.`status_id` AND `Studenten`.`Matrikelnummer` = @matrikel;"
            command.Parameters.Clear()
            command.Parameters.AddWithValue("@matrikel", usrLogin1.txtMatrikel.Text)
            lstEingetragen.Items.Clear()
            myReader = command.ExecuteReader()
            Do While myReader.Read()
                ' Entries marked "Gelöscht" are never listed. If Info is 1, the student is told
                ' once who deleted the day.
                If Not myReader("Status") = "Gelöscht" Then 'liest alle Datumsangaben die nicht im Status "gelöscht angegeben sind"
                    Dim Eintragungen As ListViewItem
                    Eintragungen = lstEingetragen.Items.Add(myReader("Datum").ToString)
                    Eintragungen.SubItems.Add(myReader("Kursname").ToString)
                    Eintragungen.SubItems.Add(myReader("Status").ToString)
                Else
                    If myReader("Info") = 1 Then 'Eintrag welcher die Löschung stattgefunden hat bzw hatte
                        MsgBox("Der folgende EST wurde von " & myReader("StatvonWem") & " gelöscht: " & myReader("Datum"))
                    End If
                End If
            Loop

            myReader.Close()

            '#######################################################################
            'Nachdem der User über die Löschung informiert wurde - wird die Info Spalte auf "0" gesetzt.
            'damit er beim nächsten Mal nicht noch mal informiert wird.
            '#######################################################################

            ' This must run after the reading loop above, in the same Try: if the reading fails,
            ' Info stays as it is. It resets Info on all of this student's entries, so each
            ' deletion notice appears only once.
            command.CommandText = "UPDATE Eintragungen SET  `Info` = 0 WHERE stud_id= (SELECT `Studenten`.`stud_id` FROM Studenten WHERE `Studenten`.`Matrikelnummer`=@matrikel);"
            command.Parameters.Clear()
            command.Parameters.AddWithValue("@matrikel", usrLogin1.txtMatrikel.Text)
            command.ExecuteNonQuery()  'SQL Statement ausführen
            conn.Close()
        Catch ex As Exception
            MsgBox("4 " & ex.Message)
            conn.Close()
        End Try


        Me.Text = "Est Student ver. 1." & Version.Clientversion & " - Startseite"


        lstEingetragen.AutoResizeColumns(ColumnHeaderAutoResizeStyle.ColumnContent)
        lstEingetragen.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)

        Einfaerben("usrClient")

    End Sub

    Private Sub lstEingetragen_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstEingetragen.SelectedIndexChanged

        ' Only a single selected row refreshes the peer lists, using that row's date text.
        If lstEingetragen.SelectedItems.Count = 1 Then
            Listenupdate.masterupdateGruppenliste(ActiveForm.Name, lstEingetragen.SelectedItems(0).Text, usrLogin1.txtMatrikel.Text)
            Listenupdate.masterupdateSprachkursliste(ActiveForm.Name, lstEingetragen.SelectedItems(0).Text, usrLogin1.txtMatrikel.Text)
        End If
    End Sub


    Public Sub pckDate_ValueChanged(sender As Object, e As EventArgs) Handles pckDate.ValueChanged

        ' Both refreshes swallow their errors, so the form is always enabled again.
        Me.Enabled = False

        Try
            Listenupdate.masterupdateGruppenliste(ActiveForm.Name, pckDate.Text, usrLogin1.txtMatrikel.Text)
        Catch

        End Try

        Try
            Listenupdate.masterupdateSprachkursliste(ActiveForm.Name, pckDate.Text, usrLogin1.txtMatrikel.Text)
        Catch

        End Try
        Me.Enabled = True
    End Sub


    Private Sub cmdAdmin_Click(sender As Object, e As EventArgs) Handles cmdAdmin.Click
        ' The day list is emptied before the admin form is shown and filled.
        adminform.lstTage.Items.Clear()

        adminform.Show()
        loadadminform()
        Me.Hide()
    End Sub

    ' The stored Datum, the blocked days and the duplicate check all compare the picker text in
    ' this format.
    Public Sub SetMyCustomFormat()
        pckDate.Format = DateTimePickerFormat.Custom
        pckDate.CustomFormat = "dddd, d. MMMM yyyy"
    End Sub

    Private Sub chbKurs_CheckedChanged(sender As Object, e As EventArgs) Handles chbKurs.CheckedChanged

    End Sub
End Class
