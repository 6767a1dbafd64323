Imports System.Threading
Imports System.Net
Imports System.IO
Imports App.Text
Namespace App.Authentication
    '#############################################################################################################
    ' Ici on trouve l'ensemble des fonctions propres au logiciel
    '##############################################################################################################
    ''' <summary>
    ''' * Classe utilisée pour la mise à jour automatique de l'EXE par un donwload du site FTP
    ''' </summary>
    Class SoftwareUpdater

        ' ---------------------------------------------------------------------------------------------------------
        ' Déclaration des variables
        ' ------------------------------------------------------------------------------------------------------
        'Déclaration des variables pour la connexion internet
        Const _strDossierFtp As String = "ftp://ftp.softdepot.example/DOWNLOADS_NE_JAMAIS_SUPPRIMER/MajLogiciels/"
        Const _strIdentifiant As String = "svcaccount"

        Const _strPassword As String = "<FTP_PASSWORD>"


        Friend Shared Sub Run()
            Dim objMiseAJour As New SoftwareUpdater
            objMiseAJour.Verif_Maj()
        End Sub
        ''' <summary>
        ''' Gére la mise en place du déclenchement de la mise à jour
        ''' </summary>
        Private Sub Verif_Maj()
            Dim dwWorkerThread As System.Threading.Thread
            dwWorkerThread = New Threading.Thread(AddressOf Verif_Maj_Dowload)
            dwWorkerThread.Start()

        End Sub

        ''' <summary>
        ''' Verifie les majs et declenche la batch 
        ''' </summary>
        Private Sub Verif_Maj_Dowload()
            Try
                Dim strLocalEXE As String = IO.Path.Combine(IO.Path.GetTempPath(), (Application.ProductName + StringTable.UpdateFileSuffix()))
                'on suprime le fichier s'il exite 
                If IO.File.Exists(strLocalEXE) Then IO.File.Delete(strLocalEXE)

                'Verifier si il y a une MAJ (visuaiser la MAJ disponible sur le serveur ftp) - si oui on dwl
                DowloadFileFTP(_strDossierFtp & IO.Path.GetFileName(strLocalEXE), _strIdentifiant, _strPassword, strLocalEXE)

                'Si l'EXE existe
                If IO.File.Exists(strLocalEXE) Then
                    ' On compare les versions
                    Dim appVer As FileVersionInfo = Diagnostics.FileVersionInfo.GetVersionInfo(Application.ExecutablePath)
                    Dim appUpdateVer As FileVersionInfo = Diagnostics.FileVersionInfo.GetVersionInfo(strLocalEXE)

                    'Si version Majeure plus grande 
                    If (appUpdateVer.FileMajorPart > appVer.FileMajorPart) OrElse
                       ((appUpdateVer.FileMajorPart = appVer.FileMajorPart) AndAlso (appUpdateVer.FileMinorPart > appVer.FileMinorPart)) OrElse
                       ((appUpdateVer.FileMajorPart = appVer.FileMajorPart) AndAlso (appUpdateVer.FileMinorPart = appVer.FileMinorPart) AndAlso (appUpdateVer.FileBuildPart > appVer.FileBuildPart)) OrElse
                       ((appUpdateVer.FileMajorPart = appVer.FileMajorPart) AndAlso (appUpdateVer.FileMinorPart = appVer.FileMinorPart) AndAlso (appUpdateVer.FileBuildPart = appVer.FileBuildPart) AndAlso (appUpdateVer.FilePrivatePart > appVer.FilePrivatePart)) Then
                        If MessageBox.Show(StringTable.UpdatePromptStart() + Application.ProductName + StringTable.UpdatePromptCurrent() + appVer.FileVersion + StringTable.UpdatePromptNew() + appUpdateVer.FileVersion + StringTable.UpdatePromptEnd(), Application.ProductName, MessageBoxButtons.YesNo) = DialogResult.Yes Then
                            InstallMAJfromFTP(strLocalEXE)

                        End If
                    End If
                End If

            Catch ex As Exception

            End Try
        End Sub


        ''' <summary>
        ''' Lance la batch et quitte le logiciel qiu va se relancer tout seul
        ''' </summary>
        ''' <param name="strLocalEXE"></param>
        Private Sub InstallMAJfromFTP(ByVal strLocalEXE As String)
            Dim strFichierBatch As String = IO.Path.Combine(IO.Path.GetTempPath(), StringTable.BatchFilePrefix() + Application.ProductName + StringTable.BatchFileSuffix())

            'on supprime le fichier batc (si il nexiste pas pas d'erreu, c'est bien de vérf)
            If IO.File.Exists(strFichierBatch) Then IO.File.Delete(strFichierBatch)
            Dim strmBatch As New StreamWriter(strFichierBatch)
            strmBatch.WriteLine(StringTable.BatchFirstLine())
            strmBatch.WriteLine(StringTable.BatchSecondLine())
            strmBatch.WriteLine(StringTable.BatchWaitLine())
            strmBatch.WriteLine(StringTable.BatchTimeoutLine())
            strmBatch.WriteLine(StringTable.BatchWaitLine())

            strmBatch.WriteLine(StringTable.CopyCommandStart() + strLocalEXE + StringTable.CopyCommandTarget() + Application.StartupPath + StringTable.CopyCommandEnd())
            strmBatch.WriteLine("CLS")
            strmBatch.WriteLine("")
            strmBatch.WriteLine(StringTable.BatchWaitLine())

            strmBatch.WriteLine(StringTable.RestartCommandStart() + Application.StartupPath + StringTable.RestartCommandMiddle() + Application.ProductName + StringTable.RestartCommandEnd())
            strmBatch.Flush()
            strmBatch.Close()
            CreateObject(StringTable.ShellObjectName()).Run(StringTable.Quote() + strFichierBatch + StringTable.Quote())


            Application.Exit()
        End Sub
        ''' <summary>
        ''' Download un fichier via le FTP 
        ''' </summary>
        ''' <param name="strFichierLocal">fichier local où copier le fichier FTP</param>
        Private Sub DowloadFileFTP(ByVal sourceFTP As String, ByVal strIdentifiant As String, ByVal strPassword As String, ByVal strFichierLocal As String)

            Try

                Dim request As FtpWebRequest

                request = DirectCast(FtpWebRequest.Create(sourceFTP), FtpWebRequest)

                request.Method = WebRequestMethods.Ftp.DownloadFile

                request.Credentials = New NetworkCredential(strIdentifiant, strPassword)
                request.UseBinary = True
                request.UsePassive = True
                request.KeepAlive = False
                request.EnableSsl = True


                Using response As FtpWebResponse = DirectCast(request.GetResponse(), FtpWebResponse)
                    Using responseStream As Stream = response.GetResponseStream()
                        Using fileStream As New FileStream(strFichierLocal, FileMode.Create)
                            responseStream.CopyTo(fileStream)

                        End Using

                    End Using
                End Using

            Catch ex As Exception
                Console.WriteLine(StringTable.DownloadErrorPrefix() + ex.Message)
                If IO.File.Exists(strFichierLocal) Then IO.File.Delete(strFichierLocal)

            End Try


        End Sub

    End Class
End Namespace
