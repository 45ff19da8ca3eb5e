' Checks whether a requested self-study day may be booked, with one Boolean-style function per
' rule. Each function takes the form name "usrClient" or "adminform" to choose which date picker
' or list view it reads. It identifies the student by the matriculation number in
' usrLogin1.txtMatrikel.Text, except Sprachkursabfrage on adminform, which uses the selected
' student's id. Every check opens its own MySqlConnection from Connection.Conection and reads
' group or course settings; when a rule is broken it shows a MsgBox and returns False, and True
' lets the booking through. The functions share no state with each other apart from the form
' controls they read.
Imports MySql.Data.MySqlClient
Module Kriterienkatalog

    ''' <summary>
    ''' Rejects the picked date if it appears in the blocked-days table for the student's study
    ''' group. The query joins Studenten without narrowing to one student, so each blocked date can
    ''' come back once per group member; that does no harm because the loop returns at the first
    ''' match. A database error is shown in a MsgBox and the function then falls through to True.
    ''' </summary>
    Public Function sperrtest(Formname) As Boolean
        Dim checkdate As String
        Select Case Formname
            Case "usrClient"
                checkdate = ElviVio.usrClient.pckDate.Text
            Case "adminform"
                checkdate = ElviVio.adminform.pckDate2.Text
        End Select
        Dim con As New MySqlConnection
        Dim com As New MySqlCommand
        Dim reader As MySqlDataReader

        con.ConnectionString = Connection.Conection
        com.Connection = con

        Try
            con.Open()
            com.CommandText = "SELECT `Gesperrte`.`Datum` AS `Datum`, `Gesperrte`.`Begrundung` AS `Begrundung` FROM Gesperrte, Studiengruppen, Studenten WHERE `Gesperrte`.`studgru_id`=`Studiengruppen`.`studgru_id` AND `Studiengruppen`.`studgru_id`=`Studenten`.`studgru_id` AND `Studenten`.`studgru_id`=(SELECT `Studenten`.`studgru_id` FROM Studenten WHERE `Studenten`.`Matrikelnummer` = @Matrikelnummer) ORDER BY Datum;"
            com.Parameters.Clear()
            com.Parameters.AddWithValue("@Matrikelnummer", usrLogin1.txtMatrikel.Text)
            reader = com.ExecuteReader
            Do While (reader.Read())
                ' Compares the stored date with the date picker's text, so a match depends on both
                ' giving the date in the same form.
                If reader("Datum") = checkdate Then
                    MsgBox("Der Tag ist für das Eigenstudium gesperrt. Begründung: " & reader("Begrundung"))
                    con.Close()
                    Return False
                End If
            Loop
            reader.Close()
            con.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
            con.Close()
        End Try

        con.Close()

        Return True
    End Function

    ''' <summary>
    ''' Limits the number of booked days to the group's AnzahlTage. If no group row is found,
    ''' MaxEsttage stays 0 and the count check below refuses every booking, since any item count is
    ''' &gt;= 0. Example: with AnzahlTage 5 and five entries in lstEingetragen, 5 &gt;= 5 holds, so
    ''' a sixth day is refused. The result is a Boolean returned as Object, and it is False after a
    ''' database error.
    ''' </summary>
    Public Function MaxEST(Formname)

        Dim con As New MySqlConnection
        Dim com As New MySqlCommand
        Dim reader As MySqlDataReader

        con.ConnectionString = Connection.Conection
        com.Connection = con
        Dim MaxEsttage As Integer
        Try
            con.Open()
            com.CommandText = "SELECT `Studiengruppen`.`Studiengruppe` AS `Studiengruppe`, `Studiengruppen`.`AnzahlTage` AS `AnzahlTage` FROM Studenten, Studiengruppen WHERE `Studenten`.`studgru_id`=`Studiengruppen`.`studgru_id` AND `Studenten`.`Matrikelnummer` = @Matrikelnummer;"
            com.Parameters.Clear()
            com.Parameters.AddWithValue("@Matrikelnummer", usrLogin1.txtMatrikel.Text)
            reader = com.ExecuteReader
            Do While (reader.Read())
                ' With several rows the last one wins; the string is converted back to Integer
                ' when assigned.
                MaxEsttage = reader("AnzahlTage").ToString
            Loop
            reader.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
            con.Close()
            Return False
        End Try
        con.Close()

        Select Case Formname
            Case "usrClient"
                If usrClient.lstEingetragen.Items.Count >= MaxEsttage Then
                    MsgBox("Es stehen keine weiteren Tage zur Verfügung.")
                    con.Close()
                    Return False
                End If
            Case "adminform"
                If adminform.lstTage.Items.Count >= MaxEsttage Then
                    MsgBox("Es stehen keine weiteren Tage zur Verfügung.")
                    con.Close()
                    Return False
                End If
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Caps how many group members may take self-study on the same day, using Fehlquote as a
    ''' percentage of the group's non-archived students, truncated to a whole number. Example: 25
    ''' students at 10 percent gives 250/100 = 2.5, truncated to 2, so a booking is refused once
    ''' lstGleich holds two items. A small group can round down to 0, and then every booking is
    ''' refused.
    ''' </summary>
    Public Function Gruppenquote(Formname)

        Dim con As New MySqlConnection
        Dim com As New MySqlCommand
        Dim reader As MySqlDataReader

        con.ConnectionString = Connection.Conection
        com.Connection = con
        Dim Tagesquote As Integer
        Dim Quote As Integer
        Dim Anzahl As Integer
        Try
            con.Open()
            com.CommandText = "select `Studiengruppen`.`Fehlquote` AS `Fehlquote`, `Studiengruppen`.`Studiengruppe` AS `Studiengruppe` FROM Studiengruppen, Studenten WHERE `Studenten`.`studgru_id`=`Studiengruppen`.`studgru_id` AND `Studenten`.`Matrikelnummer`= @Matrikelnummer;"
            com.Parameters.Clear()
            com.Parameters.AddWithValue("@Matrikelnummer", usrLogin1.txtMatrikel.Text)

            reader = com.ExecuteReader
            Do While (reader.Read())
                Quote = reader("Fehlquote")
            Loop

            reader.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
            con.Close()
            Return False
        End Try
        con.Close()
        Anzahl = 0
        Try
            con.Open()
            ' Counts only students with Archiv = 0; the subquery finds the group through the
            ' logged-in student's matriculation number.
            com.CommandText = "select `Studenten`.`Name` AS `Name` FROM Studenten WHERE Studenten.Archiv = 0 AND studgru_id = (SELECT `Studiengruppen`.`studgru_id` FROM Studiengruppen, Studenten WHERE `Studiengruppen`.`studgru_id`=`Studenten`.`studgru_id` AND `Studenten`.`Matrikelnummer`=@Matrikelnummer);"
            com.Parameters.Clear()
            com.Parameters.AddWithValue("@Matrikelnummer", usrLogin1.txtMatrikel.Text)
            reader = com.ExecuteReader
            Do While (reader.Read())
                Anzahl = Anzahl + 1
            Loop
            reader.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
            con.Close()
        End Try
        con.Close()

        Try
            ' Multiplying before dividing keeps the percentage exact up to the truncation; the
            ' empty Catch leaves Tagesquote at 0 if the conversion fails.
            Tagesquote = CInt(Math.Truncate((Anzahl * Quote) / 100))
        Catch
        End Try

        Select Case Formname
            Case "usrClient"
                If usrClient.lstGleich.Items.Count >= Tagesquote Then
                    MsgBox("Die Quote von " & Tagesquote & "/Tag ist bereits erreicht.")
                    Return False
                End If
            Case "adminform"
                If adminform.lstGleich.Items.Count >= Tagesquote Then
                    MsgBox("Die Quote von " & Tagesquote & "/Tag ist bereits erreicht.")
                    Return False
                End If
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Applies the same kind of percentage quota to the student's language course. The first query
    ''' counts the active students in the course and records its name. The second query fetches that
    ''' course's Fehlquote by name, and the result is compared with the item count of LstGleichKurs.
    ''' </summary>
    Public Function Sprachkursabfrage(Formname)
        Dim con As New MySqlConnection
        Dim com As New MySqlCommand
        Dim reader As MySqlDataReader
        Dim kursname As String
        Dim Fehlquote As Integer
        Dim Anzahlgruppe As Integer = 0

        con.ConnectionString = Connection.Conection
        com.Connection = con
        If Formname = "usrClient" Then
            Try
                con.Open()
                com.CommandText = "SELECT `Studenten`.`Name` AS `Name`,  `Sprachkurse`.`Kursname` AS `Kursname`  FROM Studenten, Sprachkurse WHERE `Studenten`.`sprachkurs_id`=`Sprachkurse`.`sprachkurs_id` AND `Sprachkurse`.`sprachkurs_id` =(SELECT `Sprachkurse`.`sprachkurs_id` FROM Sprachkurse, Studenten WHERE  `Studenten`.`sprachkurs_id`=`Sprachkurse`.`sprachkurs_id` AND `Studenten`.`Matrikelnummer`= @Matrikelnummer) AND `Studenten`.`Archiv` = 0;"
                com.Parameters.Clear()
                com.Parameters.AddWithValue("@Matrikelnummer", usrLogin1.txtMatrikel.Text)
                reader = com.ExecuteReader
                Do While (reader.Read())
                    kursname = reader("Kursname")
                    Anzahlgruppe = Anzahlgruppe + 1
                Loop
                reader.Close()
            Catch ex As Exception
                MsgBox("1 " & ex.Message)
                con.Close()
            End Try
            con.Close()
        ElseIf Formname = "adminform" Then
            Try
                con.Open()
                com.CommandText = "SELECT `Studenten`.`Name` AS `Name`,  `Sprachkurse`.`Kursname` AS `Kursname`  FROM Studenten, Sprachkurse WHERE `Studenten`.`sprachkurs_id`=`Sprachkurse`.`sprachkurs_id` AND `Sprachkurse`.`sprachkurs_id` =(SELECT `Sprachkurse`.`sprachkurs_id` FROM Sprachkurse, Studenten WHERE `Studenten`.`sprachkurs_id`=`Sprachkurse`.`sprachkurs_id` AND `Studenten`.`stud_id`= @stud_id) AND `Studenten`.`Archiv` = 0;"
                com.Parameters.Clear()
                ' On the admin form the student comes from the first selected row of lstStud,
                ' taking the text of its third subitem as stud_id; with no row selected the
                ' indexing throws and the error is shown in the MsgBox.
                com.Parameters.AddWithValue("@stud_id", adminform.lstStud.SelectedItems(0).SubItems(2).Text)
                reader = com.ExecuteReader
                Do While (reader.Read())
                    kursname = reader("Kursname")
                    Anzahlgruppe = Anzahlgruppe + 1
                Loop
                reader.Close()
            Catch ex As Exception
                MsgBox("2 " & ex.Message)
                con.Close()
            End Try
            con.Close()
        End If

        Try
            con.Open()
            com.CommandText = "SELECT `Sprachkurse`.`Fehlquote` AS `Fehlquote` FROM Sprachkurse WHERE `Sprachkurse`.`Kursname` = @Kursname;"
            com.Parameters.Clear()
            ' kursname stays Nothing when the student has no course, so an empty string is sent,
            ' no Fehlquote row is found and Fehlquote remains 0.
            com.Parameters.AddWithValue("@Kursname", If(kursname, ""))
            reader = com.ExecuteReader
            If reader.Read() Then
                Fehlquote = reader("Fehlquote")
            End If
            reader.Close()
        Catch ex As Exception
            MsgBox("2 " & ex.Message)
            con.Close()
        End Try
        con.Close()
        'Fehlquote auswerten
        Dim eingetrageneKurse As Integer
        If Formname = "usrClient" Then
            eingetrageneKurse = usrClient.LstGleichKurs.Items.Count
        ElseIf Formname = "adminform" Then
            eingetrageneKurse = adminform.LstGleichKurs.Items.Count
        End If

        Dim quote As Integer = CInt(Math.Truncate((Anzahlgruppe * Fehlquote) / 100))
        ' VB treats Nothing as equal to "", so a student without a language course is never
        ' refused here even though quote is then 0. Example: 12 course members at 20 percent gives
        ' 240/100 = 2.4, truncated to 2; two items in LstGleichKurs then refuse the booking.
        If eingetrageneKurse >= quote And kursname <> "" Then
            MsgBox("Die Quote des Sprachkurses ist bereits erreicht!")
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Enforces the group's lead time (Vorlauf, in days) between today and the booked date; a
    ''' Vorlauf of 0 turns the check off. The lead time is widened near the weekend, depending on
    ''' the current weekday and time of day.
    ''' </summary>
    Public Function Fristcheck(Formname)
        Dim checkdate As String
        Select Case Formname
            Case "usrClient"
                checkdate = ElviVio.usrClient.pckDate.Text
            Case "adminform"
                checkdate = ElviVio.adminform.pckDate2.Text
        End Select

        Dim con As New MySqlConnection
        Dim com As New MySqlCommand
        Dim reader As MySqlDataReader

        con.ConnectionString = Connection.Conection
        com.Connection = con
        ' CDate parses the picker text using the current culture's date format.
        Dim buchungsdatum As DateTime = CDate(checkdate)
        Dim vorlauf As Integer
        Try
            con.Open()
            com.CommandText = "SELECT `Studiengruppen`.`Vorlauf` AS `Vorlauf` FROM Studiengruppen, Studenten WHERE `Studenten`.`studgru_id`=`Studiengruppen`.`studgru_id` AND `Studenten`.`Matrikelnummer` = @Matrikelnummer;"
            com.Parameters.Clear()
            com.Parameters.AddWithValue("@Matrikelnummer", usrLogin1.txtMatrikel.Text)
            reader = com.ExecuteReader
            Do While (reader.Read())
                vorlauf = reader("Vorlauf").ToString
            Loop
            reader.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
            con.Close()
        End Try
        con.Close()

        If vorlauf = 0 Then
            Return True
        End If

        Dim tageexakt As Integer
        tageexakt = vorlauf
        ' Weekday names come out in the current culture, so the comparisons below only match
        ' German names.
        Dim Wochentag As String = WeekdayName(Weekday(Now, FirstDayOfWeek.Monday), False, FirstDayOfWeek.Monday)

        ' The time of day is compared as text against "12:00*". A string such as "11:45:10..."
        ' sorts below it and adds one day, while "12:00:00..." and later times sort above it
        ' because ":" follows "*", so they add two. Saturday adds one day and Sunday none.
        If Wochentag = "Freitag" And System.DateTime.Now.TimeOfDay.ToString < "12:00*" Then
            tageexakt = tageexakt + 1
        ElseIf Wochentag = "Freitag" And System.DateTime.Now.TimeOfDay.ToString > "12:00*" Then
            tageexakt = tageexakt + 2
        ElseIf Wochentag = "Samstag" Then
            tageexakt = tageexakt + 1
        ElseIf Wochentag = "Sonntag" Then
            tageexakt = tageexakt + 0
        End If

        ' Days are counted from yesterday, so booking n days ahead gives n+1. Example: with
        ' Vorlauf 3 on a Monday, a Wednesday booking gives DateDiff 3 <= 3 and is refused, while a
        ' Thursday booking gives 4 and passes.
        If DateDiff(DateInterval.Day, Now.AddDays(-1), buchungsdatum) <= tageexakt Then
            MessageBox.Show(DateDiff(DateInterval.Day, Now.Date, buchungsdatum).ToString)
            MessageBox.Show(tageexakt)
            MsgBox("Kurzfristig geplantes Eigenstudium (" & vorlauf & " Tage vorher) kann nur in Absprache mit dem Servicebüro oder dem Leiter der Stabsstelle angemeldet werden.")
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Refuses a date directly before or after any day the student already has in Eintragungen. A
    ''' stored entry on the same date gives a difference of 0 and is not caught here; Dopplung
    ''' compares exact dates against the form's list.
    ''' </summary>
    Public Function keine_FolgeEST(Formname)
        Dim checkdate As String
        Select Case Formname
            Case "usrClient"
                checkdate = ElviVio.usrClient.pckDate.Text
            Case "adminform"
                checkdate = ElviVio.adminform.pckDate2.Text
        End Select

        Dim con As New MySqlConnection
        Dim com As New MySqlCommand
        Dim reader As MySqlDataReader

        con.ConnectionString = Connection.Conection
        com.Connection = con
        Try
            con.Open()
            com.CommandText = "SELECT `Eintragungen`.`stud_id` AS `stud_id`, `Studenten`.`Matrikelnummer` AS `Matrikelnummer`, `Studenten`.`Name` AS `Name`, `Studenten`.`Vorname` AS `Vorname`, `Eintragungen`.`Datum` AS `Datum` FROM Studenten, Eintragungen WHERE `Studenten`.`stud_id`=`Eintragungen`.`stud_id` AND `Studenten`.`Matrikelnummer` = @Matrikelnummer;"
            com.Parameters.Clear()
            com.Parameters.AddWithValue("@Matrikelnummer", usrLogin1.txtMatrikel.Text)
            reader = com.ExecuteReader
            Do While (reader.Read())
                Dim tageseintrag As DateTime = CDate(reader("Datum"))
                ' DateDiff with DateInterval.Day counts calendar-day boundaries, so times of day
                ' do not matter, and Math.Abs treats the day before and the day after alike.
                If Math.Abs(DateDiff(DateInterval.Day, tageseintrag, Convert.ToDateTime(checkdate))) = 1 Then
                    MsgBox("Es ist bereits ein EST am Vortag/Folgetag gebucht. Eintragung kann daher nicht erfolgen.")
                    con.Close()
                    Return False
                End If
            Loop
            reader.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
            con.Close()
        End Try

        con.Close()

        Return True
    End Function

    ''' <summary>
    ''' Refuses a date whose text equals the text of an item already in the form's booked-days list,
    ''' without touching the database. The match is an exact string comparison, so it only works
    ''' when the list items use the same date format as the picker.
    ''' </summary>
    Public Function Dopplung(Formname)
        Select Case Formname
            Case "usrClient"
                For Each LstEinzelItem As ListViewItem In usrClient.lstEingetragen.Items
                    If LstEinzelItem.Text = usrClient.pckDate.Text Then
                        MsgBox("Das Datum ist bereits eingetragen!")
                        Return False
                    End If
                Next
            Case "adminform"
                For Each LstEinzelItem As ListViewItem In adminform.lstTage.Items
                    If LstEinzelItem.Text = adminform.pckDate2.Text Then
                        MsgBox("Das Datum ist bereits eingetragen!")
                        Return False
                    End If
                Next
        End Select
        Return True
    End Function


End Module
