Public Class clsMarsPDF

    ''' <summary>
    ''' Used only through _CreateDataID, which names the temporary and merged PDF files this class
    ''' writes.
    ''' </summary>
    Dim oData As New clsMarsData

    ''' <summary>
    ''' Writes the title, author, subject, keywords, producer and dates into sFile. It renders the
    ''' file through wPDF to a temporary file in the Output folder, copies that back over sFile and
    ''' deletes the copy. Returns True without touching the file when all five text fields are
    ''' empty, and False after logging any exception.
    ''' </summary>
    Public Function _SetPDFSummary(ByVal sTitle As String, _
    ByVal sAuthor As String, ByVal szSubject As String, _
    ByVal sKeywords As String, _
    ByVal sCreated As Date, _
    ByVal sProducer As String, ByVal sFile As String) As Boolean

        Dim oPDF As wPDF.PDFControl
        Dim code As UInt32

        Try

            ' Both PDF dates take their day from sCreated and their time of day from the moment of
            ' the call.
            oPDF = New wPDF.PDFControl

10:         code = Convert.ToUInt32(19937094)

20:         oPDF.SetLicense("SelreTor Software Ltd", "YOUR_WPDF_LICENSE_KEY", _
                            code)

21:         If sAuthor.Length = 0 And sKeywords.Length = 0 And sProducer.Length = 0 And _
            szSubject.Length = 0 And sTitle.Length = 0 Then

                oPDF.Dispose()
22:             Return True
            End If

30:         oPDF.InfoAuthor = sAuthor

40:         oPDF.InfoKeywords = sKeywords

50:         oPDF.InfoProducer = sProducer

60:         oPDF.InfoSubject = szSubject

70:         oPDF.InfoTitle = sTitle

80:         oPDF.InfoDate = CDate(ConDate(sCreated) & " " & ConTime(Now))

90:         oPDF.InfoModDate = CDate(ConDate(sCreated) & " " & ConTime(Now))

100:        oPDF.InputFileMode = wPDF.eInputFileMode.eInputFileMode_NewFile

110:        oPDF.InputFileName = sFile

120:        Dim sOut As String = sAppPath & "Output\{" & _
            oData._CreateDataID & "}.pdf"

130:        oPDF.BeginDoc(sOut)

140:        oPDF.EndDoc()

150:        oPDF.Dispose()

160:        oPDF = Nothing

170:        System.IO.File.Copy(sOut, sFile, True)

180:        System.IO.File.Delete(sOut)

            SaveTextToFile(Date.Now & ": " & "PDF Properties set successfully!", _
            sAppPath & "pdf.log", "", True)

