' Stand-in for a device on the network (TeamBox, Raspberry, Lika...), for runs and tests on this
' machine. It answers the program's scan from its own address with the three strings given on its
' command line, and on Install prints the four values it received (address, mask, gateway, DNS)
' and answers that it took them, or that it did not when started with --refuse.
' Usage: mono Device.exe 127.0.0.2 <string1> <string2> <string3> [--refuse]
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports App.Authentication

Module Device

    Private m_infos As String()
    Private m_bAccepte As Boolean
    Private m_socketPropre As Socket

    Sub Main(ByVal args As String())
        m_infos = New String() {args(1), args(2), args(3)}
        m_bAccepte = Not args.Contains("--refuse")

        ' Broadcasts reach the socket bound to every address; messages sent to this device and its
        ' answers go through the socket bound to its own address.
        Dim socketDiffusion As Socket = Ouvrir(IPAddress.Any)
        m_socketPropre = Ouvrir(IPAddress.Parse(args(0)))
        Dim thrDiffusion As New Thread(Sub() Ecouter(socketDiffusion))
        thrDiffusion.Start()
        Console.WriteLine("Device " & args(0) & " listening on port " & Packet.Port)
        Ecouter(m_socketPropre)
    End Sub

    Private Function Ouvrir(ByVal adresse As IPAddress) As Socket
        Dim s As New Socket(AddressFamily.InterNetwork, SocketType.Dgram, ProtocolType.Udp)
        s.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
        s.Bind(New IPEndPoint(adresse, Packet.Port))
        Return s
    End Function

    Private Sub Ecouter(ByVal s As Socket)
        Dim buffer(65535) As Byte
        Do
            Dim expediteur As EndPoint = New IPEndPoint(IPAddress.Any, 0)
            Dim n As Integer = s.ReceiveFrom(buffer, expediteur)
            Dim paquet As Packet = Packet.FromBytes(buffer.Take(n).ToArray())
            Dim reponse As Packet
            If paquet.Type = Packet.PacketType.Scan Then
                reponse = New Packet(Packet.PacketType.Scan, True, m_infos)
            Else
                Console.WriteLine("Install: " & String.Join(" ", paquet.Values))
                reponse = New Packet(Packet.PacketType.Install, m_bAccepte, Nothing)
            End If
            m_socketPropre.SendTo(reponse.ToBytes(), expediteur)
        Loop
    End Sub

End Module
