Imports System.IO
Imports Database
Imports Xunit

' Database.Datenbank's own functions on a project database made from the template.
<Collection("Datenbank")>
Public Class DatabaseTests

    ''' <summary>
    ''' xUnit builds a new instance for each Fact, so these fields and the constructor run again
    ''' before every test.
    ''' </summary>
    Private ReadOnly Ordner As String = NeuerOrdner("datenbank")
    Private ReadOnly Db As String = Path.Combine(Ordner, "Projekt.mdb")

    Public Sub New()
        ' The template database is copied next to the test, so each test works on its own copy and
        ' never changes the template.
        File.Copy(Path.Combine(InstallOrdner, "..", "006_FileLogger", "src", "ressource.mdb"), Db)
        Datenbank.DataSource = Db
        Assert.True(Datenbank.DBO())
        Ausfuehren("INSERT INTO Quelldateien ( profil_id, quelldatei_ordner, quelldatei_name, quelldatei_datum, quelldatei_länge, zieldatei_ordner, zieldatei_name ) " &
                   "SELECT 1, 'C:\Bilder\', 'Äpfel.jpg', '2020-01-01 10:00:00', 100, 'D:\Bilder\', 'Äpfel.jpg'")
    End Sub

    Private Sub Ausfuehren(Sql As String)
        ' The SQL is passed as the assertion message, so a failing statement names itself in the
        ' test output.
        Assert.True(Datenbank.DBE(Sql, False, False), Sql)
    End Sub

    <Fact>
    Public Sub TabellenFelderAusGetSchema()
        ' DBW.vb:222: the fields of one table, in table order, without the ignored ones.
        Dim Felder = Datenbank.HoleTabellenFelder(Db, "_projekt")
        Assert.Equal({"letztesProfil", "GUID"}, Felder.Cast(Of String)().ToArray())
        ' A second call that passes one more argument is expected to yield only profil_id for
        ' PofilePool.
        Assert.Equal({"profil_id"}, Datenbank.HoleTabellenFelder(Db, "PofilePool", "x").Cast(Of String)().ToArray())
    End Sub

    <Fact>
    Public Sub DropTableNachOffenemLeser()
        ' FCopy.vb:957-968: a reader left mid-way must not lock tmp.
        Ausfuehren("SELECT Quelldateien.quelldatei_ordner AS ordner INTO tmp FROM Quelldateien")
        Ausfuehren("INSERT INTO tmp (ordner) SELECT 'x'")
        Assert.True(Datenbank.DSO("SELECT * FROM tmp", False))
        ' Read moves onto the first row and leaves the reader open, so DropTable below runs while
        ' a reader on tmp is still mid-way.
        Assert.True(Datenbank.Ds.Read())
        Assert.True(Datenbank.DropTable("tmp"))
        ' The SELECT must fail, which proves that tmp was really dropped and not just reported as
        ' dropped.
        Assert.False(Datenbank.DBE("SELECT * FROM tmp", False, False))
    End Sub

    <Fact>
    Public Sub KomprimierenUndReparierenLassenArbeitsfaehigeDatenbank()
        Datenbank.DBC()
        Assert.True(Datenbank.DBCompact(Db, False, False, False))
        ' DBRepair ends with a message box: it is closed as a user would.
        Dim Schliesser As New Timer With {.Interval = 200}
        AddHandler Schliesser.Tick, Sub()
                                        ' ToArray copies the list first, because closing a form
                                        ' changes OpenForms while it is being enumerated.
                                        For Each F In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToArray()
                                            F.Close()
                                        Next
                                    End Sub
        Schliesser.Start()
        Assert.True(Datenbank.DBRepair(Db))
        ' The timer is stopped so that it cannot close a modal form shown by a later test.
        Schliesser.Stop()
        Assert.False(File.Exists(Db & ".tmp"))
        Assert.Equal(1L, Datenbank.DSCount("Quelldateien", "quelldatei_name = 'äpfel.jpg'"))
        ' The DELETE is asserted to succeed, showing that the repaired database still accepts
        ' writes.
        Ausfuehren("DELETE * FROM Quelldateien")
    End Sub

End Class
