Imports System.Runtime.InteropServices
Namespace App.Authentication

    ''' <summary>
    ''' Connexion netuse => se connecte sur le réseau via user ou domaine (si ds le wsp) ou via le em nuser
    ''' </summary>
    ''' <remarks>On force ici le partage avec * qui est équivalent à /PERSISTENT:NO donc on ne le voi pas dans le poste</remarks>
    Class NetUseConnector

        ' methode de windows API => gestion de la connexion avec un login spécifique sans qu'il sapparece
        Private Declare Unicode Function NetUseDel Lib "NetApi32.dll" (<MarshalAs(UnmanagedType.LPWStr)> ByVal UncServerName As String,
                  ByVal UseName As String, ByVal ForceCond As UInteger) As UInteger

        Private Declare Unicode Function NetUseAdd Lib "NetApi32.dll" (<MarshalAs(UnmanagedType.LPWStr)> ByVal UncServerName As String,
                  ByVal Level As UInteger, ByRef Buf As UseInfo, ByRef ParmError As UInteger) As UInteger

        Private Const USE_NOFORCE As UInteger = 0
        Private Const USE_FORCE As UInteger = 1
        Private Const USE_LOTS_OF_FORCE As UInteger = 2

        <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)>
        Private Structure UseInfo
            Friend LocalName As String
            Friend RemoteName As String
            Friend Password As String
            Friend Status As UInteger
            Friend AsgType As Integer
            Friend RefCount As UInteger
            Friend UseCount As UInteger
            Friend UserName As String
            Friend DomainName As String
        End Structure


        ''' <summary>
        ''' connexion depuis une session ne verouille pas la session si un autre user se connecte à notre place
        ''' si ecrasement car même compte pcq on est connecté sous un login donné et que se log existe alors
        ''' il faut paramétrer l'option pour ne pas verifier le droit de se connecter ==>
        ''' gpedit.msc   ==>  Dans votre stratégie de groupe
        '''  &gt; Paramétrages de sécurité
        '''  &gt; Option de sécurité
        '''  &gt; Connexion réseau : ne pas automatiquement se connecter en utilisant l'identité et le mot de passe de l'utilisateur s'il verrouille son ordinateur.
        '''  &gt; Definir option sur "activé" ==> permet d'eviter  l'erreur système 1219 si un compte est déjà connecté
        ''' </summary>
        ''' <param name="strUNC">partage distant </param>
        ''' <param name="strUsername">user qui se connecte sur le partage</param>
        ''' <param name="strDomain">si domain vide le user est sur le Workgroup</param>
        ''' <param name="strPassword">Mot de passe pour le user</param>
        Public Shared Function ConnectShare(ByVal strUNC As String,
                                            Optional ByVal strUsername As String = "svcaccount",
                                            Optional ByVal strDomain As String = "WORKGROUP",
                                            Optional ByVal strPassword As String = "<SHARE_PASSWORD>") As Boolean

            Try

                Dim buf As New UseInfo
                Dim errParam As UInteger

                With buf
                    .LocalName = Nothing
                    .AsgType = -1
                    .RemoteName = strUNC
                    .UserName = strUsername
                    .Password = strPassword
                    .DomainName = strDomain
                End With
                Dim res As UInteger
                res = NetUseAdd(Nothing, USE_LOTS_OF_FORCE, buf, errParam)

                ConnectShare = (res = 0 OrElse res = 1219)

            Catch ex As Exception
                ConnectShare = False
            End Try

        End Function
        ''' <summary>
        ''' Coupe la connexion sur le partage
        ''' </summary>
        ''' <param name="strUNC">partage</param>
        Public Shared Function DisconnectShare(ByVal strUNC As String) As Boolean
            Try
                DisconnectShare = (NetUseDel(Nothing, strUNC, USE_LOTS_OF_FORCE) = 0)

            Catch ex As Exception
                DisconnectShare = False
            End Try

        End Function

    End Class
End Namespace
