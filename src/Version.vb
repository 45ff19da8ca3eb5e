Module Version
    ''' <summary>
    ''' Minor version of this client, shown in usrClient's title as "Est Student ver. 1.Clientversion".
    ''' </summary>
    Public Const Clientversion As String = "0"
End Module
