' The refusals of each booking rule and the list refreshes that the rules read, called as the program calls them.
Public Class Regeln

    ''' <summary>
    ''' This is the prefix for inserting bookings as (Datum, stud_id, status_id, sprachkurs_id). In
    ''' the example data, status 1 is the unconfirmed status and status 2 the deleted one.
    ''' </summary>
    Private Const Eintrag As String = "INSERT INTO Eintragungen (Datum, stud_id, status_id, sprachkurs_id) VALUES "

    ''' <summary>
    ''' Returns the first-column texts of a list, which are the names.
    ''' </summary>
    Private Function Namen(liste As ListView) As String()
        Return liste.Items.Cast(Of ListViewItem).Select(Function(t) t.Text).ToArray()
    End Function

    <Fact> Sub sperrtest_sperrt_nur_Tage_der_eigenen_Gruppe()
        Neu()
        ' The new group gets studgru_id 2, so the first block is for a different group than
        ' student 1001's group 1.
        Sql("INSERT INTO Studiengruppen (Studiengruppe, Semvon, Sembis) VALUES ('Andere', CURDATE(), CURDATE());
             INSERT INTO Gesperrte (Datum, studgru_id, Begrundung) VALUES (@p0, 2, 'Exkursion')", Tag(20))
        Ui(Sub()
               Anmelden("1001")
               F.usrClient.pckDate.Value = Today.AddDays(20)
               Dim texte = Antworten()
               ' sperrtest reads the blocks on each call, so the row inserted next takes effect
               ' without reopening the form.
               Assert.True(Kriterienkatalog.sperrtest("usrClient"))
               Sql("INSERT INTO Gesperrte (Datum, studgru_id, Begrundung) VALUES (@p0, 1, 'Prüfung')", Tag(20))
               Assert.False(Kriterienkatalog.sperrtest("usrClient"))
               ' Only the refusal shows a message, and it carries the block's Begrundung.
               Assert.Equal({"Der Tag ist für das Eigenstudium gesperrt. Begründung: Prüfung"}, texte)
           End Sub)
    End Sub

    <Fact> Sub Fristcheck_weist_Tage_im_Vorlauf_ab_ausser_bei_Vorlauf_0()
        Neu()
        Ui(Sub()
               Anmelden("1001")
               ' Tomorrow lies inside the group's lead time, which the message gives as 3 days.
               F.usrClient.pckDate.Value = Today.AddDays(1)
               Dim texte = Antworten()
               Assert.False(Kriterienkatalog.Fristcheck("usrClient"))
               Assert.Equal(3, texte.Count)
               Assert.StartsWith("Kurzfristig geplantes Eigenstudium (3 Tage vorher)", texte(2))
               ' With Vorlauf 0 the same date passes and adds no message, so the count stays at 3.
               Sql("UPDATE Studiengruppen SET Vorlauf = 0")
               Assert.True(Kriterienkatalog.Fristcheck("usrClient"))
               Assert.Equal(3, texte.Count)
           End Sub)
    End Sub

    <Fact> Sub MaxEST_weist_ab_wenn_alle_Tage_gelistet_sind()
        Neu()
        ' One allowed day and one listed booking leave no day free. The check runs here without a
        ' date being picked.
        Sql("UPDATE Studiengruppen SET AnzahlTage = 1;" & Eintrag & "(@p0, 1, 1, 1)", Tag(20))
        Ui(Sub()
               Anmelden("1001")
               Dim texte = Antworten()
               Assert.False(Kriterienkatalog.MaxEST("usrClient"))
               Assert.Equal({"Es stehen keine weiteren Tage zur Verfügung."}, texte)
           End Sub)
    End Sub

    <Fact> Sub Dopplung_weist_gelistete_Tage_ab_auch_im_Adminformular()
        Neu()
        ' Student 4, the admin, has day 20, and student 1 has day 21.
        Sql(Eintrag & "(@p0, 4, 1, 1), (@p1, 1, 1, 1)", Tag(20), Tag(21))
        Ui(Sub()
               Anmelden("1004")
               F.usrClient.pckDate.Value = Today.AddDays(20)
               Dim texte = Antworten()
               ' On usrClient the date is checked against the logged-in student's own bookings.
               Assert.False(Kriterienkatalog.Dopplung("usrClient"))
               F.usrClient.cmdAdmin.PerformClick()
               ' Items(1) is student 1 by name order. In adminform, Dopplung checks the selected
               ' student's days, so day 21 is refused even though the admin has not booked it.
               F.adminform.lstStud.Items(1).Selected = True
               F.adminform.pckDate2.Value = Today.AddDays(21)
               Assert.False(Kriterienkatalog.Dopplung("adminform"))
               Assert.Equal({"Das Datum ist bereits eingetragen!", "Das Datum ist bereits eingetragen!"}, texte)
           End Sub)
    End Sub

    <Fact> Sub Gruppenquote_weist_ab_und_zaehlt_Archivierte_nicht()
        Neu()
        ' Two archived students are added to group 1, and students 2 and 3 fill day 20.
        Sql("INSERT INTO Studenten (Matrikelnummer, Name, Vorname, studgru_id, sprachkurs_id, Archiv) VALUES ('2001', 'Alt', 'Anton', 1, 1, 1), ('2002', 'Alt', 'Berta', 1, 1, 1);" &
            Eintrag & "(@p0, 2, 1, 1), (@p0, 3, 1, 1)", Tag(20))
        Ui(Sub()
               Anmelden("1001")
               F.usrClient.pckDate.Value = Today.AddDays(20)
               Dim texte = Antworten()
               Assert.False(Kriterienkatalog.Gruppenquote("usrClient"))
               ' Two active bookings reach the quota of 2 per day, and the message shows that
               ' quota.
               Assert.Equal({"Die Quote von 2/Tag ist bereits erreicht."}, texte)
           End Sub)
    End Sub

    <Fact> Sub Sprachkursabfrage_weist_ab_und_liest_im_Admin_den_gewaehlten_Studenten()
        Neu()
        ' Students 2 and 3 on day 20 fill the quota of course 1, which is student 1001's course.
        Sql(Eintrag & "(@p0, 2, 1, 1), (@p0, 3, 1, 1)", Tag(20))
        Ui(Sub()
               Anmelden("1001")
               F.usrClient.pckDate.Value = Today.AddDays(20)
               Dim texte = Antworten()
               Assert.False(Kriterienkatalog.Sprachkursabfrage("usrClient"))
               Assert.Equal({"Die Quote des Sprachkurses ist bereits erreicht!"}, texte)
           End Sub)
        ' The admin's own course has a quota of 0; the selected student's course has room.
        Sql("INSERT INTO Sprachkurse (Kursname, Fehlquote) VALUES ('Französisch', 0); UPDATE Studenten SET sprachkurs_id = 2 WHERE stud_id = 4")
        Ui(Sub()
               Anmelden("1004")
               F.usrClient.cmdAdmin.PerformClick()
               ' Items(1) is student 1, in course 1 with no bookings on day 25, so the check
               ' passes without a message.
               F.adminform.lstStud.Items(1).Selected = True
               F.adminform.pckDate2.Value = Today.AddDays(25)
               Dim texte = Antworten()
               Assert.True(Kriterienkatalog.Sprachkursabfrage("adminform"))
               Assert.Empty(texte)
           End Sub)
    End Sub

    <Fact> Sub keine_FolgeEST_weist_Nachbartage_ab()
        Neu()
        ' Day 20 is booked. Day 19 is its Vortag and is refused; day 22 is two days away and is
        ' allowed.
        Sql(Eintrag & "(@p0, 1, 1, 1)", Tag(20))
        Ui(Sub()
               Anmelden("1001")
               Dim texte = Antworten()
               F.usrClient.pckDate.Value = Today.AddDays(19)
               Assert.False(Kriterienkatalog.keine_FolgeEST("usrClient"))
               F.usrClient.pckDate.Value = Today.AddDays(22)
               Assert.True(Kriterienkatalog.keine_FolgeEST("usrClient"))
               ' Only the refusal shows a message.
               Assert.Equal({"Es ist bereits ein EST am Vortag/Folgetag gebucht. Eintragung kann daher nicht erfolgen."}, texte)
           End Sub)
    End Sub

    <Fact> Sub Listenupdate_ohne_Geloeschte_ohne_Kurshaken_und_ohne_Studenten()
        Neu()
        ' Student 2's booking on day 20 is deleted (status 2), while student 3's is active.
        Sql(Eintrag & "(@p0, 2, 2, 1), (@p0, 3, 1, 1)", Tag(20))
        Ui(Sub()
               Anmelden("1001")
               With F.usrClient
                   .pckDate.Value = Today.AddDays(20)
                   ' Deleted bookings are left out of both lists, and the logged-in student has no
                   ' booking that day.
                   Assert.Equal({"Schmidt, Anna"}, Namen(.lstGleich))
                   Assert.Equal({"Schmidt, Anna"}, Namen(.LstGleichKurs))
                   Dim info = .txtInfo2.Text
                   ' With chbKurs cleared, a refresh for another date changes neither the course
                   ' list nor txtInfo2.
                   .chbKurs.Checked = False
                   Listenupdate.masterupdateSprachkursliste("usrClient", Tag(21), "1001")
                   Assert.Equal({"Schmidt, Anna"}, Namen(.LstGleichKurs))
                   Assert.Equal(info, .txtInfo2.Text)
                   .chbKurs.Checked = True
                   ' With the box checked again, an unknown Matrikelnummer empties txtInfo2 and
                   ' the course list.
                   Listenupdate.masterupdateSprachkursliste("usrClient", Tag(20), "0000")
                   Assert.Equal("", .txtInfo2.Text)
                   Assert.Empty(.LstGleichKurs.Items)
               End With
           End Sub)
    End Sub

    <Fact> Sub Tag_eintragen_prueft_nach_der_Rueckfrage_erneut()
        Neu()
        Ui(Sub()
               Anmelden("1001")
               With F.usrClient
                   .pckDate.Value = Today.AddDays(20)
                   ' Two others book the day while the confirm dialog is open.
                   Vorher = Sub() Sql(Eintrag & "(@p0, 2, 1, 1), (@p0, 3, 1, 1)", Tag(20))
                   ' Vorher runs before the confirmation is answered, so the two bookings already
                   ' exist when the rules are checked again after Yes.
                   Dim texte = Antworten(DialogResult.Yes)
                   .cmdOk.PerformClick()
                   Assert.Equal(2, texte.Count)
                   ' The second message is the group quota refusal raised after the confirmation.
                   ' Because of it, nothing is stored, the list stays empty and the form is
                   ' enabled again.
                   Assert.Equal("Die Quote von 2/Tag ist bereits erreicht.", texte(1))
                   Assert.Equal(0, Zahl("SELECT COUNT(*) FROM Eintragungen WHERE stud_id = 1"))
                   Assert.Empty(.lstEingetragen.Items)
                   Assert.True(.Enabled)
               End With
           End Sub)
    End Sub
End Class
