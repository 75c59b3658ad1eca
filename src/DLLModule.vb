''' <summary>
''' Values the hospital's main program sets before it opens the form, and the date range that
''' Show saves for the next opening and for the register's heading.
''' </summary>
Public Module DLLModule
    Public sMenudesc As String
    Public sCompName As String
    Public sUserId As String
    Public sAccess As String
    Public sFormpara As String

    ' Both start at today's date: a DateTimePicker refuses Date's default.
    Public mdatefm As Date = Today
    Public mdateto As Date = Today

    ' The date format that the appointment query writes, as MariaDB reads a date.
    Public sDtQuery As String = "yyyy-MM-dd"
End Module
