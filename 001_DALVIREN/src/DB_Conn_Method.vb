''' <summary>
''' Names two database connection modes as enum values numbered 1 and 2.
''' </summary>
Friend Enum DB_Conn_Method
    Keep_Connected = 1
    Request_Teminated = 2
End Enum
