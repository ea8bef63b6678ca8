Imports Dallemex
Imports FileLoggerRuntime
Imports System.IO

Partial Public Class FCopy

    ''' <summary>
    ''' Transfers the FTP rows of MySqlString (status 1/3: source to server, 2/4: server to source),
    ''' logging in whenever the host changes as FtpDelete does, creating the remote folders, and marks
    ''' each transferred row synchronised. Downloaded zips go to EntpackListe when the profile unpacks
    ''' downloads. With ftp_packen the uploads of each server folder go up as one file.zip (PaketHochladen).
    ''' True = completed, False = cancelled or failed.
    ''' </summary>
    Private Function StartFtpUpload() As Boolean
        Dim FtpHost As String = ""
        Dim myStatus As Integer
        FtpLoop = 0
VonVorne:
        Paket.Clear()
        PaketIds.Clear()
        Try
            DSO(MySqlString, True)
            Do While Ds.Read()
                If Paket.Count > 0 AndAlso PaketOrdner <> Ds.Item("ftp_host") & Ds.Item("zieldatei_ordner") Then PaketHochladen()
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
                    If Packen Then
                        Paket.Add(Quelldatei)
                        PaketIds.Add(Ds.Item("datei_id"))
                        PaketOrdner = Ds.Item("ftp_host") & Ds.Item("zieldatei_ordner")
                        PaketZiel = Backslash(Ds.Item("zieldatei_ordner"), True, False, False)
                        PaketUrl = Backslash(Ds.Item("projekturl").ToString, True, False, False) & PaketZiel
                    Else
                        SecureFTPConnection.UploadFile(Quelldatei, Zieldatei)
                        DatumSetzen(Quelldatei, Zieldatei)
                        ' The server dates the upload itself: its listing date, to the minute as FtpLesen reads it,
                        ' is recorded so the next compare finds the file unchanged.
                        For Each Eintrag As EnterpriseDT.Net.Ftp.FTPFile In SecureFTPConnection.GetFileInfos(Backslash(Ds.Item("zieldatei_ordner"), True, False, False))
                            If Eintrag.Name = Ds.Item("zieldatei_name") Then IstSynchronisiert(Ds.Item("datei_id"), FileDateTime(Quelldatei), FileLen(Quelldatei), Eintrag.LastModified.Date.AddMinutes(Int(Eintrag.LastModified.TimeOfDay.TotalMinutes)), Eintrag.Size)
                        Next
                    End If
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
                If PaketIds.Contains(Ds.Item("datei_id")) = False Then
                    FtpLoop = 0
                    MarkiereSynchronisiert(Ds.Item("datei_id"))
                End If
            Loop
            If Paket.Count > 0 Then PaketHochladen()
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

    ''' <summary>Marks the quelldateien row of Id synchronised, on the connection the open reader uses.</summary>
    Private Sub MarkiereSynchronisiert(ByVal Id As Object)
        Dim Befehl As New Jet.OleDb.OleDbCommand("update quelldateien set synchronisiert=-1 where datei_id = ?", Db)
        Befehl.Parameters.Add("datei_id", Jet.OleDb.OleDbType.Integer).Value = Id
        Befehl.ExecuteNonQuery()
    End Sub

    Private Paket As New ArrayList
    Private PaketIds As New ArrayList
    Private PaketOrdner As String
    Private PaketZiel As String
    Private PaketUrl As String

    ''' <summary>
    ''' The ProfilForm.TestTransfer sequence for the packed files of one server folder: file.zip (file.zip.gz with
    ''' ftp_zippen) and the unpack script go up, the script's URL under the project URL unpacks them; then the
    ''' files' listing dates are recorded and their rows marked. Throws when the page lacks "Entpacken erfolgreich".
    ''' </summary>
    Private Sub PaketHochladen()
        Dim Skript As String = "entpacken" & UnixZeit(Nothing) & ".php"
        WriteRessource(My.Resources.entpacken, "entpacken.php")
        DateiListeZippen(Paket, Zippen)
        Dim DateiName As String = AppData & "Temp\file.zip.gz"
        If File.Exists(DateiName) = False Then DateiName = AppData & "Temp\file.zip"
        SecureFTPConnection.UploadFile(DateiName, PaketZiel & Path.GetFileName(DateiName))
        SecureFTPConnection.UploadFile(AppData & "Temp\entpacken.php", PaketZiel & Skript)
        Dim Web As New HttpBrowser
        Dim Adresse As String = Replace(PaketUrl & Skript, "./", "")
        Web.Navigate(Adresse)
        While Web.ReadyState <> WebBrowserReadyState.Complete
            Doevent(0)
        End While
        SecureFTPConnection.DeleteFile(PaketZiel & Skript)
        If Web.DocumentText.Contains("Entpacken erfolgreich") = False Then Throw New Exception("Das Entpacken der Dateien auf dem FTP-Server ist fehlgeschlagen (" & Adresse & ").")
        For Each Datei As String In Paket
            DatumSetzen(Datei, PaketZiel & Path.GetFileName(Datei))
        Next
        For Each Eintrag As EnterpriseDT.Net.Ftp.FTPFile In SecureFTPConnection.GetFileInfos(PaketZiel)
            For i As Integer = 0 To Paket.Count - 1
                If Eintrag.Name = Path.GetFileName(Paket(i)) Then IstSynchronisiert(PaketIds(i), FileDateTime(Paket(i)), FileLen(Paket(i)), Eintrag.LastModified.Date.AddMinutes(Int(Eintrag.LastModified.TimeOfDay.TotalMinutes)), Eintrag.Size)
            Next
        Next
        For Each Id As Object In PaketIds
            MarkiereSynchronisiert(Id)
        Next
        Paket.Clear()
        PaketIds.Clear()
        FtpLoop = 0
    End Sub

    ''' <summary>
    ''' ftp_setdate: OriginalDate gives the server file the local file's date, EqualDate gives every file of the
    ''' run one date (the run's start); UploadDate keeps the server's own upload date.
    ''' </summary>
    Private Sub DatumSetzen(ByVal Datei As String, ByVal Ziel As String)
        If FtpSetDate = FtpSetDateProperties.OriginalDate Then SecureFTPConnection.SetLastWriteTime(Ziel, FileDateTime(Datei))
        If FtpSetDate = FtpSetDateProperties.EqualDate Then SecureFTPConnection.SetLastWriteTime(Ziel, Startzeit)
    End Sub
End Class
