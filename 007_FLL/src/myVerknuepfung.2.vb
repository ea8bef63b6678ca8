' Handles events of the shortcut form: sending a test mail, keeping the paired profile ID and name
' lists at the same index, reading the chosen profile's synchrontyp from the Profile table, and
' choosing files for three path boxes. Option checkboxes re-run Anzeige when they change. All
' three file pickers read and write the same ini key, so the folder last chosen in any of them is
' where the next one opens.
Imports Database.Datenbank

Imports Dallemex
Imports Dallemex.Meldung
Imports Dallemex.Win
Imports Dallemex.Standard
Imports Dallemex.Win.Rechtsklickmenu

Partial Public Class myVerknüpfung
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' With smptmail checked, the mail goes out through the SMTP server and credentials typed on
    ''' the form, and its result picks the success or error message. Otherwise MapiMail is called
    ''' and success is reported without checking any result. EmailTo1.Text is passed as both of the
    ''' first two address arguments.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles testmail.LinkClicked
        If smptmail.Checked Then
            If MAPI.EmailSenden("FileLogger-Testmail", "Das ist eine Testmail vom Programm Filelogger", EmailTo1.Text, EmailTo1.Text, SmtpServer.Text, User.Text, Passwort.Text) Then
                Meldung.Msg("Es wurde gerade erfolgreich eine Test-E-Mail an " & EmailTo1.Text & " verschickt.##Überprüfen Sie den Posteingang.")
            Else
                Meldung.Msg(MAPI.Versandmeldung, Meldung.Stil.Fehler)
            End If
        Else
            MapiMail("FileLogger-Testmail", "Das ist eine Test-E-Mail vom Programm FileLogger", EmailTo1.Text)
            Meldung.Msg("Es wurde gerade eine Test-E-Mail an " & EmailTo1.Text & " verschickt.##Überprüfen Sie den Posteingang.")
        End If
    End Sub

    ''' <summary>
    ''' Each option change re-runs Anzeige; SuffixIsRoot and generationenfullhd do the same.
    ''' </summary>
    Private Sub smptmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smptmail.Click
        Anzeige()
    End Sub

    Private Sub SuffixIsRoot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SuffixIsRoot.Click
        Anzeige()
    End Sub

    ''' <summary>
    ''' ID and name lists share indexes. Setting the other list's index fires its handler, which
    ''' writes back the same index. Because that index is unchanged, no further event is raised, so
    ''' the pair does not loop.
    ''' </summary>
    Private Sub ProfilIdListe_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProfilIdListe.SelectedIndexChanged
        ProfilListe.SelectedIndex = ProfilIdListe.SelectedIndex
    End Sub

    Private Sub ProfilListe_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProfilListe.SelectedIndexChanged
        ProfilIdListe.SelectedIndex = ProfilListe.SelectedIndex
        profil.Text = ProfilIdListe.SelectedItem
        ' The profile is read from the database named in Database.Text.
        DBO(Database.Text)
        Dim profilId As Long
        ' Text that is not a number leaves profilId at 0, so the query then looks for profil_id=0.
        ' Only the parsed Long is put into the SQL text.
        Long.TryParse(profil.Text, profilId)
        Sql("select * from Profile where profil_id=" & profilId)
        DSO()
        Ds.Read()
        ' With no row read or no usable synchrontyp, the exception is swallowed and profiltyp
        ' is set to 0, the root type, which no type switch matches.
        Try
            profiltyp.Text = Ds("synchrontyp")
        Catch ex As Exception
            profiltyp.Text = CStr(0)
        End Try
    End Sub

    Private Sub ProfilIdListeAlternativ_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProfilIdListeAlternativ.SelectedIndexChanged
        ProfilListeAlternativ.SelectedIndex = ProfilIdListeAlternativ.SelectedIndex
    End Sub

    Private Sub ProfilListeAlternativ_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProfilListeAlternativ.SelectedIndexChanged
        ProfilIdListeAlternativ.SelectedIndex = ProfilListeAlternativ.SelectedIndex
        ' The alternative lists only copy the ID into ProfilAlternativ and do no database lookup.
        ProfilAlternativ.Text = ProfilIdListeAlternativ.SelectedItem
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub generationenfullhd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles generationenfullhd.CheckedChanged
        Anzeige()
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        With OpenFileDialog
            ' The start folder comes from the ini and defaults to the Profile folder under
            ' AppData. The filter offers FileLogger shortcuts or programs, and FileLogger
            ' shortcuts are preselected.
            .InitialDirectory = IniLese("Standard", "VerknüpfungOpenFileInitialDirectory", AppData & "Profile", ProgrammIni)
            .Title = "Verknüpfung oder Programm auswählen"
            .Filter = "FileLogger-Verknüpfungen|*.FileLogger|Programme|*.exe"
            .FileName = "*.FileLogger"
            If .ShowDialog() = DialogResult.OK Then
                URLVorher.Text = .FileName
                ' Only a confirmed choice is stored, and only its folder, so the next picker opens
                ' there.
                IniSchreibe("Standard", "VerknüpfungOpenFileInitialDirectory", IO.Path.GetDirectoryName(.FileName), ProgrammIni)
            End If
            ' Runs whether the dialog was confirmed or cancelled.
            GeheZuArbeitsverzeichnis()
        End With
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        With OpenFileDialog
            .InitialDirectory = IniLese("Standard", "VerknüpfungOpenFileInitialDirectory", AppData & "Profile", ProgrammIni)
            .Title = "Verknüpfung oder Programm auswählen"
            .Filter = "FileLogger-Verknüpfungen|*.FileLogger|Programme|*.exe"
            .FileName = "*.FileLogger"
            If .ShowDialog() = DialogResult.OK Then
                ' Same dialog as the first picker, but the chosen path goes into URL.
                URL.Text = .FileName
                IniSchreibe("Standard", "VerknüpfungOpenFileInitialDirectory", IO.Path.GetDirectoryName(.FileName), ProgrammIni)
            End If
            GeheZuArbeitsverzeichnis()
        End With
    End Sub

    Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.Click
        With OpenFileDialog
            .InitialDirectory = IniLese("Standard", "VerknüpfungOpenFileInitialDirectory", AppData & "Profile", ProgrammIni)
            .Title = "Verknüpfung oder Programm auswählen"
            .Filter = "FileLogger-Verknüpfungen|*.FileLogger|Programme|*.exe"
            .FileName = "*.FileLogger"
            If .ShowDialog() = DialogResult.OK Then
                ' Same dialog again, filling URL2.
                URL2.Text = .FileName
                IniSchreibe("Standard", "VerknüpfungOpenFileInitialDirectory", IO.Path.GetDirectoryName(.FileName), ProgrammIni)
            End If
            GeheZuArbeitsverzeichnis()
        End With
    End Sub

End Class