190:        Return True

        Catch errs As Exception
            ' Erl() adds the most recent statement label reached, so the log shows which step
            ' failed.
            SaveTextToFile(Date.Now & ": " & errs.Message & " @ " & _
            Erl(), sAppPath & "pdf.log", "", True)
            If Not oPDF Is Nothing Then oPDF.Dispose()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Merges the files in array order by folding: the first two are merged, then each later file
    ''' is appended to the running result, and every step writes a new temporary file. A one-element
    ''' array returns its only path with nothing moved.
    ''' </summary>
    Public Function _MergePDF(ByVal sFiles() As String, ByVal sOutput As String) As String
        Dim X As Integer = 0

        If sFiles.GetUpperBound(0) = 0 Then
            Return sFiles(0)
        End If

        ' For files A, B and C, merging A and B gives temporary T1, merging T1 and C gives T2, and
        ' T2 is then moved to Output\sOutput.
        Dim sFinal As String = _MergeFiles(sFiles(0), sFiles(1))
        Dim sOutFile As String
        Dim sPath As String

        If sFiles.GetUpperBound(0) > 1 Then
            For X = 2 To sFiles.GetUpperBound(0)
                Dim sPrev As String = sFinal
                sFinal = _MergeFiles(sFinal, sFiles(X))
                System.IO.File.Delete(sPrev)
            Next
        End If

        sOutFile = ExtractFileName(sFinal)

        sPath = sFinal.Replace(sOutFile, "")

        ' File.Move does not overwrite, so an existing target makes the first attempt throw. The
        ' old file is then deleted and the move retried, and a second failure reaches the caller.
        Try
            System.IO.File.Move(sFinal, sAppPath & "Output\" & sOutput)
        Catch ex As Exception
            System.IO.File.Delete(sAppPath & "Output\" & sOutput)
            System.IO.File.Move(sFinal, sAppPath & "Output\" & sOutput)
        End Try

        Return sAppPath & "Output\" & sOutput
    End Function

    ''' <summary>
    ''' Encrypts sFile in place. The stored passwords are decoded with _DecryptDBValue, and the
    ''' encrypted copy is written beside sFile under a data-id name before it replaces the original.
    ''' </summary>
    Public Function _EncryptPDF(ByVal sFile As String, ByVal sOwner As String, _
    ByVal sUser As String, ByVal nPermission As Integer) As String
        Dim oPDF As New iSED.QuickPDFClass
        Dim sOut As String
        Dim sNewPDF As String
        Dim sPath As String

        oPDF.UnlockKey("YOUR_QUICKPDF_UNLOCK_KEY")

        If oPDF.Unlocked = 1 Then
            sNewPDF = ExtractFileName(sFile)

            sPath = sFile.Replace(sNewPDF, "")

            sOut = sPath & "{" & _
            oData._CreateDataID & "}.pdf"

            oPDF.EncryptFile(sFile, sOut, _
            _DecryptDBValue(sOwner), _DecryptDBValue(sUser), _
            1, nPermission)

            If Not System.IO.File.Exists(sOut) Then
                Throw New Exception("Could not encrypt the PDF file")
            End If

            System.IO.File.Delete(sFile)
            System.IO.File.Move(sOut, sFile)

            Return sFile
        Else
            Throw New Exception("Could not obtain license for PDF Library")
        End If
    End Function
    Public Function _CreatePermissions(ByVal CanPrint As Integer, _
    ByVal CanCopy As Integer, _
                                       ByVal CanEdit As Integer, _
                                       ByVal CanNotes As Integer, _
                                       ByVal CanFill As Integer, _
                                       ByVal CanAccess As Integer, _
                                       ByVal CanAssemble As Integer, _
                                       ByVal CanPrintFull As Integer) As Long

        Dim oPDF As New iSED.QuickPDFClass

        oPDF.UnlockKey("YOUR_QUICKPDF_UNLOCK_KEY")

        If oPDF.Unlocked = 1 Then

            Return oPDF.Permissions(CanPrint, CanCopy, CanEdit, CanNotes, _
                                    CanFill, CanAccess, CanAssemble, CanPrintFull)

        Else
            Throw New Exception("Could not obtain license for PDF Library")
        End If
    End Function

    ''' <summary>
    ''' Appends the second document to the first inside one Quick PDF instance and saves the result
    ''' as a new data-id file in the Output folder, returning its path. Neither input file is
    ''' changed.
    ''' </summary>
    Private Function _MergeFiles(ByVal sFile1 As String, ByVal sFile2 As String) As String
        Dim oPDF As New iSED.QuickPDFClass
        Dim sReturn As String = sAppPath & "Output\{" & _
                                oData._CreateDataID & "}.pdf"
        Dim DocID1 As Integer
        Dim DocID2 As Integer

        oPDF.UnlockKey("YOUR_QUICKPDF_UNLOCK_KEY")

        If oPDF.Unlocked = 1 Then
            oPDF.LoadFromFile(sFile1)

            ' Each ID is read right after its load so that the two documents can be told apart for
            ' the merge.
            DocID1 = oPDF.SelectedDocument

            'Load the second file
            oPDF.LoadFromFile(sFile2)

            DocID2 = oPDF.SelectedDocument

            'Append to the end of the first document
            oPDF.SelectDocument(DocID1)

            oPDF.MergeDocument(DocID2)

            oPDF.SaveToFile(sReturn)

            oPDF.RemoveDocument(DocID1)

            oPDF = Nothing

            Return sReturn
        Else
            Throw New Exception("Could not obtain a license for the PDF Libary")
        End If
    End Function
End Class
