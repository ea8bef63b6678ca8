Option Explicit On 

Public Class Datei

#Region " Enumerations"
    ''' <summary>
    ''' Members take the default values 0, 1 and 2 in this order; reordering them changes the stored
    ''' numbers.
    ''' </summary>
    Public Enum SystemLevel
        ''' <summary> In Systemordner nicht lesen und gegen LowLevel schützen </summary>
        No
        ''' <summary> In Systemordner capturen aber nicht darin speichern, gilt für alle Prozesse die HighLevel oder VerschiebeKlick verwenden </summary>
        Low
        ''' <summary> In Systemordner capturen und darin speichern, gilt für alle Prozesse die HighLevel verwenden </summary>
        High
    End Enum
#End Region

End Class
