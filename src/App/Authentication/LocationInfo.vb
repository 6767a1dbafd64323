Namespace App.Authentication

    ''' <summary>
    ''' Ensemble des infos Système
    ''' </summary>
    Class LocationInfo
        Private _versionWindows As String
        Private _architectureWindows As String
        Private _nomSysteme As String

        ''' <summary>
        ''' Stores the three strings exactly as given, with no checks, so Nothing or empty values
        ''' pass straight through; there are no setters, so the values are fixed once the object is
        ''' built.
        ''' </summary>
        Sub New(ByVal strVersionWindows As String, ByVal strArchiWindows As String, ByVal strNomSysteme As String)
            _versionWindows = strVersionWindows
            _architectureWindows = strArchiWindows
            _nomSysteme = strNomSysteme

        End Sub

        ''' <summary>
        ''' Despite its name, Source returns the Windows version passed as the first constructor
        ''' argument.
        ''' </summary>
        Public ReadOnly Property Source As String
            Get
                Return _versionWindows
            End Get
        End Property
        ''' <summary>
        ''' Destination returns the Windows architecture from the second constructor argument.
        ''' </summary>
        Public ReadOnly Property Destination As String
            Get
                Return _architectureWindows
            End Get
        End Property

        ''' <summary>
        ''' Label returns the system name from the third constructor argument.
        ''' </summary>
        Public ReadOnly Property Label As String
            Get
                Return _nomSysteme
            End Get
        End Property

    End Class
End Namespace
