Imports System.Net
Imports System.Net.Sockets
Namespace App.Authentication

    ''' <summary>
    ''' Dialogue UDP avec les boîtiers : recherche par diffusion et envoi de la configuration réseau
    ''' </summary>
    Class UdpMessenger

        Delegate Sub MessageReceivedHandler(ByVal sender As Object, ByVal e As MessageReceivedEventArgs)

        ''' <summary>
        ''' Bound to port 0, so the system picks a free local port; broadcasts and direct sends go
        ''' out from it, and the devices' replies come back to it, where Recevoir reads them.
        ''' </summary>
        Private ReadOnly _client As UdpClient
        ''' <summary>
        ''' Chain of handlers built by Delegate.Combine; it stays Nothing until the first
        ''' AddMessageHandler call.
        ''' </summary>
        Private _handlers As MessageReceivedHandler

        Sub New()
            _client = New UdpClient(0)
            _client.EnableBroadcast = True
            Dim thrReception As New Threading.Thread(AddressOf Recevoir)
            ' A background thread does not keep the process alive once the program ends, and
            ' starting it here means replies to the very first send are already being read.
            thrReception.IsBackground = True
            thrReception.Start()
        End Sub

        Public Sub AddMessageHandler(ByVal handler As MessageReceivedHandler)
            _handlers = CType([Delegate].Combine(_handlers, handler), MessageReceivedHandler)
        End Sub

        ''' <summary>
        ''' Diffuse un message vers tous les boîtiers ; un échec est remonté avec un expéditeur vide
        ''' </summary>
        Public Sub SendPacket(ByVal type As Packet.PacketType)
            Try
                ' With no values the packet is only its two header lines; for Scan that is 0 and 0
                ' joined by a line feed.
                Envoyer(New Packet(type, False, Nothing), My.Settings.BroadcastAddress)
            Catch ex As Exception
                ' Here handlers run on the caller's thread, while replies reach them on the
                ' receive thread.
                Signaler(New MessageReceivedEventArgs(type, String.Empty, Nothing, False))
            End Try
        End Sub

        ''' <summary>
        ''' Envoie l'adresse, le masque, la passerelle et le DNS au boîtier cible
        ''' </summary>
        Public Sub SendMessage(ByVal type As Packet.PacketType, ByVal credentials As ShareCredentials, ByVal target As String)
            Envoyer(New Packet(type, False, credentials.ToList()), target)
        End Sub

        Private Sub Envoyer(ByVal paquet As Packet, ByVal sAdresse As String)
            Dim data As Byte() = paquet.ToBytes()
            ' IPAddress.Parse throws on text that is not an address; SendMessage lets that
            ' propagate, unlike SendPacket.
            _client.Send(data, data.Length, New IPEndPoint(IPAddress.Parse(sAdresse), Packet.Port))
        End Sub

        Private Sub Signaler(ByVal e As MessageReceivedEventArgs)
            Dim handlers As MessageReceivedHandler = _handlers
            If handlers IsNot Nothing Then handlers(Me, e)
        End Sub

        ''' <summary>
        ''' Réception des réponses (thread)
        ''' </summary>
        Private Sub Recevoir()
            Do
                Dim expediteur As New IPEndPoint(IPAddress.Any, 0)
                Dim data As Byte()
                Try
                    data = _client.Receive(expediteur)
                Catch ex As ObjectDisposedException
                    Return
                Catch ex As SocketException
                    ' A failed receive does not end the loop; only disposing the client does.
                    Continue Do
                End Try

                Try
                    Dim paquet As Packet = Packet.FromBytes(data)
                    Dim infos As LocationInfo = Nothing
                    ' A reply with fewer than three values, such as an Install answer with no
                    ' values, gets no LocationInfo.
                    If paquet.Values.Count >= 3 Then
                        infos = New LocationInfo(paquet.Values(0), paquet.Values(1), paquet.Values(2))
                    End If
                    ' A datagram that FromBytes cannot parse, or an exception thrown by a handler,
                    ' is caught below, and the loop goes on to the next datagram.
                    Signaler(New MessageReceivedEventArgs(paquet.Type, expediteur.Address.ToString(), infos, paquet.Handled))
                Catch ex As Exception
                End Try
            Loop
        End Sub

    End Class
End Namespace
