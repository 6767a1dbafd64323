Namespace App.Authentication

    ''' <summary>
    ''' Message reçu d'un boîtier
    ''' </summary>
    Class MessageReceivedEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' All four fields are set once by the constructor and never change afterwards, so a
        ''' handler can keep this object after the event without a later message altering it.
        ''' </summary>
        Private ReadOnly _type As Packet.PacketType
        Private ReadOnly _sender As String
        Private ReadOnly _target As LocationInfo
        Private ReadOnly _handled As Boolean

        Sub New(ByVal type As Packet.PacketType, ByVal sender As String, ByVal target As LocationInfo, ByVal handled As Boolean)
            _type = type
            _sender = sender
            _target = target
            _handled = handled
        End Sub

        Public Function GetMessageType() As Packet.PacketType
            Return _type
        End Function

        ''' <summary>
        ''' Adresse d'où vient la réponse, vide si l'envoi a échoué
        ''' </summary>
        Public Function GetSender() As String
            Return _sender
        End Function

        ''' <summary>
        ''' Nothing when the reply carried fewer than three values or when the send failed, so a
        ''' handler must check it before reading it.
        ''' </summary>
        Public Function GetTarget() As LocationInfo
            Return _target
        End Function

        Public Function IsHandled() As Boolean
            Return _handled
        End Function

    End Class
End Namespace
