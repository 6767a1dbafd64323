Imports System.Text
Namespace App.Authentication

    ''' <summary>
    ''' Message échangé avec les boîtiers : type, prise en compte et liste de chaînes
    ''' </summary>
    Class Packet

        Enum PacketType
            Scan
            Install
        End Enum

        ''' <summary>
        ''' Port sur lequel les boîtiers écoutent
        ''' </summary>
        Public Const Port As Integer = 50210

        Private Const m_constSeparateur As Char = ChrW(10)

        Public ReadOnly Property Type As PacketType
        Public ReadOnly Property Handled As Boolean
        Public ReadOnly Property Values As List(Of String)

        Sub New(ByVal type As PacketType, ByVal handled As Boolean, ByVal values As IEnumerable(Of String))
            Me.Type = type
            Me.Handled = handled
            Me.Values = New List(Of String)(If(values, New String() {}))
        End Sub

        ''' <summary>
        ''' Message en octets : une ligne pour le type, une pour la prise en compte, puis une par chaîne
        ''' </summary>
        Public Function ToBytes() As Byte()
            Dim lignes As New List(Of String) From {CInt(Type).ToString(), If(Handled, "1", "0")}
            lignes.AddRange(Values)
            Return Encoding.UTF8.GetBytes(String.Join(m_constSeparateur, lignes))
        End Function

        Public Shared Function FromBytes(ByVal data As Byte()) As Packet
            Dim lignes As String() = Encoding.UTF8.GetString(data).Split(m_constSeparateur)
            Return New Packet(CType(Integer.Parse(lignes(0)), PacketType), lignes(1) = "1", lignes.Skip(2))
        End Function

    End Class
End Namespace
