' Holds three strings that getStoredProcedure reads as a parameter's name, value and direction,
' writing output results back into No.
Option Strict On
Public Class clsNameNo

    Private sNo As String
    Private sName As String
    Private sNote As String

    Property No() As String
        Get         '取值
            Return sNo
        End Get
        Set(ByVal Value As String)      '賦值
            sNo = Value
        End Set
    End Property


    Property Name() As String
        Get         '取值
            Return sName
        End Get
        Set(ByVal Value As String)      '賦值
            sName = Value
        End Set
    End Property

    Property Note() As String
        Get         '取值
            Return sNote
        End Get
        Set(ByVal Value As String)      '賦值
            sNote = Value
        End Set
    End Property


    Public Sub New()

    End Sub

    ''' <summary>
    ''' Arguments map in order to No, Name, Note, not Name first.
    ''' </summary>
    Public Sub New(ByVal S1 As String, ByVal S2 As String, ByVal S3 As String)
        sNo = S1
        sName = S2
        sNote = S3
    End Sub

End Class
