Imports System.Text.RegularExpressions

''' <summary>
''' Spezielle Funktionen für Zeichenfolgen
''' </summary>
Public Class MyStrings

#Region " Globale Klassenvariablen "

    ''' <summary>
    ''' Verfügbare Sonderzeichen
    ''' </summary>
    Public Const Sonderzeichen As String = "ˆ;¡;¦;¨;¯;´;¸;¿;˜;‚;„;′;″;‹;›;‾;⊕;−;⊗;⁄;∗;±;«;»;×;÷;∀;∂;∃;∅;∇;∈;∉;∋;∏;∑;√;∝;∠;∧;∨;∩;∪;∫;∴;∼;≅;≈;≠;≡;≤;≥;⊂;⊃;⊄;⊆;⊇;⊥;⋅;⌈;⌉;⌊;⌋;〈;〉;◊;↑;⇑;→;⇐;⇒;↓;⇓;←;↵;↔;⇔;¢;£;¤;¥;§;©;¬;®;°;µ;¶;·;†;‡;•;…;‰;♠;♣;♥;♦;€;¼;½;¾;¹;²;³;∞;ª;Á;á;À;à;Â;â;Ä;ä;Ã;ã;Å;å;Æ;æ;Ç;ç;Ð;ð;É;é;È;è;Ê;ê;Ë;ë;ƒ;ℑ;Í;í;Ì;ì;Î;î;Ï;ï;Ñ;ñ;º;Ó;ó;Ò;ò;Ô;ô;Ö;ö;Õ;õ;Ø;ø;Œ;œ;℘;ℜ;Š;š;ß;Þ;þ;™;Ú;ú;Ù;ù;Û;û;Ü;ü;Ý;ý;ÿ;Ÿ;Α;α;Β;β;Γ;γ;Δ;δ;Ε;ε;Ζ;ζ;Η;η;Θ;θ;ϑ;Ι;ι;Κ;κ;Λ;λ;Μ;μ;Ν;ν;Ξ;ξ;Ο;ο;Π;π;ϖ;Ρ;ρ;Σ;ς;σ;Τ;τ;Υ;υ;ϒ;Φ;φ;Χ;χ;Ψ;ψ;Ω;ω;ℵ"

    ''' <summary>
    ''' Html-Codierung der o. vorhandenen Sonderzeichen
    ''' </summary>
    Public Const SonderzeichenHtmlCode As String = "&circ; &iexcl; &brvbar; &uml; &macr; &acute; &cedil; &iquest; &tilde; &sbquo; &bdquo; &prime; &Prime; &lsaquo; &rsaquo; &oline; &oplus; &minus; &otimes; &frasl; &lowast; &plusmn; &laquo; &raquo; &times; &divide; &forall; &part; &exist; &empty; &nabla; &isin; &notin; &ni; &prod; &sum; &radic; &prop; &ang; &and; &or; &cap; &cup; &int; &there4; &sim; &cong; &asymp; &ne; &equiv; &le; &ge; &sub; &sup; &nsub; &sube; &supe; &perp; &sdot; &lceil; &rceil; &lfloor; &rfloor; &lang; &rang; &loz; &uarr; &uArr; &rarr; &lArr; &rArr; &darr; &dArr; &larr; &crarr; &harr; &hArr; &cent; &pound; &curren; &yen; &sect; &copy; &not; &reg; &deg; &micro; &para; &middot; &dagger; &Dagger; &bull; &hellip; &permil; &spades; &clubs; &hearts; &diams; &euro; &frac14; &frac12; &frac34; &sup1; &sup2; &sup3; &infin; &ordf; &Aacute; &aacute; &Agrave; &agrave; &Acirc; &acirc; &Auml; &auml; &Atilde; &atilde; &Aring; &aring; &AElig; &aelig; &Ccedil; &ccedil; &ETH; &eth; &Eacute; &eacute; &Egrave; &egrave; &Ecirc; &ecirc; &Euml; &euml; &fnof; &image; &Iacute; &iacute; &Igrave; &igrave; &Icirc; &icirc; &Iuml; &iuml; &Ntilde; &ntilde; &ordm; &Oacute; &oacute; &Ograve; &ograve; &Ocirc; &ocirc; &Ouml; &ouml; &Otilde; &otilde; &Oslash; &oslash; &OElig; &oelig; &weierp; &real; &Scaron; &scaron; &szlig; &THORN; &thorn; &trade; &Uacute; &uacute; &Ugrave; &ugrave; &Ucirc; &ucirc; &Uuml; &uuml; &Yacute; &yacute; &yuml; &Yuml; &Alpha; &alpha; &Beta; &beta; &Gamma; &gamma; &Delta; &delta; &Epsilon; &epsilon; &Zeta; &zeta; &Eta; &eta; &Theta; &theta; &thetasym; &Iota; &iota; &Kappa; &kappa; &Lambda; &lambda; &Mu; &mu; &Nu; &nu; &Xi; &xi; &Omicron; &omicron; &Pi; &pi; &piv; &Rho; &rho; &Sigma; &sigmaf; &sigma; &Tau; &tau; &Upsilon; &upsilon; &upsih; &Phi; &phi; &Chi; &chi; &Psi; &psi; &Omega; &omega; &alefsym;"

#End Region

#Region " Funktionsdeklarationen "

    ''' <summary>
    ''' Enthält Bestimmungen zur Funktion "TextAbschneiden"
    ''' </summary>
    Public Enum Textbeibehalten
        ''' <summary>
        ''' Vom Anfang bis zur ersten Fundstelle
        ''' </summary>
        BisZurFundstelle = 0
        ''' <summary>
        ''' Vom Anfang bis hinter der ersten Fundstelle
        ''' </summary>
        BisHinterFundstelle = 1
        ''' <summary>
        ''' Ab der ersten Fundstelle bis zum Ende
        ''' </summary>
        AbFundstelle = 2
        ''' <summary>
        ''' Ab der hinter der ersten Fundstelle bis zum Ende
        ''' </summary>
        NurHinterFundstelle = 3
        ''' <summary>
        ''' Vom Anfang bis zur letzten Fundstelle
        ''' </summary>
        BisZurLetzenFundstelle = 4
        ''' <summary>
        ''' Vom Anfang bis hinters der letzten Fundstelle
        ''' </summary>
        BisHinterLetzteFundstelle = 5
        Rechts = NurHinterFundstelle
    End Enum

    ''' <summary>
    ''' Gibt einen Text ab einer Fundstelle bis zu einer anderen zurück.
    ''' </summary>
    ''' <param name="Zeichenfolge">Der Orginaltext</param>
    ''' <param name="Suche">Die Suchkriterien für die Fundstelle</param>
    ''' <param name="Abschneiden">Legt fest was beibehalten wird</param>
    Public Shared Function TextAbschneiden(ByVal Zeichenfolge As String, ByVal Suche As String, Optional ByVal Abschneiden As Textbeibehalten = Textbeibehalten.BisZurFundstelle) As String

        ' Wenn die Fundstelle vorhanden ist Abschneiden
        If InStr(Zeichenfolge, Suche) Then
            Select Case Abschneiden
                Case Textbeibehalten.BisZurFundstelle
                    Zeichenfolge = Zeichenfolge.Substring(0, InStr(Zeichenfolge, Suche) - 1)
                Case Textbeibehalten.BisHinterFundstelle
                    Zeichenfolge = Zeichenfolge.Substring(0, InStr(Zeichenfolge, Suche) + Suche.Length - 1)
                Case Textbeibehalten.NurHinterFundstelle
                    Zeichenfolge = Zeichenfolge.Substring(InStr(Zeichenfolge, Suche) + Suche.Length - 1)
                Case Textbeibehalten.AbFundstelle
                    Zeichenfolge = Zeichenfolge.Substring(InStr(Zeichenfolge, Suche) - 1)
                Case Textbeibehalten.BisHinterLetzteFundstelle
                    If InStr(Zeichenfolge, Suche) > 0 Then
                        Do Until Zeichenfolge.EndsWith(Suche)
                            Zeichenfolge = Zeichenfolge.Substring(0, Zeichenfolge.Length - 1)
                        Loop
                    End If

                Case Textbeibehalten.BisZurLetzenFundstelle
                    If InStr(Zeichenfolge, Suche) > 0 Then
                        Do Until Zeichenfolge.EndsWith(Suche)
                            Zeichenfolge = Zeichenfolge.Substring(0, Zeichenfolge.Length - 1)
                        Loop
                        Zeichenfolge = Zeichenfolge.Substring(0, Zeichenfolge.Length - Suche.Length)
                    End If
            End Select
        End If

        Return Zeichenfolge
    End Function

    ''' <summary>
    ''' Simulation einer Entspr. Funktion anderer Programmiersprachen
    ''' </summary>
    ''' <param name="Zeichenfolge">Der Orginaltext</param>
    ''' <param name="Suche">Die zu ersetzenden Text</param>
    ''' <param name="Ersetze">Der Ersatztext</param>
    ''' <param name="AlleSchreibweisen">Alle Zeichenfolgen ersetzen</param>
    Public Shared Function ReplaceAll(ByVal Zeichenfolge As String, ByVal Suche As String, Optional ByVal Ersetze As String = "", Optional ByVal AlleSchreibweisen As Boolean = False) As String

        ' Ersetzten bis nichts mehr zu ersetzen ist.
        Do While InStr(Zeichenfolge, Suche) > 0
            Zeichenfolge = Replace(Zeichenfolge, Suche, Ersetze)
            If InStr(Ersetze, Suche) > 0 Then Exit Do
        Loop

        ' Wenn alle Schreibweisen durchsucht und durch ersetzt werden sollen
        If AlleSchreibweisen = True Then
            ' Kleinbuchstaben ersetzen
            Do While InStr(Zeichenfolge, LCase(Suche)) > 0
                Zeichenfolge = Replace(Zeichenfolge, LCase(Suche), Ersetze)
                If InStr(Ersetze, LCase(Suche)) > 0 Then Exit Do
            Loop
            ' Großbuchstaben ersetzen
            Do While InStr(Zeichenfolge, UCase(Suche)) > 0
                Zeichenfolge = Replace(Zeichenfolge, UCase(Suche), Ersetze)
                If InStr(Ersetze, UCase(Suche)) > 0 Then Exit Do
            Loop
        End If

        Return Zeichenfolge
    End Function

    ''' <summary>
    ''' Entfernt alle HTML -Tags, ist ein String angegeben wird nur dieser entfernt.
    ''' </summary>
    ''' <param name="HtmlCode">Der Html-Code</param>
    ''' <param name="HtmlTag"> Optional. Ist ein String angegeben wird nur dieser entfernt</param>

    Public Shared Function ReplaceHtmlTags(ByVal HtmlCode As String, Optional ByVal HtmlTag As String = "") As String

        ' Lösche eventuell vorhandene Zeilentrennzeichen
        Dim Platzhalter As String = "zeilenwechsel"
        Do While InStr(HtmlCode, Platzhalter) > 0
            Platzhalter &= "_"
        Loop
        HtmlCode = ReplaceAll(HtmlCode, vbNewLine, Platzhalter)

        ' Wenn gezielt nach Tags gesucht wird
        If HtmlTag <> "" Then

            ' Lösche alle oeffnenden Tags, wie zum Beispiel "<br>" oder "<A HREF...>" in beliebiger Groß- oder Kleinschreibung
            HtmlCode = Regex.Replace(HtmlCode, "<" & HtmlTag & "\b[^<>]*>", "", RegexOptions.IgnoreCase)

            ' Lösche alle schließenden Tags, wie zum Beispiel "</div>" oder "</a>" in beliebiger Groß- oder Kleinschreibung
            HtmlCode = Regex.Replace(HtmlCode, "</" & HtmlTag & ">", "", RegexOptions.IgnoreCase)

            ' Als Strings suchen und ebenfalls entfernen
            HtmlCode = ReplaceAll(HtmlCode, "<" & UCase(HtmlTag) & ">", "")
            HtmlCode = ReplaceAll(HtmlCode, "</" & UCase(HtmlTag) & ">", "")

            HtmlCode = ReplaceAll(HtmlCode, "<" & LCase(HtmlTag) & ">", "")
            HtmlCode = ReplaceAll(HtmlCode, "</" & LCase(HtmlTag) & ">", "")
        Else
            HtmlCode = Regex.Replace(HtmlCode, "</?[a-z][a-z0-9]*[^<>]*>", "", RegexOptions.IgnoreCase)
        End If

        ' Ersetze die Zeilentrennzeichen wieder
        HtmlCode = ReplaceAll(HtmlCode, Platzhalter, vbNewLine)

        Return HtmlCode
    End Function

    ''' <summary>
    ''' Ersetzt Sonderzeichen in einem Text gegen Html-Entities.
    ''' </summary>
    ''' <param name="HtmlCode">Der Text in dem Sonderzeichen ersetzt werden sollen</param>

    Public Shared Function ReplaceTextToHtmlEntities(ByVal HtmlCode As String) As String

        ' Überspringen, wenn HtmlCode leer ist
        If Trim(HtmlCode) = "" Then
            Return HtmlCode
        End If

        Dim HtmlZeichenliste() As String

        ' Suchkriterien (Sonderzeichen) in einem String-Array auflisten
        Dim SuchZeichenliste() As String = Strings.Split(Sonderzeichen, ";")

        ' Html-Codierung der o. vorhandenen Sonderzeichen in einem String-Array auflisten
        HtmlZeichenliste = Strings.Split(SonderzeichenHtmlCode)

        Dim ListenNummer As Int64 = 0

        ' Suchkriterien (Sonderzeichen) durchsuchen
        For Each Ersetzen As String In SuchZeichenliste
            If Ersetzen <> "" Then
                If InStr(HtmlCode, Ersetzen) Then
                    ' Wenn Sonderzeichen vorhanden sind diese ersetzen
                    HtmlCode = ReplaceAll(HtmlCode, Ersetzen, HtmlZeichenliste(CInt(ListenNummer)))
                End If
            End If
            ListenNummer += 1
        Next

        Return HtmlCode
    End Function

