Imports MySql.Data.MySqlClient

Module Connection
    ''' <summary>
    ''' Supplies the connection string for the student database, for use like
    ''' Dim Connection As New MySqlConnection(ElviVio.Conection())
    ''' </summary>
    ''' <returns>Connection string as String</returns>
    Function Conection()
        ' Port 3306 is the MySQL default; every caller connects to this one database.
        Dim DB As String = "server=studentdb.example; Port=3306; uid=<user>; pwd=<password>; database=FHVDSTUDENTEN"
        ' The environment variable ELVIVIO_DB, where set, holds the whole connection string instead.
        If Environ("ELVIVIO_DB") <> "" Then DB = Environ("ELVIVIO_DB")
        Return DB
    End Function
End Module
