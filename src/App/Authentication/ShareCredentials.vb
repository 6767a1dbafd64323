Namespace App.Authentication

    ''' <summary>
    ''' Classe pour récup les logins avec une datatable 1 ligne 4 colonnes
    ''' </summary>
    Class ShareCredentials

        ''' <summary>
        ''' The empty-string defaults never reach callers, because the only constructor assigns all
        ''' four fields; a Nothing argument therefore stays Nothing.
        ''' </summary>
        Private _dataFTP As String = ""
        Private _systeme As String = ""
        Private _login As String = ""
        Private _password As String = ""

        ''' <summary>
        ''' Arguments are taken in the order server, system, login, password, and ToList returns
        ''' them in that same order.
        ''' </summary>
        Sub New(ByVal dataFTP As String, ByVal datasysteme As String, ByVal datalogin As String, ByVal dataPassword As String)
            _dataFTP = dataFTP
            _systeme = datasysteme
            _login = datalogin
            _password = dataPassword

        End Sub


        ''' <summary>
        ''' Server exposes the value stored from the dataFTP argument.
        ''' </summary>
        Public ReadOnly Property Server As String
            Get
                Return _dataFTP
            End Get
        End Property
        Public ReadOnly Property Systeme As String
            Get
                Return _systeme
            End Get
        End Property


        Public ReadOnly Property Login As String
            Get
                Return _login
            End Get
        End Property

        Public ReadOnly Property Password As String
            Get
                Return _password
            End Get
        End Property

        ''' <summary>
        ''' retroune les infos sous forme de liste de string
        ''' </summary>
        ''' <returns></returns>
        Public Function ToList() As List(Of String)
            ' Each call builds a new list, so changes to it leave the stored fields untouched.
            Dim arraylist As New List(Of String)
            ' Always yields exactly four entries, for example {server, system, login, password},
            ' including Nothing entries if Nothing was passed in.
            arraylist.AddRange(New String() {_dataFTP, _systeme, _login, _password})
            Return arraylist
        End Function


    End Class

End Namespace
