''' <summary>
''' Names three database kinds as enum values numbered 1 to 3.
''' </summary>
Friend Enum DB_Type
    DB_Oracle = 1
    DB_SQLServer = 2
    DB_Acess = 3
End Enum
