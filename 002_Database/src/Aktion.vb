''' <summary>
''' Values count from zero in declaration order; reordering changes their numbers.
''' </summary>
Public Enum Aktion
  Update
  Komprimieren
  Reparieren
  LiveUpdateLokal
  VersionsPrüfung
  Wiederherstellen
End Enum
