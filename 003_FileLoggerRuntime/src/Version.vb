''' <summary>
''' Builds and shows a modal About dialog by filling AboutBoxForm's labels from the caller's strings
''' and the file version of the given executable. Optional component entries use the form
''' "name|path"; only entries whose file exists, and whose version lookup succeeds, are listed. The
''' form is disposed once the dialog closes.
''' </summary>
Public Class Version

    ''' <summary>Ruft die AboutBox auf</summary>
    ''' <param name="ProduktName">Allgemeiner Produktname des Programmes</param>        
    ''' <param name="ProgrammExe">Der Pfrad und Name dr ausführbaren Datei</param>        
    ''' <param name="Titel">Ist der text im Titelbalken</param>    
    ''' <param name="ProduktDescription">Details zum Produkt</param>        
    ''' <param name="Copyright">Copyright und eventuell Firma</param>        
    ''' <param name="RegUser">Wer die Software benutzen darf</param>     
    ''' <param name="Komponenten">Welche Komppnenten verwendet wurden</param>      
    Public Shared Sub Aboutbox(ByVal ProduktName As String, ByVal ProgrammExe As String, ByVal Titel As String, ByVal ProduktDescription As String, ByVal Copyright As String, Optional ByVal RegUser As String = "", Optional ByVal Komponenten() As String = Nothing)
        Dim frm As New AboutBoxForm
        Dim Teile() As String
        Dim Anzahl As Long

        With frm
            .LabelProductName.Text = ProduktName
            .LabelDescription.Text = ProduktDescription
            .LabelVersion.Text = "Version " & Dallemex.Version.Dateiversion(ProgrammExe, Dallemex.Version.Versionstyp.Standard)
            .LabelCopyright.Text = Copyright
            .Lizens.Text = RegUser

            If Not IsNothing(Komponenten) Then
                For Each Komponente As String In Komponenten
                    ' "Tool|tool.dll" splits into Teile(0) = "Tool" for display and Teile(1) =
                    ' "tool.dll" for the file to check.
                    Teile = Split(Komponente, "|")
                    If System.IO.File.Exists(Teile(1)) Then
                        ' If the version lookup fails, the entry is skipped and not counted.
                        Try
                            .Komponenten.Text &= Teile(0) & " - Version " & Dallemex.Version.Dateiversion(Teile(1), Dallemex.Version.Versionstyp.Standard) & vbCrLf
                            Anzahl += 1
                        Catch ex As Exception

                        End Try
                    End If
                Next
                ' Ten or more listed entries turn on scroll bars, while nine or fewer show none.
                If Anzahl > 9 Then
                    .Komponenten.ScrollBars = ScrollBars.Both
                Else
                    .Komponenten.ScrollBars = ScrollBars.None
                End If
                .LabelKomponenten.Visible = True
                .Komponenten.Visible = True

            Else
                .LabelKomponenten.Visible = False
                .Komponenten.Visible = False
                ' With no components, both component controls are hidden and the form shrinks to
                ' 195 pixels high.
                .Height = 195
            End If


            frm.ShowDialog()
            ' The With block keeps its own reference to the form, so .Dispose still reaches it
            ' after frm is cleared.
            frm = Nothing
            .Dispose()
        End With
    End Sub
End Class
