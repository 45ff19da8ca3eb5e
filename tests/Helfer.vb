Imports System.Threading
Imports MySql.Data.MySqlClient

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Drives the program's own forms as a user does, against the database that run.sh starts.</summary>
Module Helfer
    <ThreadStatic> Private offen As Queue(Of DialogResult)
    <ThreadStatic> Private texte As List(Of String)
    <ThreadStatic> Private uhr As Windows.Forms.Timer
    ''' <summary>Runs once, before the next dialog is answered.</summary>
    <ThreadStatic> Public Vorher As Action

    ' Runs a test body on a thread of its own; My.Forms is kept per thread, so each body gets fresh forms.
    Sub Ui(body As Action)
        Dim fehler As Exception = Nothing
        Dim t As New Thread(Sub()
                                Try
                                    body()
                                Catch ex As Exception
                                    fehler = ex
                                End Try
                                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                    f.Dispose()
                                Next
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        t.Join()
        If fehler IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(fehler).Throw()
    End Sub

    Function F() As My.MyProject.MyForms
        Return My.MyProject.Forms
    End Function

    Function Sql(text As String, ParamArray werte() As Object) As Object
        Using conn As New MySqlConnection(Connection.Conection()), cmd As New MySqlCommand(text, conn)
            For i = 0 To werte.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, werte(i))
            Next
            conn.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ' Loads the schema and the example data anew, with the semester around today and no blocked day.
    Sub Neu()
        Dim ordner = AppDomain.CurrentDomain.BaseDirectory
        Do Until IO.File.Exists(ordner & "/db/schema.sql")
            ordner = IO.Path.GetDirectoryName(ordner.TrimEnd("/"c))
        Loop
        Sql(IO.File.ReadAllText(ordner & "/db/schema.sql") & IO.File.ReadAllText(ordner & "/db/beispieldaten.sql") &
            "DELETE FROM Gesperrte; UPDATE Studiengruppen SET Semvon = CURDATE() - INTERVAL 1 YEAR, Sembis = CURDATE() + INTERVAL 1 YEAR;")
    End Sub

    ' The picker's text for the day n days from today.
    Function Tag(n As Integer) As String
        Return Today.AddDays(n).ToString("dddd, d. MMMM yyyy")
    End Function

    Function Zahl(text As String, ParamArray werte() As Object) As Integer
        Return CInt(Sql(text, werte))
    End Function

    ' Answers each message box with the next answer (OK once they run out) and records its text.
    Function Antworten(ParamArray antwort() As DialogResult) As List(Of String)
        offen = New Queue(Of DialogResult)(antwort)
        texte = New List(Of String)
        If uhr Is Nothing Then
            uhr = New Windows.Forms.Timer With {.Interval = 50}
            AddHandler uhr.Tick, AddressOf Antworte
            uhr.Start()
        End If
        Return texte
    End Function

    Private Sub Antworte(sender As Object, e As EventArgs)
        For Each box As Form In Application.OpenForms
            If box.GetType.Name = "MessageBoxForm" AndAlso Form.ActiveForm Is box AndAlso box.DialogResult = DialogResult.None Then
                If Vorher IsNot Nothing Then Vorher() : Vorher = Nothing
                texte.Add(box.GetType.GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(box))
                ' As after a user's click, the window manager activates the form below before the program goes on.
                AddHandler box.HandleDestroyed, Sub() Warte(Function() Form.ActiveForm IsNot Nothing)
                box.DialogResult = If(offen.Count > 0, offen.Dequeue(), DialogResult.OK)
                Exit For
            End If
        Next
    End Sub

    Sub Warte(bis As Func(Of Boolean))
        Dim ende = Now.AddSeconds(10)
        Do Until bis() OrElse Now > ende
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
    End Sub

    ' Logs in on the login form and waits until the start page is the active form.
    Sub Anmelden(matrikel As String)
        F.usrLogin1.Show()
        F.usrLogin1.txtMatrikel.Text = matrikel
        F.usrLogin1.cmdLogin.PerformClick()
        Warte(Function() Form.ActiveForm IsNot Nothing AndAlso Form.ActiveForm.Name = "usrClient")
    End Sub
End Module
