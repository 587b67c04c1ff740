''' <summary>
''' Holds program-wide public fields: account details, one string, and an enum of console message
''' kinds.
''' </summary>
Module GlobalDeclorations


    Public Account_type As String
    Public Account_Traffic As String
    Public Account_date As String
    Public Account_username As String


    Public CCSON As String
    Public Enum ConsoleType
        normal
        errors
    End Enum

End Module
