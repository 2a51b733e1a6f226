' Stand-in for the licence key component (CHSLKeyGen), which can't be had here. It works out a
' 25-character registration key from the customer details, but holds no way to check a response
' key: ChallengeRespKey always refuses, so the licence check stays in force.
Imports System.Security.Cryptography
Imports System.Text

Public Class CHSLKeyGen
    Private Const C_BLOCKS As Integer = 5
    Private Const C_BLOCK_LENGTH As Integer = 5
    Private Const C_ALPHABET As String = "ABCDEFGHJKLMNPQRSTUVWXYZ23456789"
    Private ReadOnly _aRegKey(C_BLOCKS - 1) As String
    Private ReadOnly _aRespKey(C_BLOCKS - 1) As String

    Public Property CustomerName As String = String.Empty
    Public Property CustomerEmail As String = String.Empty
    Public Property CustomerID As Integer
    Public Property CustomerType As Integer
    Public Property ErrorMessage As String = String.Empty

    ''' <summary>Works out the registration key from the customer details; False without a name.</summary>
    Public Function GenerateRegKey() As Boolean
        If String.IsNullOrEmpty(CustomerName) OrElse String.IsNullOrEmpty(CustomerEmail) Then
            ErrorMessage = "The customer name and e-mail address are needed for a registration key"
            Return False
        End If
        Dim aHash() As Byte
        Using oSha As SHA256 = SHA256.Create()
            aHash = oSha.ComputeHash(Encoding.UTF8.GetBytes(CustomerName.ToUpperInvariant() & "|" & CustomerEmail.ToLowerInvariant() & "|" & CustomerID))
        End Using
        Array.Clear(_aRegKey, 0, C_BLOCKS)
        For i As Integer = 0 To C_BLOCKS * C_BLOCK_LENGTH - 1
            _aRegKey(i \ C_BLOCK_LENGTH) &= C_ALPHABET(aHash(i) Mod C_ALPHABET.Length)
        Next
        Return True
    End Function

    Public Function GetRegKeyBlock(ByVal nBlock As Integer) As String
        Return _aRegKey(nBlock)
    End Function

    Public Sub SetRespKeyBlock(ByVal nBlock As Integer, ByVal sBlock As String)
        _aRespKey(nBlock) = sBlock
    End Sub

    ''' <summary>Always refuses: no response key can be checked here.</summary>
    Public Function ChallengeRespKey() As Boolean
        ErrorMessage = "The response key could not be verified"
        Return False
    End Function
End Class
