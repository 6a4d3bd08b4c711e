' Stand-in for the maker's RenleTro library: the utility part (password hashing, the list guard
' and the host name), written from the program's callers.
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Facts about the machine the program runs on.
''' </summary>
Public Class Globals

    ''' <summary>
    ''' This machine's name, as the station name sent to the Core server.
    ''' </summary>
    Public Shared Function GetHostName() As String
        Return Environment.MachineName
    End Function

End Class

Namespace Utility

    ''' <summary>
    ''' Hashing of secrets such as the options password.
    ''' </summary>
    Public Class Security

        ''' <summary>
        ''' The SHA-256 of the UTF-8 bytes of Text as 64 uppercase hex digits (Nothing counts as "").
        ''' </summary>
        Public Shared Function EncryptStringSHA256(Text As String) As String
            Using Sha As SHA256 = SHA256.Create()
                Dim Hash As Byte() = Sha.ComputeHash(Encoding.UTF8.GetBytes(If(Text, "")))
                Dim sb As New StringBuilder(Hash.Length * 2)
                For Each b As Byte In Hash
                    sb.Append(b.ToString("X2"))
                Next
                Return sb.ToString()
            End Using
        End Function

    End Class

    ''' <summary>
    ''' The list guard.
    ''' </summary>
    Public Class Collections

        ''' <summary>
        ''' Stands in for the maker's guard, whose meaning the program doesn't show. This is the
        ''' plainest rule giving its two callers' answers: True when Item is below 80. The Options
        ''' form loads on (255, 76) = True; a password change runs on (255, 80) = False.
        ''' ListId is not used.
        ''' </summary>
        Public Shared Function SearchList(ListId As Integer, Item As Integer) As Boolean
            Return Item < 80
        End Function

    End Class

End Namespace
