' Writes summary properties such as author, title, subject, company and comments into document
' files through DSOFile. _GetFileInfo reads the property text from a recordset, expands dynamic
' markers, can re-save a Word file through Word automation, and then passes the values to
' _SetFileSummary. _SetFileSummary edits a copy of the file and then puts the copy in place of the
' original.
Imports DSOFile
Imports System.IO

Public Class clsOfficeFileSummary

    ''' <summary>
    ''' Returns True once the edited copy has replaced sFile. On any failure it closes the open
    ''' document, writes the message to the console and returns False.
    ''' </summary>
    Public Function _SetFileSummary(ByVal sFile As String, ByVal sAuthor As String, ByVal sTitle As String, ByVal szSubject As String, ByVal sCompany As String, ByVal sComments As String) As Boolean

        Dim oDSO As New DSOFile.OleDocumentPropertiesClass
        Dim oSum As DSOFile.SummaryProperties
        Dim oData As clsMarsData
        Dim sNewFile As String

        Try
            'copy the file to a temp location because DSO cant write directly to a network location
            oData = New clsMarsData
            sNewFile = GetDirectory(sFile)
            ' The copy sits beside the original. Its name is a new data ID in braces, and it
            ' always gets a .doc extension whatever the type of sFile.
            sNewFile = sNewFile & "{" & oData._CreateDataID() & "}.doc"

            File.Copy(sFile, sNewFile, True)

            oDSO.Open(sNewFile, False, dsoFileOpenOptions.dsoOptionOpenReadOnlyIfNoWriteAccess)

            With oDSO

                oSum = .SummaryProperties

                'populate the summary
                With oSum
                    .Author = sAuthor
                    .Title = sTitle
                    .Subject = szSubject
                    .Comments = sComments
                    .Company = sCompany
                End With


                .Save()
                .Close(False)

                oDSO = Nothing
                oSum = Nothing
            End With

            'move the file to the correct location
            File.Delete(sFile)
            ' The original is deleted first because File.Move throws when the target file already
            ' exists.
            File.Move(sNewFile, sFile)


            Return True
        Catch ex As Exception
            If Not oDSO Is Nothing Then oDSO.Close(False)
            oDSO = Nothing
            Console.WriteLine(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads the title, author, subject, keywords and producer columns of oRs, resolves them and
    ''' writes them into sFile. The arguments to _SetFileSummary are positional, so the producer
    ''' value goes into Company and the keywords go into Comments.
    ''' </summary>
    Public Function _GetFileInfo(ByVal sFile As String, ByVal oRs As ADODB.Recordset, _
    ByVal IsDynamic As Boolean, ByVal nReportID As Integer, _
    ByVal sKeyParameter As String, ByVal sKeyValue As String, Optional ByVal IsWord As Boolean = 0) As Boolean

        Dim sTitle, sAuthor, sKeywords, sComment, sSubject As String

        Try
            Dim oDynamic As New clsMarsDynamic
            Dim oParse As New clsMarsParser
            Dim oData As New clsMarsData

            sTitle = oParse._ParseString(oRs("infotitle").Value)
            sAuthor = oParse._ParseString(oRs("infoauthor").Value)
            sSubject = oParse._ParseString(oRs("infosubject").Value)
            sKeywords = oParse._ParseString(oRs("infokeywords").Value)
            sComment = oParse._ParseString(oRs("infoproducer").Value)

            ' A value is passed to _CreateDynamicString, with the report ID and key parameter and
            ' value, only when IsDynamic is set and the value contains the <[x] marker. Other
            ' values keep their parsed text.
            If IsDynamic And sTitle.IndexOf("<[x]") > -1 Then
                sTitle = oDynamic._CreateDynamicString(sTitle, nReportID, sKeyParameter, sKeyValue)
            End If

            If IsDynamic And sAuthor.IndexOf("<[x]") > -1 Then
                sAuthor = oDynamic._CreateDynamicString(sAuthor, nReportID, sKeyParameter, sKeyValue)
            End If

            If IsDynamic And sSubject.IndexOf("<[x]") > -1 Then
                sSubject = oDynamic._CreateDynamicString(sSubject, nReportID, sKeyParameter, sKeyValue)
            End If

            If IsDynamic And sKeywords.IndexOf("<[x]") > -1 Then
                sKeywords = oDynamic._CreateDynamicString(sKeywords, nReportID, sKeyParameter, sKeyValue)
            End If

            If IsDynamic And sComment.IndexOf("<[x]") > -1 Then
                sComment = oDynamic._CreateDynamicString(sComment, nReportID, sKeyParameter, sKeyValue)
            End If

            ' Any failure in the Word step is ignored, so the summary is still written to the file
            ' as it stands.
            Try
                If IsWord = True Then

                    Dim oWord As Object
                    Dim oDoc As Object
                    Dim sNewFile As String

                    Try
                        ' A running Word instance is used when there is one; otherwise a new one
                        ' is started.
                        oWord = GetObject("Word.Application")
                    Catch
                        oWord = CreateObject("Word.Application")
                    End Try

                    Try
                        oDoc = oWord.Documents.Open(sFile)
                        sNewFile = GetDirectory(sFile) & oData._CreateDataID & ".doc"
                        ' Format 0 is Word's wdFormatDocument, so the file is saved again as a
                        ' Word document under a new name in the same directory, and that file then
                        ' replaces sFile.
                        oDoc.SaveAs(sNewFile, 0)
                        oDoc.Close(False)
                    Finally
                        ' Word is told to quit even when opening or saving the document fails.
                        oWord.Quit(False)
                    End Try

                    File.Delete(sFile)
                    File.Move(sNewFile, sFile)
                End If
            Catch

            End Try

            Return _SetFileSummary(sFile, sAuthor, sTitle, sSubject, sComment, sKeywords)

        Catch ex As Exception
            Console.WriteLine(ex.Message)
            Return False
        End Try


    End Function
End Class
