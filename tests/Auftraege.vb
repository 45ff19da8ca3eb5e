Imports System.Drawing
Imports System.Threading

' One test for each job of the program, driven through its own forms.
Public Class Auftraege

    ''' <summary>
    ''' Starts the real program on its own STA thread. It then polls the process-wide
    ''' Application.OpenForms for a visible login form every 50 ms, for up to 200 tries, about 10
    ''' seconds.
    ''' </summary>
    <Fact> Sub Start_oeffnet_die_Anmeldung_als_Hauptformular()
        Neu()
        Dim programm As New Thread(Sub() My.MyApplication.Main({}))
        programm.SetApartmentState(ApartmentState.STA)
        programm.Start()
        Dim login As Form = Nothing
        For i = 1 To 200
            login = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Name = "usrLogin1" AndAlso f.Visible)
            If login IsNot Nothing Then Exit For
            Thread.Sleep(50)
        Next
        ' Null here means the login form never became visible within the polling window.
        Assert.NotNull(login)
        ' Closing the main form ends the program.
        login.Invoke(Sub() login.Close())
        ' Join returns False if the program thread is still running after 10 seconds.
        Assert.True(programm.Join(10000))
    End Sub

    <Fact> Sub Anmeldung_zeigt_die_Startseite_und_weist_Unbekannte_ab()
        Neu()
        ' The added status row is the third, so the entry with status_id 3 reads 'Bestätigt' and
        ' the one with status_id 1 reads 'Noch nicht bestätigt'.
        Sql("INSERT INTO Status (Status) VALUES ('Bestätigt');
             INSERT INTO Eintragungen (Datum, stud_id, status_id, sprachkurs_id) VALUES (@p0, 1, 1, 1), (@p1, 1, 3, 1)", Tag(20), Tag(30))
        Ui(Sub()
               Dim texte = Antworten()
               F.usrLogin1.Show()
               ' The first click is made with an empty box and the second with an unknown number.
               ' usrLogin1 rejects both with the same text and stays visible.
               F.usrLogin1.cmdLogin.PerformClick()
               F.usrLogin1.txtMatrikel.Text = "9999"
               F.usrLogin1.cmdLogin.PerformClick()
               Assert.Equal({"Die Matrikelnummer ist unbekannt.", "Die Matrikelnummer ist unbekannt."}, texte)
               Assert.True(F.usrLogin1.Visible)

               Anmelden("1001")
               Assert.False(F.usrLogin1.Visible)
               With F.usrClient
                   ' The three info lines come from the student's record, group and course in the
                   ' example data: 5 days in all and 2 people absent at once.
                   Assert.Equal("Name: Max Muster Studiengruppe: BW 2026 Sprachkurs: Englisch B2", .txt1.Text)
                   Assert.Equal("Insgesamt stehen Ihnen 5 Tage für das Eigenstudium zur Verfügung.", .txt2.Text)
                   Assert.Equal("Gleichzeitig dürfen 2 Personen zum Eigenstudium abwesend sein.", .txt3.Text)
                   ' The title's minor version is Version.Clientversion, "0".
                   Assert.Equal("Est Student ver. 1.0 - Startseite", .Text)
                   Dim tage = .lstEingetragen.Items.Cast(Of ListViewItem).Select(Function(t) t.Text & "|" & t.SubItems(1).Text & "|" & t.SubItems(2).Text & "|" & t.ForeColor.Name)
                   ' Each row reads date|course|status|colour. Einfaerben colours only 'Noch nicht
                   ' bestätigt' red and every other status green.
                   Assert.Equal({Tag(20) & "|Englisch B2|Noch nicht bestätigt|Red", Tag(30) & "|Englisch B2|Bestätigt|Green"}, tage)
               End With
           End Sub)
    End Sub

    <Fact> Sub Geloeschter_Tag_wird_einmal_gemeldet_und_nicht_gelistet()
        Neu()
        ' Status 2 is 'Gelöscht'. Info = 1 makes the deletion be reported at the next login, and
        ' StatvonWem supplies who deleted it in the message.
        Sql("INSERT INTO Eintragungen (Datum, stud_id, status_id, sprachkurs_id, StatvonWem, Info) VALUES (@p0, 1, 2, 1, 'Sekretariat', 1)", Tag(20))
        Ui(Sub()
               Dim texte = Antworten()
               Anmelden("1001")
               Assert.Equal({"Der folgende EST wurde von Sekretariat gelöscht: " & Tag(20)}, texte)
               Assert.Empty(F.usrClient.lstEingetragen.Items)
           End Sub)
        ' The second login shows no message, so the first login cleared the report flag.
        Ui(Sub()
               Dim texte = Antworten()
               Anmelden("1001")
               Assert.Empty(texte)
           End Sub)
        ' With an archived record under the same number the reset fails; the start page still opens.
        Sql("INSERT INTO Studenten (Matrikelnummer, Name, Vorname, studgru_id, sprachkurs_id, Archiv) VALUES ('1001', 'Muster', 'Max', 1, 1, 1)")
        ' Login still succeeds because usrLogin1 counts only non-archived rows. The database error
        ' reaches the user as the only message box.
        Ui(Sub()
               Dim texte = Antworten()
               Anmelden("1001")
               Assert.Equal({"4 Subquery returns more than 1 row"}, texte)
               Assert.Equal("Est Student ver. 1.0 - Startseite", F.usrClient.Text)
           End Sub)
    End Sub

    <Fact> Sub Datum_und_gewaehlter_Tag_fuellen_die_Listen_der_Gruppe_und_des_Kurses()
        Neu()
        ' Student 2 is booked on day 20, and students 1 and 3 on day 21.
        Sql("INSERT INTO Eintragungen (Datum, stud_id, status_id, sprachkurs_id) VALUES (@p0, 2, 1, 1), (@p1, 1, 1, 1), (@p1, 3, 1, 1)", Tag(20), Tag(21))
        Ui(Sub()
               Anmelden("1001")
               With F.usrClient
                   .pckDate.Value = Today.AddDays(20)
                   ' For the picked date, lstGleich pairs each name with the course and
                   ' LstGleichKurs pairs it with the group. Only student 2 is booked on day 20.
                   Assert.Equal("Beispiel, Erika|Englisch B2", String.Join(";", .lstGleich.Items.Cast(Of ListViewItem).Select(Function(t) t.Text & "|" & t.SubItems(1).Text)))
                   Assert.Equal("Beispiel, Erika|BW 2026", String.Join(";", .LstGleichKurs.Items.Cast(Of ListViewItem).Select(Function(t) t.Text & "|" & t.SubItems(1).Text)))
                   Assert.Equal("am " & Tag(20) & " sind eingetragen:", .txtInfo.Text)
                   ' Selecting the student's own booking on day 21 switches both lists to that
                   ' day, which lists the student themself as well as student 3.
                   .lstEingetragen.Items(0).Selected = True
                   Assert.Equal("Muster, Max;Schmidt, Anna", String.Join(";", .lstGleich.Items.Cast(Of ListViewItem).Select(Function(t) t.Text)))
                   Assert.Equal("Muster, Max;Schmidt, Anna", String.Join(";", .LstGleichKurs.Items.Cast(Of ListViewItem).Select(Function(t) t.Text)))
               End With
           End Sub)
    End Sub

    <Fact> Sub Tag_eintragen_speichert_nur_nach_Ja()
        Neu()
        Ui(Sub()
               Anmelden("1001")
               With F.usrClient
                   .pckDate.Value = Today.AddDays(20)
                   ' Answering No to the confirmation question leaves it as the only message and
                   ' writes nothing.
                   Dim texte = Antworten(DialogResult.No)
                   .cmdOk.PerformClick()
                   Assert.Single(texte)
                   Assert.Equal(0, Zahl("SELECT COUNT(*) FROM Eintragungen"))

                   ' With Yes the rules pass and the day is stored unconfirmed with the student's
                   ' course. The lists refresh, and the form is enabled again afterwards.
                   Antworten(DialogResult.Yes)
                   .cmdOk.PerformClick()
                   Assert.Equal(1, Zahl("SELECT COUNT(*) FROM Eintragungen JOIN Status USING (status_id) WHERE Datum = @p0 AND stud_id = 1 AND sprachkurs_id = 1 AND Status = 'Noch nicht bestätigt'", Tag(20)))
                   Assert.Equal(Tag(20), .lstEingetragen.Items(0).Text)
                   Assert.Equal("Muster, Max", .lstGleich.Items(0).Text)
                   Assert.Equal("Muster, Max", .LstGleichKurs.Items(0).Text)
                   Assert.True(.Enabled)
               End With
           End Sub)
    End Sub

    <Fact> Sub Adminknopf_nur_fuer_Admins_und_zeigt_die_Studenten()
        Neu()
        Ui(Sub()
               Anmelden("1001")
               ' In the example data only Matrikelnummer 1004 gets the admin button.
               Assert.False(F.usrClient.cmdAdmin.Visible)
           End Sub)
        Ui(Sub()
               Anmelden("1004")
               Assert.True(F.usrClient.cmdAdmin.Visible)
               F.usrClient.cmdAdmin.PerformClick()
               Assert.True(F.adminform.Visible)
               Assert.False(F.usrClient.Visible)
               ' lstStud is sorted by Name, Vorname and holds Matrikelnummer and stud_id. The
               ' admin appears in it too.
               Assert.Equal({"Beispiel, Erika|1002|2", "Muster, Max|1001|1", "Schmidt, Anna|1003|3", "Verwaltung, Petra|1004|4"},
                            F.adminform.lstStud.Items.Cast(Of ListViewItem).Select(Function(t) t.Text & "|" & t.SubItems(1).Text & "|" & t.SubItems(2).Text))
           End Sub)
    End Sub

    <Fact> Sub Admin_sieht_und_bucht_Tage_eines_Studenten()
        Neu()
        ' Student 2 already has day 20.
        Sql("INSERT INTO Eintragungen (Datum, stud_id, status_id, sprachkurs_id) VALUES (@p0, 2, 1, 1)", Tag(20))
        Ui(Sub()
               Anmelden("1004")
               F.usrClient.cmdAdmin.PerformClick()
               With F.adminform
                   ' Items(0) is student 2, first by name, and selecting it loads that student's
                   ' days.
                   .lstStud.Items(0).Selected = True
                   Assert.Equal({Tag(20)}, .lstTage.Items.Cast(Of ListViewItem).Select(Function(t) t.Text))
                   .pckDate2.Value = Today.AddDays(22)
                   ' No message appears: the admin path has no confirmation question, and all
                   ' rules pass for day 22.
                   Dim texte = Antworten()
                   .cmdOk.PerformClick()
                   Assert.Empty(texte)
                   Assert.Equal(1, Zahl("SELECT COUNT(*) FROM Eintragungen WHERE stud_id = 2 AND sprachkurs_id = 1 AND Datum = @p0", Tag(22)))
                   Assert.Equal({Tag(20), Tag(22)}, .lstTage.Items.Cast(Of ListViewItem).Select(Function(t) t.Text))
                   ' The new booking is unconfirmed, so it is coloured red.
                   Assert.Equal(Color.Red, .lstTage.Items(1).ForeColor)
                   ' After the booking, the group list for day 22 is keyed by the selected
                   ' student, not by the admin.
                   Assert.Equal("Beispiel, Erika", .lstGleich.Items(0).Text)
                   .cmdZurueck.PerformClick()
                   Assert.True(F.usrClient.Visible)
               End With
           End Sub)
    End Sub

    <Fact> Sub Abmelden_schliesst_alle_Formulare()
        Neu()
        Ui(Sub()
               Anmelden("1001")
               Dim login = F.usrLogin1, client = F.usrClient
               ' Logging out disposes both forms and leaves no open form in the process.
               client.cmdGetout.PerformClick()
               Assert.True(login.IsDisposed)
               Assert.True(client.IsDisposed)
               Assert.Empty(Application.OpenForms)
           End Sub)
    End Sub
End Class
