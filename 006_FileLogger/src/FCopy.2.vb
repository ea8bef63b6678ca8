Imports Dallemex
Imports FileLoggerRuntime
Imports System.IO

Partial Public Class FCopy

    ''' <summary>
    ''' Transfers the FTP rows of MySqlString (status 1/3: source to server, 2/4: server to source),
    ''' logging in whenever the host changes as FtpDelete does, creating the remote folders, and marks
    ''' each transferred row synchronised. Downloaded zips go to EntpackListe when the profile unpacks
    ''' downloads. True = completed, False = cancelled or failed.
    ''' </summary>
    Private Function StartFtpUpload() As Boolean
        Dim FtpHost As String = ""
        Dim myStatus As Integer
        FtpLoop = 0
VonVorne:
        Try
            DSO(MySqlString, True)
            Do While Ds.Read()
                If FtpHost <> Ds.Item("ftp_host") OrElse SecureFTPConnection.IsConnected = False Then
                    myFTPHost = Ds.Item("ftp_host")
                    myFTPUser = Ds.Item("ftp_user")
                    sftp = Ds.Item("sftp")
                    Try
                        myFtpPasswort = MyStrings.Entschlüsseln(myGUID, Ds.Item("ftp_passwort"))
                    Catch ex As Exception
                        myFtpPasswort = ""
                    End Try
                    FtpPort = Ds.Item("ftp_port")
                    FtpTimeout = Ds.Item("ftp_timeout") * 1000
                    FTPConnectModus = Ds.Item("ftp_connectmode")
                    FtpTransfertyp = Ds.Item("ftp_transfertyp")
                    If FtpLogin() = False Then
                        Logfile.Schreibe(MeinLogfile, "Kein Zugriff auf den FTP-Server möglich.", False, True, False, True)
                        IniSchreibe("Standard", "Fehler", True, ProgrammIni)
                        FtpLogout()
                        Return False
                    End If
                    FtpHost = myFTPHost
                End If

                myStatus = Ds.Item("synchronstatus_aktuell")
                Quelldatei = Ds.Item("quelldatei_ordner") & Ds.Item("quelldatei_name")
                Zieldatei = Backslash(Ds.Item("zieldatei_ordner") & Ds.Item("zieldatei_name"), True, True, False)
                LabelOrdner.Text = Ds.Item("quelldatei_ordner")
                LabelOrdnerZiel.Text = Backslash(Ds.Item("zieldatei_ordner"), True, False, False)
                LabelDatei.Text = Ds.Item("quelldatei_name")
                AnzahlDateienBearbeitet += 1
                BytesDateiKopiert = 0
                Doevent(0)

                If myStatus = Deklarationen.Synchronstatus.NeuLinks OrElse myStatus = Deklarationen.Synchronstatus.GeändertLinks Then
                    BytesDateiGesamt = FileLen(Quelldatei)
                    Dim Ordner As String = ""
                    For Each Teil As String In Split(Backslash(Ds.Item("zieldatei_ordner"), True, False, False), "/")
                        If Teil = "" OrElse Teil = "." Then Continue For
                        Ordner &= Teil & "/"
                        Try
                            SecureFTPConnection.CreateDirectory(Ordner)
                        Catch ex As Exception
                        End Try
                    Next
                    Logfile.Schreibe(MeinLogfile, "lade hoch " & Quelldatei, False, False, True, False)
                    SecureFTPConnection.UploadFile(Quelldatei, Zieldatei)
                    ' The server dates the upload itself: its listing date, to the minute as FtpLesen reads it,
                    ' is recorded so the next compare finds the file unchanged.
                    For Each Eintrag As EnterpriseDT.Net.Ftp.FTPFile In SecureFTPConnection.GetFileInfos(Backslash(Ds.Item("zieldatei_ordner"), True, False, False))
                        If Eintrag.Name = Ds.Item("zieldatei_name") Then IstSynchronisiert(Ds.Item("datei_id"), FileDateTime(Quelldatei), FileLen(Quelldatei), Eintrag.LastModified.Date.AddMinutes(Int(Eintrag.LastModified.TimeOfDay.TotalMinutes)), Eintrag.Size)
                    Next
                Else
                    BytesDateiGesamt = Ds.Item("zieldatei_länge")
                    Directory.CreateDirectory(Ds.Item("quelldatei_ordner"))
                    Logfile.Schreibe(MeinLogfile, "lade herunter " & Zieldatei, False, False, True, False)
                    SecureFTPConnection.DownloadFile(Quelldatei, Zieldatei)
                    IstSynchronisiert(Ds.Item("datei_id"), FileDateTime(Quelldatei), FileLen(Quelldatei), Ds.Item("zieldatei_datum"), Ds.Item("zieldatei_länge"))
                    If DownloadEntpacken AndAlso LCase(Path.GetExtension(Quelldatei)) = ".zip" Then EntpackListe.Add(Quelldatei)
                End If
                BytesGesamtKopiert += BytesDateiGesamt
                BytesDateiKopiert = BytesDateiGesamt
                MeinStatus()

                If Abbruch = True Then
                    FtpLogout()
                    Return False
                End If
                FtpLoop = 0
                Sql("update quelldateien set synchronisiert=-1 where datei_id = " & Ds.Item("datei_id"))
                DBE("", True, True)
            Loop
            MarkiereSynchronisierteDateien()
            Return True
        Catch ex As Exception
            If Abbruch = True Then Return False
            FtpLoop += 1
            If FtpLoop <= 3 Then GoTo VonVorne
            Logfile.Schreibe(MeinLogfile, "Fehler beim FTP-Transfer: " & ex.Message, False, True, False, True)
            Meldung.Msg(ex.Message, Meldung.Stil.Kritisch, , , "Fehler beim FTP-Transfer", "", False, "", False)
            FtpLogout()
            Return False
        End Try
    End Function
End Class
