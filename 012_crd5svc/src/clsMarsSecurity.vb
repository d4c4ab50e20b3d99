Option Strict Off
Option Explicit On

Imports System.IO
Imports System.IO.IsolatedStorage
Imports System.Security.Cryptography

Public Class clsMarsSecurity

    Declare Function LogonUserA Lib "advapi32.dll" (ByVal lpszUsername As String, _
            ByVal lpszDomain As String, ByVal lpszPassword As String, _
            ByVal dwLogonType As Integer, ByVal dwLogonProvider As Integer, _
            ByRef phToken As IntPtr) As Integer

    Declare Function CloseHandle Lib "kernel32.dll" (ByVal hObject As IntPtr) As Boolean

    Const LOGON32_LOGON_INTERACTIVE As Long = 2
    Const LOGON32_LOGON_NETWORK As Long = 3

    Const LOGON32_PROVIDER_DEFAULT As Long = 0
    Const LOGON32_PROVIDER_WINNT50 As Long = 3
    Const LOGON32_PROVIDER_WINNT40 As Long = 2
    Const LOGON32_PROVIDER_WINNT35 As Long = 1

    ' The key and IV the editor's options write the MAPI password with
    Private key() As Byte = System.Text.Encoding.ASCII.GetBytes("REPLACE_WITH_24_BYTE_KEY")
    Private iv() As Byte = System.Text.Encoding.ASCII.GetBytes("IV_8BYTE")

    Public Function _VerifyLogin(ByVal sUser As String, ByVal sPassword As String, ByVal sDomain As String) As Boolean

        Dim lngReturn As Long
        Dim tokenHandle As IntPtr = IntPtr.Zero

        lngReturn = LogonUserA(sUser, sDomain, _
            sPassword, LOGON32_LOGON_INTERACTIVE, LOGON32_PROVIDER_DEFAULT, _
            tokenHandle)

        If tokenHandle <> IntPtr.Zero Then CloseHandle(tokenHandle)

        If lngReturn = 0 Then
            Return False
        Else
            Return True
        End If

    End Function

    Public Function _Encrypt(ByVal plainText As String) As Byte()

        ' Create a new TripleDES service provider
        Dim tdesProvider As New TripleDESCryptoServiceProvider

        ' Convert the plain string to a byte array
        Dim byteInput() As Byte = _
            (New System.Text.UTF8Encoding).GetBytes(plainText)

        ' Create the stream
        Dim ms As New IO.MemoryStream

        ' Create the encoder to write to the stream
        Dim encStream As New CryptoStream(ms, _
            tdesProvider.CreateEncryptor(key, iv), _
            System.Security.Cryptography.CryptoStreamMode.Write)

        ' Use the crypto stream to write the byte input to the stream
        encStream.Write(byteInput, 0, byteInput.Length)
        encStream.FlushFinalBlock()

        ' Get the encrypted byte array from the memory stream
        ms.Position = 0

        Dim result(CInt(ms.Length - 1)) As Byte
        ms.Read(result, 0, CInt(ms.Length))

        ' Close the stream
        encStream.Close()

        ' Return the encrypted byte array
        Return result

    End Function

    Public Function _Decrypt(ByVal inputInBytes() As Byte) As String

        ' Create a new TripleDES service provider
        Dim tdesProvider As New TripleDESCryptoServiceProvider

        ' Read encrypted value into stream
        Dim ms As New MemoryStream
        Dim decStream As New CryptoStream(ms, _
            tdesProvider.CreateDecryptor(key, iv), _
            CryptoStreamMode.Write)

        ' Write value to the encryption stream
        decStream.Write(inputInBytes, 0, inputInBytes.Length)
        decStream.FlushFinalBlock()

        ' Read encryption stream into byte array
        ms.Position = 0
        Dim result(CInt(ms.Length - 1)) As Byte
        ms.Read(result, 0, CInt(ms.Length))

        ' Close the encryption stream
        decStream.Close()

        ' Return a string from the encrytion stream
        Dim UTF8 As New System.Text.UTF8Encoding()
        Return UTF8.GetString(result)

    End Function

    Function iEnc(ByVal PlainText As String, ByVal WatchWord As String) As Object

        Dim lngWW As Long
        Dim lngPT As Long
        Dim I As Integer

        'create the variable that will hold the encrypted
        'string in number form
        lngWW = 0

        'add the values of the characters in the watchword
        'to give a single value to multiply the string
        ' against
        For I = 1 To Len(WatchWord)
            lngWW = lngWW + Asc(Mid(WatchWord, I, 1))
        Next I

        'now multiply the values of the plain text by the
        'watchword to create the encrypted string in number form
        For I = 1 To Len(PlainText)
            lngPT = lngPT + (Asc(Mid(PlainText, I, 1)) * lngWW)
        Next I

        iEnc = lngPT

    End Function

    Public Function _CheckLicense(ByVal sLicense As String, ByVal sCompany As String, ByVal sUser As String) As Boolean
        Dim arrLicense(2) As String
        Dim licenseKey As String
        arrLicense(0) = iEnc(sUser & sCompany, "WATCHWORD_PLACEHOLDER_1")
        arrLicense(1) = iEnc(sUser & "SALT_PLACEHOLDER" & sCompany, "WATCHWORD_PLACEHOLDER_2")
        arrLicense(2) = iEnc(sUser & sCompany, "WATCHWORD_PLACEHOLDER_3")

        licenseKey = arrLicense(0) & "-" & arrLicense(1) & "-" & arrLicense(2)

        If licenseKey = sLicense Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Function _CreateLicense(ByVal sCompany As String, ByVal sUser As String) As String
        Dim arrLicense(2) As String
        Dim licenseKey As String
        arrLicense(0) = iEnc(sUser & sCompany, "WATCHWORD_PLACEHOLDER_1")
        arrLicense(1) = iEnc(sUser & "SALT_PLACEHOLDER" & sCompany, "WATCHWORD_PLACEHOLDER_2")
        arrLicense(2) = iEnc(sUser & sCompany, "WATCHWORD_PLACEHOLDER_3")

        licenseKey = arrLicense(0) & "-" & arrLicense(1) & "-" & arrLicense(2)

        Return licenseKey
    End Function
End Class
