' Checks and protects credentials. _VerifyLogin asks Windows, through LogonUserA, whether a user,
' domain and password can log on. _Encrypt and _Decrypt turn text into Triple DES bytes and back
' using the key and iv fields, and _ValidatePassword compares a typed password with the one stored
' for the user in CRDUsers. iEnc reduces text to a number, and _CreateLicense and _CheckLicense
' build the same three-part key from it, so a key made by one is accepted by the other for the
' same user and company. _EncryptDBValuesOnce rewrites stored report passwords through
' _EncryptDBValue and then sets the IProtect registry value so later calls skip the work.
Imports System.Runtime.InteropServices

Public Class clsMarsSecurity
    ''' <summary>
    ''' Key and IV shared by _Encrypt and _Decrypt; bytes encrypted with one pair only decrypt with
    ''' the same pair, so changing either makes earlier output unreadable, and Triple DES itself
    ''' takes only a 16- or 24-byte key and an 8-byte IV.
    ''' </summary>
    Private key() As Byte = System.Text.Encoding.ASCII.GetBytes("REPLACE_WITH_24_BYTE_KEY")
    Private iv() As Byte = System.Text.Encoding.ASCII.GetBytes("IV_8BYTE")
    Private Const LOGON32_LOGON_INTERACTIVE As Long = 2
    Private Const LOGON32_LOGON_NETWORK As Long = 3

    Private Const LOGON32_PROVIDER_DEFAULT As Long = 0
    Private Const LOGON32_PROVIDER_WINNT50 As Long = 3
    Private Const LOGON32_PROVIDER_WINNT40 As Long = 2
    Private Const LOGON32_PROVIDER_WINNT35 As Long = 1
    Dim oUI As New clsMarsUI

    Declare Function LogonUserA Lib "advapi32.dll" (ByVal lpszUsername As [String], _
ByVal lpszDomain As [String], ByVal lpszPassword As [String], _
ByVal dwLogonType As Integer, ByVal dwLogonProvider As Integer, _
ByRef phToken As IntPtr) As Integer

    Declare Function CloseHandle Lib "kernel32.dll" (ByVal hObject As IntPtr) As Boolean

    ''' <summary>
    ''' Returns True when LogonUserA gives a nonzero result, meaning Windows accepted the
    ''' credentials for an interactive logon with the default provider; the domain is the API's
    ''' second argument although it is this method's third parameter.
    ''' </summary>
    Public Function _VerifyLogin(ByVal sUser As String, ByVal sPassword As String, ByVal sDomain As String) As Boolean
        Dim returnValue As Long
        Dim tokenHandle As New IntPtr(0)

        returnValue = LogonUserA(sUser, sDomain, sPassword, _
            LOGON32_LOGON_INTERACTIVE, LOGON32_PROVIDER_DEFAULT, _
            tokenHandle)


        If returnValue = 0 Then
            Return False
        Else
            ' The token only proves the logon worked, so it is closed at once rather than leaking
            ' the handle.
            CloseHandle(tokenHandle)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Encodes the text as UTF-8 and writes it through a Triple DES encryptor into a memory stream;
    ''' with the provider's default CBC mode and PKCS7 padding the output is whole 8-byte blocks,
    ''' e.g. 5 input bytes give 8 and 8 give 16. If anything throws, the empty Catch ends the
    ''' function without a Return, so the caller gets Nothing.
    ''' </summary>
    Public Function _Encrypt(ByVal plainText As String) As Byte()
        Dim inputInBytes() As Byte
        Dim outputInBytes() As Byte

        Try

            Dim utf8Encoder As New System.Text.UTF8Encoding
            inputInBytes = utf8Encoder.GetBytes(plainText)
            Dim tdsCryptoProvider As New System.Security.Cryptography.TripleDESCryptoServiceProvider
            Dim cryptoTransform As System.Security.Cryptography.ICryptoTransform = tdsCryptoProvider.CreateEncryptor(Me.key, Me.iv)
            Dim memStream As New System.IO.MemoryStream
            Dim cryptoStream As New System.Security.Cryptography.CryptoStream(memStream, cryptoTransform, Security.Cryptography.CryptoStreamMode.Write)
            cryptoStream.Write(inputInBytes, 0, inputInBytes.Length)
            ' Writes the padded last block; without it the bytes of a final partial block would
            ' never reach memStream.
            cryptoStream.FlushFinalBlock()
            memStream.Position = 0
            ReDim outputInBytes(CType(memStream.Length - 1, Integer))
            memStream.Read(outputInBytes, 0, CType(memStream.Length, Integer))
            ' Closed only after the bytes are copied out, because closing the CryptoStream also
            ' closes memStream.
            cryptoStream.Close()
            Return outputInBytes

        Catch

        End Try


    End Function

    ''' <summary>
    ''' Reverses _Encrypt with the same key and IV and decodes the result as UTF-8; FlushFinalBlock
    ''' checks and strips the padding, so a wrong key, damaged bytes or a null array throw and
    ''' String.Empty is returned instead.
    ''' </summary>
    Public Function _Decrypt(ByVal inputInBytes() As Byte) As String
        Dim outputInBytes() As Byte

        Try

            Dim utf8Encoder As New System.Text.UTF8Encoding
            Dim tdsCryptoProvider As New System.Security.Cryptography.TripleDESCryptoServiceProvider
            Dim cryptoTransform As System.Security.Cryptography.ICryptoTransform = tdsCryptoProvider.CreateDecryptor(Me.key, Me.iv)
            Dim memStream As New System.IO.MemoryStream
            Dim cryptoStream As New System.Security.Cryptography.CryptoStream(memStream, cryptoTransform, Security.Cryptography.CryptoStreamMode.Write)
            cryptoStream.Write(inputInBytes, 0, inputInBytes.Length)
            cryptoStream.FlushFinalBlock()
            memStream.Position = 0
            ReDim outputInBytes(CType(memStream.Length - 1, Integer))
            memStream.Read(outputInBytes, 0, CType(memStream.Length, Integer))
            cryptoStream.Close()
            Dim utf8Decoder As New System.Text.UTF8Encoding
            Return utf8Decoder.GetString(outputInBytes)
        Catch

            Return String.Empty
        End Try

    End Function

    ''' <summary>
    ''' Reads Password and UserRole for the user, decrypts the password with Decrypt (not this
    ''' class's _Decrypt) and a fixed second argument, and compares it with sPassword; only on a
    ''' match does gRole take the role, and an unknown user gives False.
    ''' </summary>
    Public Function _ValidatePassword(ByVal sUserID As String, ByVal sPassword As String) As Boolean
        Dim oData As New clsMarsData
        Dim oRs As ADODB.Recordset
        Dim oSec As New clsMarsSecurity
        Dim SQL As String
        Dim sTemp As String

        SQL = "SELECT Password, UserRole FROM CRDUsers WHERE UserID = '" & SQLPrepare(sUserID) & "'"

        oRs = oData._GetData(SQL)

        If Not oRs Is Nothing AndAlso oRs.EOF = False Then
            sTemp = Decrypt(IsNull(oRs(0).Value, ""), "qwer][po")

            If sTemp = sPassword Then
                gRole = oRs(1).Value
                oRs.Close()
                Return True
            Else
                oRs.Close()
                Return False
            End If
        Else
            If Not oRs Is Nothing Then oRs.Close()
            Return False
        End If

    End Function

    ''' <summary>
    ''' Returns the sum of PlainText's character codes times the sum of WatchWord's codes, e.g. "AB"
    ''' (65+66=131) with "a" (97) gives 12707; reordered text such as "BA" gives the same number and
    ''' empty text gives 0. With no declared return type, the Long comes back as an Object.
    ''' </summary>
    Public Function iEnc(ByVal PlainText As String, ByVal WatchWord As String)
        Dim i As Integer
        Dim I1 As Long
        Dim I2 As Long
        For i = 1 To Len(WatchWord)
            I2 = I2 + Asc(Mid(WatchWord, i, 1))
        Next i
        For i = 1 To Len(PlainText)
            I1 = I1 + Asc(Mid(PlainText, i, 1)) * I2
        Next i
        iEnc = I1

    End Function

    ''' <summary>
    ''' Rebuilds the key exactly as _CreateLicense does and compares the strings, so the two methods
    ''' must change together.
    ''' </summary>
    Public Function _CheckLicense(ByVal sLicense As String, ByVal sCompany As String, ByVal sUser As String) As Boolean
        Dim compKey As String
        Dim Req(2) As String

        Req(0) = iEnc(sUser & sCompany, "LICENSE_SALT_1")
        Req(1) = iEnc(sUser & "LICENSE_SALT_2" & sCompany, "LICENSE_SALT_3")
        Req(2) = iEnc(sUser & sCompany, "LICENSE_SALT_4")

        compKey = Req(0) & "-" & Req(1) & "-" & Req(2)

        If compKey = sLicense Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Function _CreateLicense(ByVal sCompany As String, ByVal sUser As String) As String
        Dim compKey As String
        Dim Req(2) As String

        Req(0) = iEnc(sUser & sCompany, "LICENSE_SALT_1")
        Req(1) = iEnc(sUser & "LICENSE_SALT_2" & sCompany, "LICENSE_SALT_3")
        Req(2) = iEnc(sUser & sCompany, "LICENSE_SALT_4")

        compKey = Req(0) & "-" & Req(1) & "-" & Req(2)

        Return compKey
    End Function

    ''' <summary>
    ''' While IProtect (default 0) is unset, encrypts the password columns of four tables row by row
    ''' and writes the flag only after the last table; rptID keeps the last id read across all
    ''' tables, which the Catch uses to tell whether any row was reached.
    ''' </summary>
    Public Sub _EncryptDBValuesOnce()
        'this routine encrypts the passwords/usernames in the db that need encryption just once
        Dim rptID As Integer

        Try
            Dim IsDone As Boolean = oUI._ReadRegistry(Microsoft.Win32.Registry.LocalMachine, sKey, "IProtect", 0)

            If IsDone = False Then

                Dim oData As New clsMarsData
                Dim SQL As String
                Dim oRs As ADODB.Recordset

                'start with reports
                oRs = oData._GetData("SELECT * FROM ReportAttr")

                Do While oRs.EOF = False

                    rptID = oRs("reportid").Value

                    SQL = "UPDATE ReportAttr SET RptPassword ='" & SQLPrepare(_EncryptDBValue(IsNull(oRs("rptpassword").Value, ""))) & "' WHERE ReportID =" & rptID

                    oData._WriteData(SQL)

                    oRs.MoveNext()
                Loop

                oRs.Close()

                'and now for the sub reports
                oRs = oData._GetData("SELECT * FROM SubReportLogin")

                Do While oRs.EOF = False

                    rptID = oRs("subloginid").Value

                    SQL = "UPDATE SubReportLogin SET RptPassword ='" & SQLPrepare(_EncryptDBValue(IsNull(oRs("rptpassword").Value, ""))) & "' WHERE SubLoginID =" & rptID

                    oData._WriteData(SQL)

                    oRs.MoveNext()
                Loop

                oRs.Close()

                'now for the report options
                oRs = oData._GetData("SELECT * FROM ReportOptions")

                Do While oRs.EOF = False

                    rptID = oRs("optionid").Value

                    Dim sPDF As String = IsNull(oRs("pdfpassword").Value, "")
                    Dim sUser As String = IsNull(oRs("userpassword").Value, "")

                    ' Both password columns of a row go into one UPDATE, so they are written
                    ' together.
                    SQL = "UPDATE ReportOptions SET PDFPassword='" & SQLPrepare(_EncryptDBValue(sPDF)) & _
                    "', UserPassword ='" & SQLPrepare(_EncryptDBValue(sUser)) & _
                    "' WHERE OptionID =" & rptID

                    oData._WriteData(SQL)

                    oRs.MoveNext()
                Loop

                oRs.Close()

                'now for the package options
                oRs = oData._GetData("SELECT * FROM PackageOptions")

                Do While oRs.EOF = False

                    rptID = oRs("optionid").Value

                    Dim sPDF As String = IsNull(oRs("pdfpassword").Value, "")
                    Dim sUser As String = IsNull(oRs("userpassword").Value, "")

                    SQL = "UPDATE PackageOptions SET PDFPassword='" & SQLPrepare(_EncryptDBValue(sPDF)) & _
                    "', UserPassword ='" & SQLPrepare(_EncryptDBValue(sUser)) & _
                    "' WHERE OptionID =" & rptID

                    oData._WriteData(SQL)

                    oRs.MoveNext()
                Loop

                oRs.Close()

                oUI._SaveRegistry(Microsoft.Win32.Registry.LocalMachine, sKey, "IProtect", 1)
            End If
        Catch
            ' Once a row has been read, the rows written before the error are encrypted already;
            ' without the flag the next start would encrypt them a second time.
            If rptID <> 0 Then oUI._SaveRegistry(Microsoft.Win32.Registry.LocalMachine, sKey, "IProtect", 1)
        End Try

    End Sub
End Class