#End Region

#Region "Backslash"
    ''' <summary>
    ''' Angegebenen Text für Url oder Verzeichnis lesen oder speichern
    ''' </summary>
    ''' <param name="Ordner">Der Text in den Ordnerpfad</param>
    ''' <param name="IstUrl">Legt fest ob es eine Url ist</param>
    ''' <param name="IstDatei">Legt fest ob es um eine Datei geht (Sonst wird ein entsprechendes Zeichen hinzugefügt)</param>
    Public Shared Function Backslash(ByVal Ordner As String, Optional ByVal IstUrl As Boolean = False, Optional ByVal IstDatei As Boolean = False, Optional ByVal DateiInUrlUmwandeln As Boolean = False)
        On Error Resume Next

        ' Wenn etwas eingegeben wurde
        If Trim(Ordner) <> "" Then

            ' Überprüfen ob Verzeichnis oder Url verlangt wird
            If IstUrl Then

                ' Alle Rückstriche in Schrägstriche umwandeln
                Ordner = Replace(Ordner, "\", "/")

                ' Wenn es keine Datei ist
                If IstDatei = False Then
                    ' Prüfen ob Ordnerpfad noch mit einem Schrägstrich endet
                    If Ordner.EndsWith("/") = False Then
                        Ordner = Ordner & "/"
                    End If
                Else ' Wenn es eine Datei ist
                    ' Prüfen ob Ordnerpfad mit einem Schrägstrich endet, ggf. entfernen
                    If Ordner.EndsWith("/") Then
                        Ordner = Ordner.Substring(0, Ordner.Length - 1)
                    End If
                End If

                ' Prüfen ob Doppelstriche enthalten sind, ggf. entfernen
                Ordner = Replace(Ordner, "//", "/")

                ' Ob ein Doppelpunkt/Schrägstrich enthalten ist, wenn ja Doppepunkt/Schrägstrich/Schrägstrich
                Ordner = Replace(Ordner, ":/", "://")
            Else ' Es geht um ein Verzeichnis

                ' Alle Schrägstriche in Rückstriche umwandeln
                Ordner = Replace(Ordner, "/", "\")

                ' Wenn es keine Datei ist
                If IstDatei = False Then
                    ' Prüfen ob Ordnerpfad noch mit einem Rückstrich endet
                    If Ordner.EndsWith("\") = False Then
                        Ordner = Ordner & "\"
                    End If
                Else ' Wenn es eine Datei ist
                    ' Prüfen ob Ordnerpfad mit einem Rückstrich endet, ggf. entfernen
                    If Ordner.EndsWith("\") Then
                        Ordner = Ordner.Substring(0, Ordner.Length - 1)
                    End If
                End If

                ' Wenn es um ein Netzlaufwerk (\\PC) geht, alle Doppelrückstriche nach \\ entfernen
                If Ordner.StartsWith("\\") Then

                    ' Doppelte Rückstriche entfernen und den Anfang (\\) wieder voranstellen
                    Ordner = "\\" & Replace(Ordner, "\\", "\")

                    ' Am Anfang alle Dreifachstriche gegen Doppelstriche ersetzen
                    Ordner = Replace(Ordner, "\\\", "\\")

                Else ' Wenn kein Netzwerklaufwerk, alle Doppelrückstriche entfernen
                    Ordner = Replace(Ordner, "\\", "\")

                    ' Und einen Anfangsrückstrich entfernen
                    If Ordner.StartsWith("\") And IO.Path.DirectorySeparatorChar = "\"c Then
                        Ordner = Ordner.Substring(1)
                    End If

                End If

                ' Wenn Ordner als Uri umgewandelt werden soll
                If DateiInUrlUmwandeln = True Then
                    Ordner = "file:///" & Replace(Ordner, "\", "/")
                End If

                ' Ob auf sonstigen Stellen Doppelstriche entstanden sind ersetzen
                Ordner = ReplaceAll(Ordner, "\\", "\")
                ' Unter Linux gelten Schrägstriche, ein Anfangsschrägstrich ist die Wurzel
                If IO.Path.DirectorySeparatorChar = "/"c Then Ordner = Replace(Ordner, "\", "/")

                ' Wenn Netzlaufwerk Backslash am Anfang hinzufügen
                If Ordner.StartsWith("\") Then Ordner = "\" & Ordner

            End If
        End If

        Return Ordner
    End Function
#End Region

    ''' <summary>
    ''' Ermittelt einen Prüfstring
    ''' </summary>
    ''' <param name="Zeichenfolge">Die Zeichenfolge die geprüft werden soll</param>
    Public Shared Function MD5(ByVal Zeichenfolge As String) As String
        ' Objekt für den Prüfstring
        Dim md5Obj As New System.Security.Cryptography.MD5CryptoServiceProvider
        Dim PassString As String = ""
        Dim bytSource() As Byte
        Dim bytHash() As Byte
        Dim HexZeichen As String = ""

        ' Zeichkette in Bytes konvertieren
        bytSource = System.Text.Encoding.UTF8.GetBytes(Zeichenfolge)
        ' Prüfsumme berechnen
        bytHash = md5Obj.ComputeHash(bytSource)
        ' Bytes in Hex-Strings konvertieren
        For i As Integer = 0 To bytHash.Length - 1
            HexZeichen = Hex(bytHash(i))
            If Len(HexZeichen) = 1 Then
                HexZeichen = "0" & HexZeichen
            End If
            PassString &= HexZeichen
        Next
        Return PassString
    End Function

    Public Shared Function IstGleich(ByVal Text1 As String, ByVal Text2 As String) As Boolean
        Return LCase(Text1) = LCase(Text2)
    End Function

#Region "VerschlüsseltAesBase64"

    ''' <summary>
    ''' Verschlüsselt ein Password
    ''' </summary>
    ''' <param name="Passwort">Das Kennwort um es zu verschlüsseln</param>
    ''' <param name="Originaltext">Das Kennwort unverschlüsselt</param>
    ''' <returns>Das Kennwort verschlüsselt</returns>
    Public Shared Function Verschlüsseln(ByVal Passwort As String, ByVal Originaltext As String) As String
        Dim Des As New System.Security.Cryptography.RijndaelManaged
        Dim PassVerschlüsselung As New System.Security.Cryptography.MD5CryptoServiceProvider
        Dim Schlüssel() As Byte = _
            PassVerschlüsselung.ComputeHash( _
            System.Text.Encoding.UTF8.GetBytes(Passwort))
        PassVerschlüsselung.Clear()
        ' Schlüssel erstellen
        Des.Key = Schlüssel
        Des.GenerateIV()

        ' Initialisierungsvektor 
        Dim IV() As Byte = Des.IV
        ' Speicherbereich
        Dim Bereich As New System.IO.MemoryStream
        ' Initialisierungsvektor in den Speicherbereich schreiben
        Bereich.Write(IV, 0, IV.Length)

        Dim Verschlüsselung As New System.Security.Cryptography.CryptoStream(Bereich, Des.CreateEncryptor, System.Security.Cryptography.CryptoStreamMode.Write)
        Dim GesamtPasswort() As Byte = System.Text.Encoding.UTF8.GetBytes(Originaltext)

        ' Passwort ver- und in den Speicherbereich schreiben
        Verschlüsselung.Write(GesamtPasswort, 0, GesamtPasswort.Length)
        Verschlüsselung.FlushFinalBlock()

        ' Passwortdaten aus dem Speicherbereich lesen
        Dim VerschlüsseltesPasswort() As Byte = Bereich.ToArray

        ' Base64-kodierten Passwort in String umwandeln
        Dim Base64Kodierung = Convert.ToBase64String(VerschlüsseltesPasswort)

        ' Freigabe
        Verschlüsselung.Close()
        Des.Clear()

        Return Base64Kodierung
    End Function

    ''' <summary>
    ''' Entschlüsselt eine Zeichenkette
    ''' </summary>
    ''' <param name="Passwort">Dieses Passwort braucht man um den verschlüsselten Inhalt anzuzeigen</param>
    ''' <param name="VerschlüsselterText">Der text der wieder lesbar gemacht werden soll.</param>
    ''' <remarks>Der Text kann auch über funktion Verschlüsseln kodiert worden sein.</remarks>
    Public Shared Function Entschlüsseln(ByVal Passwort As String, ByVal VerschlüsselterText As String) As String

        If VerschlüsselterText = "" Then
            Return ""
        End If

        Dim Des As New System.Security.Cryptography.RijndaelManaged
        Dim Code As String
        Dim Länge As Integer
        Dim AnzahlVon As Integer = 16
        ' Passwortverschlüsselung
        Dim PassVerschlüsselung As New System.Security.Cryptography.MD5CryptoServiceProvider
        Dim Schlüssel() As Byte = PassVerschlüsselung.ComputeHash(System.Text.Encoding.UTF8.GetBytes(Passwort))
        PassVerschlüsselung.Clear()

        ' Base64-kodierten Text in Byte umwandeln
        Dim Base64Kodierung() As Byte = Convert.FromBase64String(VerschlüsselterText)
        ' Speicherbereich anlegen 
        Dim Bereich As New System.IO.MemoryStream(Base64Kodierung)

        ' Initialisierungsvektor
        Dim IV(15) As Byte
        ' Initialisierungsvektor aus dem Speicherbereich lesen
        Bereich.Read(IV, 0, AnzahlVon)

        ' Initialisierungsvektor und Schlüssel der Klasse übergeben.
        Des.IV = IV
        Des.Key = Schlüssel

        Dim Entschlüsselung As New System.Security.Cryptography.CryptoStream(Bereich, Des.CreateDecryptor, System.Security.Cryptography.CryptoStreamMode.Read)
        Dim EinleseVariable(Bereich.Length - AnzahlVon) As Byte
        Länge = Entschlüsselung.Read(EinleseVariable, 0, EinleseVariable.Length)

        ' Einlesevariable in einen String umwandeln und zurückgeben 
        Code = System.Text.Encoding.UTF8.GetString(EinleseVariable, 0, Länge)

        ' Freigabe
        Entschlüsselung.Close()
        Des.Clear()
        Return Code
    End Function
#End Region

#Region "Html Tag löschen"

    ''' <summary>
    ''' Nur das angegebene Tag wird entfernt. Z.B.: MyStrings.DeleteHtmlTag(HtmlCode,"span")
    ''' </summary>
    ''' <param name="HtmlCode">Der Html-Code</param>
    ''' <param name="Tag">Das zu löschende Tag, eingeben ohne &lt;>, z.B "br"</param>
    Public Shared Function DeleteHtmlTag(ByVal HtmlCode As String, ByVal Tag As String) As String

        ' Lösche eventuell vorhandene Zeilentrennzeichen
        Dim Platzhalter As String = "zeilenwechsel"
        Do While InStr(HtmlCode, Platzhalter) > 0
            Platzhalter &= "_"
        Loop
        HtmlCode = ReplaceAll(HtmlCode, vbNewLine, Platzhalter)

        ' Lösche alle oeffnenden Tags, wie zum Beispiel "<br> oder "<a href="..." class='c'>"
        HtmlCode = Regex.Replace(HtmlCode, "<" & Tag & "\b[^<>]*>", "", RegexOptions.IgnoreCase)

        ' Lösche alle schließenden Tags, wie zum Beispiel "</a>"
        HtmlCode = Regex.Replace(HtmlCode, "</" & Tag & ">", "", RegexOptions.IgnoreCase)

        ' Ersetze die Zeilentrennzeichen wieder
        HtmlCode = ReplaceAll(HtmlCode, Platzhalter, vbNewLine)

        Return HtmlCode

    End Function
#End Region

#Region "Zahlenkonvertierung"

    ''' <summary>
    ''' Konvertierung von Zahlen z. B für die Ausgabe einer Dateigröße oder einer Währung
    ''' </summary>
    ''' <param name="Zahl">Zu konvertierende Zahl</param>
    ''' <param name="DezimalStellen">0-5 Stellen padding</param>
    ''' <param name="ReturnBytes">Ausgabe als Dateigröße (Byte, kB, MB, GB, TB). Vorlage: 1.000.000,123 MB</param>
    ''' <param name="ReturnWährung">Ausgabe als Währung. Vorlage: 1.000.000,12</param>
    ''' <param name="Währungszeichen">Währungszeichen. Vorlage: €</param>
    Public Shared Function CNumber(ByVal Zahl As Double, _
                            Optional ByVal DezimalStellen As Integer = 0, _
                            Optional ByVal ReturnBytes As Boolean = False, _
                            Optional ByVal ReturnWährung As Boolean = False, _
                            Optional ByVal Währungszeichen As String = "€") As String
        Dim StellenAnzahl As String = "#,##0"

        Select Case True
            Case ReturnWährung
                StellenAnzahl = StellenAnzahl & ".00"
            Case Zahl <> 0 And DezimalStellen > 0
                StellenAnzahl = StellenAnzahl & "."
                For i = 1 To DezimalStellen
                    StellenAnzahl = StellenAnzahl & "0"
                Next
        End Select

        If ReturnBytes Then
            Select Case Zahl
                Case Is > 1099511627776 'TB
                    Return (Format((Zahl / 1099511627776), StellenAnzahl) & " TB")
                Case Is > 1073741824 'GB
                    Return (Format((Zahl / 1073741824), StellenAnzahl) & " GB")
                Case Is > 1048576 'MB
                    Return (Format((Zahl / 1048576), StellenAnzahl) & " MB")
                Case Is > 1024 'kB
                    Return (Format((Zahl / 1024), StellenAnzahl) & " kB")
                Case Else 'Byte
                    Return (Format((Zahl), StellenAnzahl) & " Byte")
            End Select
        Else : If ReturnWährung Then
                Return (Trim(Format(Zahl, StellenAnzahl) & " " & Währungszeichen))
            Else
                Return (Format(Zahl, StellenAnzahl))
            End If
        End If

    End Function
#End Region

    Public Shared Function IstIn(ByVal Suchwort As String, ByVal SucheIn As String, Optional ByVal CaseSensitive As Boolean = False) As Boolean
        If CaseSensitive = False Then
            SucheIn = LCase(SucheIn)
            Suchwort = LCase(Suchwort)
        End If

        Return SucheIn.Contains(Suchwort)
    End Function
End Class
