Public Class ucPGP
    Inherits System.Windows.Forms.UserControl

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' One clsMarsData instance serves the insert in _AddKey and the lookup in _EncryptFile, and
    ''' supplies the generated IDs both use.
    ''' </summary>
    Dim oData As New clsMarsData

    ''' <summary>
    ''' Stores one PGPAttr row tying the chosen key folder and user ID to a destination, 99999 when
    ''' none is given. Returns True only when _WriteData reports success, otherwise the Boolean
    ''' default False.
    ''' </summary>
    Public Function _AddKey(Optional ByVal nDestinationID As Integer = 99999) As Boolean

        Dim SQL As String
        Dim Fields As String
        Dim Values As String

        Fields = "KeyUserID,KeyPassword,KeyLocation,KeySize,KeyType,DestinationID,PGPID"

        ' KeyUserID gets a fresh data ID, while password, size and type are stored empty; the text
        ' box values pass through SQLPrepare before being concatenated.
        Values = "'" & oData._CreateDataID & "','','" & _
        SQLPrepare(txtKeyLocation.Text) & "','','',"

        Values &= nDestinationID & ",'" & SQLPrepare(txtPGPUserID.Text) & "'"

        SQL = "INSERT INTO PGPAttr (" & Fields & ") VALUES (" & Values & ")"

        If oData._WriteData(SQL, True, False) = True Then
            Return True
        End If
    End Function

    Public Function _EncryptFile(ByVal sFile As String, ByVal nDestinationID As Integer) As String
        Dim oRs As ADODB.Recordset

        ' Only the first row found for the destination is used.
        oRs = oData._GetData("SELECT * FROM PGPAttr WHERE DestinationID = " & nDestinationID, ADODB.CursorTypeEnum.adOpenForwardOnly)

        Dim DestinationFile As String
        Dim KeyLocation As String

        ' The encrypted output goes beside the source, under a fresh ID with a .pgp extension.
        DestinationFile = GetDirectory(sFile) & oData._CreateDataID & ".pgp"

        Try
            If oRs.EOF = False Then
                Dim pgpID As String

                pgpID = oRs("pgpid").Value
                KeyLocation = oRs("keylocation").Value
                oRs.Close()

                PGP.LicenseKey = "YOUR_LICENSE_KEY"

                PGP.SourceFile = sFile
                PGP.DestinationFile = DestinationFile
                PGP.KeyFolder = KeyLocation
                PGP.UserID = pgpID

                Dim result As String

                result = PGP.PGPFileEncrypt

                ' The encrypted file overwrites the plain source under its name, so callers
                ' keep using the same path.
                If result = "TRUE" Then
                    IO.File.Copy(DestinationFile, sFile, True)
                    IO.File.Delete(DestinationFile)

                    If KeyLocation.EndsWith("\") = False Then KeyLocation &= "\"

                    ' E.g. a key folder C:\keys gives C:\keys\pubring.pkr;C:\keys\secring.skr.
                    Return KeyLocation & "pubring.pkr;" & KeyLocation & "secring.skr"
                Else
                    Return Nothing
                End If
            Else
                ' With no row the function ends returning Nothing.
                oRs.Close()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Sub cmdDbLoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDbLoc.Click
        Dim oForm As New FolderBrowserDialog

        With oForm
            .Description = "Please select the path to save the keys"
            .ShowNewFolderButton = True
            .ShowDialog()
            ' A new dialog starts with an empty path, so cancelling leaves the box unchanged.
            If .SelectedPath.Length = 0 Then
                Exit Sub
            End If

            txtKeyLocation.Text = .SelectedPath

            ' Adds a trailing backslash, e.g. C:\Keys becomes C:\Keys\.
            If txtKeyLocation.Text.EndsWith("\") = False Then txtKeyLocation.Text &= "\"
        End With
    End Sub

    Private Sub txtKeyLocation_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtKeyLocation.TextChanged
        ' Clears any error the provider shows beside the box once a folder is chosen.
        ep.SetError(sender, String.Empty)
    End Sub
End Class
