''' <summary>
''' Lists six actions, each with a second name sharing its value, e.g. DBUpdate equals Komprimieren.
''' </summary>
Public Enum Aktion
  Update
  Komprimieren
  Reparieren
  LiveUpdateLokal
  VersionsPrüfung
  Wiederherstellen
  DBUpdate = Komprimieren
  DBReparieren = Reparieren
  LokalesLiveUpdate = LiveUpdateLokal
  LiveUpdate = Update
  VersionsCheck = VersionsPrüfung
  Datensicherung_wiederherstellen = Wiederherstellen
End Enum
