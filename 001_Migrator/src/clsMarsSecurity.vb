' Provides security helpers: a Windows credential check through LogonUserA, Triple DES encryption
' and decryption of strings with the class's fixed key and IV, and a numeric license string built
' from user and company names. _Encrypt and _Decrypt are inverses sharing the key and iv fields,
' so their bytes only round-trip under the same pair. _CreateLicense and _CheckLicense derive the
' same three checksums through iEnc, so a created license passes the check only for the exact same
' user and company.
Option Strict Off
Option Explicit On
Imports System
Imports ADODB
Imports System.IO
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Imports System.Drawing.Printing

Public Class clsMarsSecurity
    ' The key and IV crd5 reads the mail passwords with
    Dim key() As Byte = System.Text.Encoding.ASCII.GetBytes("REPLACE_WITH_24_BYTE_KEY")
    Dim iv() As Byte = System.Text.Encoding.ASCII.GetBytes("IV_8BYTE")

    Public Declare Function LogonUserA Lib "advapi32.dll" (ByVal lpszUsername _
  As String, ByVal lpszDomain As String, ByVal lpszPassword As String, _
  ByVal dwLogonType As Integer, ByVal dwLogonProvider As Integer, _
  ByRef phToken As IntPtr) As Integer

    Private Declare Function CloseHandle Lib "kernel32.dll" (ByVal hObject As IntPtr) As Boolean

    Private Const LOGON32_LOGON_INTERACTIVE As Long = 2
    Private Const LOGON32_LOGON_NETWORK As Long = 3

    Private Const LOGON32_PROVIDER_DEFAULT As Long = 0
    Private Const LOGON32_PROVIDER_WINNT50 As Long = 3
    Private Const LOGON32_PROVIDER_WINNT40 As Long = 2
    Private Const LOGON32_PROVIDER_WINNT35 As Long = 1


    ''' <summary>
    ''' Performs an interactive logon with the default provider and keeps only the success flag; the
    ''' token is closed at once, so no logon session outlives the call.
    ''' </summary>
    Public Function _VerifyLogin(ByVal sUser As String, ByVal sPassword As String, ByVal sDomain As String) As Boolean
        Dim logonOK As Long
        Dim tokenHandle As IntPtr = IntPtr.Zero

        logonOK = LogonUserA(sUser, sDomain, sPassword, LOGON32_LOGON_INTERACTIVE, _
            LOGON32_PROVIDER_DEFAULT, tokenHandle)


        ' The handle is closed before the result is examined so it is freed on both the success
        ' and failure paths.
        If tokenHandle <> IntPtr.Zero Then CloseHandle(tokenHandle)
        ' LogonUserA returns zero on failure and nonzero on success.
        If logonOK = 0 Then Return False
        Return True
    End Function

    Public Function _Encrypt(ByVal plainText As String) As Byte()
        Dim sa As New Security.Cryptography.TripleDESCryptoServiceProvider
        Dim ms As New System.IO.MemoryStream
        Dim cs As Security.Cryptography.CryptoStream
        Dim keys = sa.CreateEncryptor(key, iv)
        Dim myUTF8Encoding As New System.Text.UTF8Encoding
        Dim plainTextInBytes As Byte() =
            myUTF8Encoding.GetBytes(plainText)

        cs = New Security.Cryptography.CryptoStream(ms, keys, Security.Cryptography.CryptoStreamMode.Write)


        cs.Write(plainTextInBytes, 0, plainTextInBytes.Length)
        ' FlushFinalBlock pads the last block, so the output is always a whole number of 8-byte
        ' blocks: 5 UTF-8 bytes give 8, and 8 bytes give 16.
        cs.FlushFinalBlock()
        ms.Position = 0

        ' VB array bounds are inclusive, hence Length - 1 for a buffer of exactly Length bytes.
        Dim inputInBytes(CInt(ms.Length - 1)) As Byte
        ms.Read(inputInBytes, 0, CInt(ms.Length))

        cs.Close()
        Return inputInBytes
    End Function


    Public Function _Decrypt(ByVal inputInBytes() As Byte) As String
        Dim sa As New Security.Cryptography.TripleDESCryptoServiceProvider
        Dim ms As New System.IO.MemoryStream
        Dim cs As Security.Cryptography.CryptoStream = Nothing
        Dim keys = sa.CreateDecryptor(key, iv)
        Dim myUTF8Encoding As New System.Text.UTF8Encoding
        cs = New Security.Cryptography.CryptoStream(ms, keys, Security.Cryptography.CryptoStreamMode.Write)

        cs.Write(inputInBytes, 0, inputInBytes.Length)
        ' Padding is removed here; bytes not produced under this key and IV fail at this point
        ' with a cryptographic exception.
        cs.FlushFinalBlock()
        ms.Position = 0
        ' For an empty plaintext, Length - 1 is -1 and the array is empty.
        Dim outputInBytes(CInt(ms.Length - 1)) As Byte
        ms.Read(outputInBytes, 0, CInt(ms.Length))
        cs.Close()
        Dim oUTF As New System.Text.UTF8Encoding
        Return oUTF.GetString(outputInBytes)
    End Function

    ''' <summary>
    ''' Sums the character codes of WatchWord, then adds each PlainText code multiplied by that sum,
    ''' returning the Long as Object. Example: WatchWord "ab" gives 97+98=195, and PlainText "A"
    ''' gives 65*195=12675.
    ''' </summary>
    Public Function iEnc(ByVal PlainText As String, ByVal WatchWord As String)
        Dim i As Integer
        Dim PlainSum As Long
        Dim WWSum As Long
        For i = 1 To Len(WatchWord)
            WWSum = WWSum + Asc(Mid(WatchWord, i, 1))
        Next

        For i = 1 To Len(PlainText)
            PlainSum = PlainSum + Asc(Mid(PlainText, i, 1)) * WWSum
        Next
        Return PlainSum
    End Function

    Public Function _CheckLicense(ByVal sLicense As String, ByVal sCompany As String, ByVal sUser As String) As Boolean
        Dim License As String = Nothing

        Dim s(2) As String
        ' Each checksum becomes its decimal digits on assignment to String; the second part
        ' inserts a fixed word between the names, and the other two differ by watch word.
        s(0) = iEnc(sUser + sCompany, "ravendale")
        s(1) = iEnc(sUser + "blantyre" + sCompany, "pimbo")
        s(2) = iEnc(sUser + sCompany, "sorela")

        License = String.Concat(s(0), "-", s(1), "-", s(2))

        ' The comparison is exact and case-sensitive, so the hyphens and every digit must match.
        If License = sLicense Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function _CreateLicense(ByVal sCompany As String, ByVal sUser As String) As String
        Dim License As String

        Dim s(2) As String
        s(0) = iEnc(sUser + sCompany, "ravendale")
        s(1) = iEnc(sUser + "blantyre" + sCompany, "pimbo")
        s(2) = iEnc(sUser + sCompany, "sorela")

        ' Produces the same digits-digits-digits layout that _CheckLicense rebuilds and compares
        ' against.
        License = String.Concat(s(0), "-", s(1), "-", s(2))

        Return License
    End Function
End Class
