Imports System.IO
Imports System.Text
Imports Database
Imports Xunit

' The Jet SQL the programs send, through Database.Datenbank, on a project database made from the template.
<Collection("Datenbank")>
Public Class DatabaseTests

    Private ReadOnly Ordner As String = NeuerOrdner("datenbank")
    Private ReadOnly Db As String = Path.Combine(Ordner, "Projekt.mdb")

    Public Sub New()
        File.Copy(Path.Combine(InstallOrdner, "..", "006_FileLogger", "src", "ressource.mdb"), Db)
        Datenbank.DataSource = Db
        Assert.True(Datenbank.DBO())
        Ausfuehren("INSERT INTO Quelldateien ( profil_id, quelldatei_ordner, quelldatei_name, quelldatei_datum, quelldatei_länge, zieldatei_ordner, zieldatei_name ) " &
                   "SELECT 1, 'C:\Bilder\', 'Äpfel.jpg', '2020-01-01 10:00:00', 100, 'D:\Bilder\', 'Äpfel.jpg'")
    End Sub

    Private Sub Ausfuehren(Sql As String)
        Assert.True(Datenbank.DBE(Sql, False, False), Sql)
    End Sub

    Private Function Wert(Sql As String) As Object
        Assert.True(Datenbank.DSO(Sql, False), Sql)
        Assert.True(Datenbank.Ds.Read(), Sql)
        Return Datenbank.Ds(0)
    End Function

    <Fact>
    Public Sub JoinUpdateSetztBeideTabellen()
        ' StatusLesen.6.vb:71: the target's names differ in case and umlaut case, as Jet joins them.
        Ausfuehren("INSERT INTO Zieldateien (profil_id, quelldatei_ordner, quelldatei_name, zieldatei_ordner, zieldatei_name, zieldatei_datum, zieldatei_länge) " &
                   "SELECT 1, 'c:\bilder\', 'äpfel.jpg', 'd:\BILDER\', 'äPFEL.JPG', '2020-01-01 10:00:30', 120")
        Ausfuehren("UPDATE Quelldateien INNER JOIN ZielDateien ON (Quelldateien.zieldatei_name = ZielDateien.zieldatei_name) AND (Quelldateien.zieldatei_ordner = ZielDateien.zieldatei_ordner) AND (Quelldateien.profil_id = ZielDateien.profil_id) " &
                   "SET Quelldateien.zieldatei_datum = [zieldateien].[zieldatei_datum], Quelldateien.quelle_differenz = Abs(DateDiff('s',[zieldateien].[zieldatei_datum],[quelldatei_datum])), Quelldateien.aktualisiert = -1, Quelldateien.zieldatei_länge = [zieldateien].[zieldatei_länge], ZielDateien.aktualisiert = -1;")
        Assert.Equal(30L, Wert("SELECT quelle_differenz FROM Quelldateien"))
        Assert.Equal(120L, Wert("SELECT zieldatei_länge FROM Quelldateien"))
        Assert.Equal(True, Wert("SELECT aktualisiert FROM Zieldateien"))
    End Sub

    <Fact>
    Public Sub DeleteMitSternUndSpalte()
        Ausfuehren("INSERT INTO Import SELECT Quelldateien.* FROM Quelldateien;")
        Ausfuehren("UPDATE Import SET Import.aktualisiert = True")
        ' StatusLesen.7.vb:102 and Standard.vb:914
        Ausfuehren("DELETE import.aktualisiert FROM import WHERE (((import.aktualisiert)=True));")
        Ausfuehren("delete * FROM Quelldateien WHERE (((Quelldateien.synchronstatus_aktuell)=0));")
        Assert.Equal(0L, Datenbank.DSCount("Import"))
        Assert.Equal(0L, Datenbank.DSCount("Quelldateien"))
    End Sub

    <Fact>
    Public Sub SelectIntoLegtTabelleMitTypenAn()
        ' Standard.vb:1244-1247: tmp gets a date column from CDate, then the row goes.
        Datenbank.DropTable("tmp")
        Ausfuehren("SELECT 0 AS datei_id, CDate('1.1.2000') AS quelldatum, 0 AS quelldateilänge , CDate('1.1.2000') AS zieldatum, 0 AS zieldateilänge INTO tmp;")
        Assert.Equal(New Date(2000, 1, 1), Wert("SELECT quelldatum FROM tmp"))
        Ausfuehren("delete * from tmp;")
        Assert.Equal(0L, Datenbank.DSCount("tmp"))
    End Sub

    <Fact>
    Public Sub InsertSelectNachSpaltennamenAusAndererDatenbank()
        ' DBW.vb:259: the field list comes in another order than the table's, from the old database by its path.
        Dim Alt = Path.Combine(Ordner, "Alt.mdb")
        File.Copy(Db, Alt)
        Ausfuehren("delete * from Profile")
        Ausfuehren("INSERT INTO Profile SELECT profil_path, profil, gruppe, profil_id, parent_id FROM [" & Alt & "].Profile")
        Assert.Equal("1", Wert("SELECT profil_path FROM Profile WHERE profil_id = 1"))
        Assert.Equal(True, Wert("SELECT gruppe FROM Profile WHERE profil_id = 1"))
    End Sub

    <Fact>
    Public Sub TextImportNachSchemaIni()
        ' StatusLesen.7.vb:60-66: the code writes schema.ini and the CSV into <AppData>Temp, then imports it by name.
        Dim Temp = Path.Combine(Ordner, "Temp")
        Directory.CreateDirectory(Temp)
        File.WriteAllText(Path.Combine(Temp, "schema.ini"), "[QuellDateien.csv]" & vbCrLf & "ColNameHeader=True" & vbCrLf & "Format=Delimited(;)" & vbCrLf &
                          "CharacterSet=ANSI" & vbCrLf & "DateTimeFormat=dd.mm.yyyy hh:nn:ss" & vbCrLf & "Col1=profil_id Long" & vbCrLf &
                          "Col2=quelldatei_ordner Text Width 255" & vbCrLf & "Col3=quelldatei_name Text Width 255" & vbCrLf & "Col4=quelldatei_datum DateTime" & vbCrLf &
                          "Col5=quelldatei_länge Double" & vbCrLf & "Col6=zieldatei_ordner Text Width 255" & vbCrLf & "Col7=zieldatei_name Text Width 255" & vbCrLf, Encoding.Default)
        File.WriteAllText(Path.Combine(Temp, "QuellDateien.csv"), """profil_id"";""quelldatei_ordner"";""quelldatei_name"";""quelldatei_datum"";""quelldatei_länge"";""zieldatei_ordner"";""zieldatei_name""" & vbCrLf &
                          """2"";""C:\Töne\"";""Lied.mp3"";""24.12.2020 13:14:15"";""4096"";""D:\Töne\"";""Lied.mp3""" & vbCrLf & vbCrLf, Encoding.Default)
        Ausfuehren("DELETE * FROM Quelldateien;")
        Ausfuehren("INSERT INTO Quelldateien SELECT * FROM [Text;DATABASE=" & Temp & "].[QuellDateien.csv]")
        Ausfuehren("DELETE * FROM Quelldateien WHERE (((Quelldateien.quelldatei_ordner) Is Null) AND ((Quelldateien.quelldatei_name) Is Null));")
        Assert.Equal(1L, Datenbank.DSCount("Quelldateien"))
        Assert.Equal(New Date(2020, 12, 24, 13, 14, 15), Wert("SELECT quelldatei_datum, * FROM Quelldateien WHERE profil_id = 2"))
        Assert.Equal(4096L, Datenbank.Ds("quelldatei_länge"))
        ' Imported rows start unmatched (aktualisiert True): StatusLesen.7.vb:97-102 deletes the rows the join left True.
        Assert.Equal(True, Datenbank.Ds("aktualisiert"))
    End Sub

    <Fact>
    Public Sub TextVergleichOhneGrossKleinschreibungMitUmlauten()
        Assert.Equal(1L, Datenbank.DSCount("Quelldateien", "quelldatei_name = 'äPFEL.JPG' AND quelldatei_ordner Like 'c:\bil%'"))
        Assert.Equal(1L, Wert("SELECT Count(*) AS anzahl FROM Quelldateien GROUP BY quelldatei_ordner"))
    End Sub

    <Fact>
    Public Sub DateDiffInSekunden()
        ' StatusLesen.7.vb:208
        Ausfuehren("UPDATE Quelldateien SET zieldatei_datum = '2020-01-01 09:59:00'")
        Ausfuehren("UPDATE Quelldateien SET Quelldateien.quelle_ziel_differenz = DateDiff('s',[zieldatei_datum],[quelldatei_datum])")
        Assert.Equal(60L, Wert("SELECT quelle_ziel_differenz FROM Quelldateien"))
    End Sub

    <Fact>
    Public Sub LaufwerkTauschMitMidUndVerkettung()
        ' StatusLesen.2.vb:363-364
        Ausfuehren("UPDATE Profile SET quellordner = 'C:\Daten\' WHERE profil_id = 1")
        Ausfuehren("INSERT INTO PofilePool (profil_id) SELECT 1")
        Ausfuehren("UPDATE Profile INNER JOIN PofilePool ON Profile.profil_id = PofilePool.profil_id SET Profile.quellordner = 'E:' & Mid([quellordner],3) WHERE (((Left([quellordner],2))='C:'));")
        Assert.Equal(1L, Datenbank.DBEResult)
        Assert.Equal("E:\Daten\", Wert("SELECT quellordner FROM Profile WHERE profil_id = 1"))
    End Sub

    <Fact>
    Public Sub TrueIstMinusEins()
        ' ProfilForm.vb:883: CStr(Boolean) in the SQL text.
        Ausfuehren("update profile set gesperrt=0, rekursiv=" & CStr(False) & ", LockDatei=" & CStr(True) & " where profil_id=1")
        Assert.Equal(1L, Datenbank.DSCount("Profile", "LockDatei=-1 AND rekursiv=0"))
        Assert.Equal(True, Wert("select LockDatei from Profile where profil_id=1"))
    End Sub

    <Fact>
    Public Sub TabellenFelderAusGetSchema()
        ' DBW.vb:222: the fields of one table, in table order, without the ignored ones.
        Dim Felder = Datenbank.HoleTabellenFelder(Db, "_projekt")
        Assert.Equal({"letztesProfil", "GUID"}, Felder.Cast(Of String)().ToArray())
        Assert.Equal({"profil_id"}, Datenbank.HoleTabellenFelder(Db, "PofilePool", "x").Cast(Of String)().ToArray())
    End Sub

    <Fact>
    Public Sub DropTableNachOffenemLeser()
        ' FCopy.vb:957-968: a reader left mid-way must not lock tmp.
        Ausfuehren("SELECT Quelldateien.quelldatei_ordner AS ordner INTO tmp FROM Quelldateien")
        Ausfuehren("INSERT INTO tmp (ordner) SELECT 'x'")
        Assert.True(Datenbank.DSO("SELECT * FROM tmp", False))
        Assert.True(Datenbank.Ds.Read())
        Assert.True(Datenbank.DropTable("tmp"))
        Assert.False(Datenbank.DBE("SELECT * FROM tmp", False, False))
    End Sub

    <Fact>
    Public Sub KomprimierenUndReparierenLassenArbeitsfaehigeDatenbank()
        Datenbank.DBC()
        Assert.True(Datenbank.DBCompact(Db, False, False, False))
        ' DBRepair ends with a message box: it is closed as a user would.
        Dim Schliesser As New Timer With {.Interval = 200}
        AddHandler Schliesser.Tick, Sub()
                                        For Each F In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToArray()
                                            F.Close()
                                        Next
                                    End Sub
        Schliesser.Start()
        Assert.True(Datenbank.DBRepair(Db))
        Schliesser.Stop()
        Assert.False(File.Exists(Db & ".tmp"))
        Assert.Equal(1L, Datenbank.DSCount("Quelldateien", "quelldatei_name = 'äpfel.jpg'"))
        Ausfuehren("DELETE * FROM Quelldateien")
    End Sub

End Class
