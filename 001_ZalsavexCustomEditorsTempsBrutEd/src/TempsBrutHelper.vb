''' <summary>
''' Shared constants for day-based time entry: maximum day count, the no-break space used as day
''' separator, and the time mask characters.
''' </summary>
Public Class TempsBrutHelper

    Public Const cNbJoursCourseMax As Integer = 7
    Public Const cSéparateurJour As String = ChrW(&HA0)
    Public Const cMasqueSeconde As String = ","
    Public Const cMasqueHeure As String = "h"
    Public Const cMasqueMinute As String = "'"

End Class
