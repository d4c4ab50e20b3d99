Imports System.Convert
Imports System.Runtime.InteropServices.Marshal
Imports Microsoft.Win32

Partial Public Class frmRptOptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the full load, show and save cycle for one options row. The row is keyed by
    ''' DestinationID when ReportType is "Single" and by ReportID otherwise. The 99999 defaults
    ''' apply only when the caller omits an ID.
    ''' </summary>
    Public Sub ReportOptions(ByVal sFormat As String, ByVal ReportType As String, ByVal oReport As CRAXDRT.Report, _
    Optional ByVal nReportID As Integer = 99999, Optional ByVal nDestinationID As Integer = 99999, Optional ByVal IsDynamic As Boolean = False, Optional ByVal WorkSheetName As String = "")

        xFormat = sFormat.ToLower.Trim
        Dynamic = IsDynamic
        oRpt = oReport

        Dim oRs As ADODB.Recordset
        Dim sCols As String
        Dim sVals As String
        Dim sSQL As String

        ' The key that is not used is forced to 0, so the saved row carries 0 in that column. For
        ' example, a "Single" call with destination 15 stores DestinationID 15 and ReportID 0.
        If ReportType = "Single" Then
            sSQL = "SELECT * FROM ReportOptions WHERE DestinationID = " & nDestinationID
            nReportID = 0
        Else
            sSQL = "SELECT * FROM ReportOptions WHERE ReportID =" & nReportID
            nDestinationID = 0
        End If

        oRs = oData._GetData(sSQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        ' Any failure in the load (a missing column, a bad value or a null) jumps to the empty
        ' Catch below. The fields not yet assigned keep their designer defaults, and the dialog
        ' still opens.
        Try
            If oRs.EOF = False Then
                ' Booleans are written as 0 or 1 via Convert.ToInt32. ToBoolean reads any non-zero
                ' value back as True.
                chkPDFSecurity.Checked = IsNull(oRs("pdfsecurity").Value, "")
                ' The owner, user and Excel passwords go through _EncryptDBValue when saved and
                ' _DecryptDBValue when loaded. These calls must stay paired.
                txtOwnerPassword.Text = _DecryptDBValue(IsNull(oRs("pdfpassword").Value, ""))
                txtUserPassword.Text = _DecryptDBValue(IsNull(oRs("userpassword").Value, ""))
                txtWatermark.Text = IsNull(oRs("pdfwatermark").Value, "")
                chkPrint.Checked = ToBoolean(oRs("canprint").Value)
                chkCopy.Checked = ToBoolean(oRs("cancopy").Value)
                chkEdit.Checked = ToBoolean(oRs("canedit").Value)
                chkNotes.Checked = ToBoolean(oRs("cannotes").Value)
                chkFill.Checked = ToBoolean(oRs("canfill").Value)
                chkAccess.Checked = ToBoolean(oRs("canaccess").Value)
                chkAssemble.Checked = ToBoolean(oRs("canassemble").Value)
                chkFullRes.Checked = ToBoolean(oRs("canprintfull").Value)
                txtWidth.Text = oRs("colwidth").Value
                chkExportHF.Checked = ToBoolean(oRs("exporthf").Value)
                chkPageBreak.Checked = ToBoolean(oRs("pagebreak").Value)
                chkDateConv.Checked = ToBoolean(oRs("convertdate").Value)
                txtPageFrom.Value = oRs("pagefrom").Value
                txtPageTo.Value = oRs("pageto").Value
                txtWorksheetName.Text = IsNull(oRs("worksheetname").Value, "")
                If txtPageFrom.Value > 0 Or txtPageTo.Value > 0 Then
                    optPageRange.Checked = True
                End If
                txtCharacter.Text = oRs("scharacter").Value
                txtDelimiter.Text = oRs("sdelimiter").Value
                txtTableName.Text = oRs("tablename").Value
                txtLines.Text = oRs("linesperpage").Value

                ' Each optional column gets its own Try. If one read fails, only that control
                ' keeps its default, and the remaining columns still load.
                Try
                    chkMerge.Checked = ToBoolean(oRs("htmlmerge").Value)
                    chkNavigator.Checked = ToBoolean(oRs("htmlnavigator").Value)
                Catch

                End Try

                Try
                    chkBurst.Checked = ToBoolean(oRs("excelbursting").Value)
                    cmbGroupColumns.Text = oRs("excelburstcolumn").Value
                Catch

                End Try

                Try
                    chkExcelPass.Checked = ToBoolean(oRs("protectexcel").Value)
                    txtExcelPass.Text = _DecryptDBValue(oRs("excelpassword").Value)
                Catch

                End Try

                Try
                    chkNoFormats.Checked = ToBoolean(oRs("keepnoformats").Value)
                Catch

                End Try

                Try
                    chkDateformats.Checked = ToBoolean(oRs("keepdateformats").Value)
                Catch

                End Try

                ' The ODBC column holds DSN, user ID and password joined by "|", in the order the
                ' save builds it. A value with fewer than three parts throws here. The outer Catch
                ' then skips every assignment below, including the column width and the document
                ' info.
                With UcDSN
                    .cmbDSN.Text = Convert.ToString(oRs("odbc").Value).Split("|")(0)
                    .txtUserID.Text = Convert.ToString(oRs("odbc").Value).Split("|")(1)
                    .txtPassword.Text = Convert.ToString(oRs("odbc").Value).Split("|")(2)
                End With

                ' ColWidth holds either a numeric width or an object name. For example, "120"
                ' parses, so the width option is checked and set to 120. "Whole Report" fails to
                ' parse, so the text goes to cmbObject instead.
                Try
                    Int32.Parse(oRs("colwidth").Value)
                    optWidth.Checked = True
                    txtWidth.Value = oRs("colwidth").Value
                Catch
                    cmbObject.Text = oRs("colwidth").Value
                End Try

                txtInfoTitle.Text = IsNull(oRs("infotitle").Value, "")
                txtInfoAuthor.Text = IsNull(oRs("infoauthor").Value, "")
                txtInfoSubject.Text = IsNull(oRs("infosubject").Value, "")
                txtInfoKeywords.Text = IsNull(oRs("infokeywords").Value, "")
                txtInfoProducer.Text = IsNull(oRs("infoproducer").Value, "")

                ' If the stored value cannot be assigned to the picker, the creation date falls
                ' back to the current time.
                Try
                    txtInfoCreated.Value = oRs("infocreated").Value
                Catch ex As Exception
                    txtInfoCreated.Value = Now
                End Try

            Else
                ' No saved row exists, so the worksheet name comes from the caller and the column
                ' width defaults to the whole report.
                txtWorksheetName.Text = WorkSheetName
                cmbObject.Text = "Whole Report"
            End If

            oRs.Close()
        Catch

        End Try

        ' Shows the option group for the format and enables or disables tab pages by index. The
        ' order of pages in tbOptions must match these indexes. A format not listed here leaves
        ' every group and tab at its designer state.
        Select Case sFormat.ToLower.Trim
            Case "acrobat format"
                grpPDF.Visible = True
                grpPDF.BringToFront()
                tbOptions.TabPages(2).Enabled = True
                ' The same info text box is labelled Producer for PDF and Company for the Excel
                ' and Word formats. Its value is always saved to InfoProducer.
                Label13.Text = "Producer"
                txtInfoCreated.Enabled = True
            Case "csv"
                grpCSV.Visible = True
                grpCSV.BringToFront()
                tbOptions.TabPages(2).Enabled = False
            Case "html"
                grpHTML.Visible = True
                grpHTML.BringToFront()
                tbOptions.TabPages(1).Enabled = False
                tbOptions.TabPages(2).Enabled = False
            Case "ms excel - data only"
                grpExcel.Visible = True
                grpExcel.BringToFront()
                tbOptions.TabPages(2).Enabled = True
                Label13.Text = "Company"
            Case "ms excel 97-2000"
                grpExcel.Visible = True
                grpExcel.BringToFront()
                tbOptions.TabPages(2).Enabled = True
                Label13.Text = "Company"
            Case "ms word"
                tbOptions.TabPages(0).Enabled = False
                tbOptions.SelectedTab = tbOptions.TabPages(1)
                tbOptions.TabPages(2).Enabled = True
                Label13.Text = "Company"
            Case "odbc"
                grpODBC.Visible = True
                grpODBC.BringToFront()
                tbOptions.TabPages(1).Enabled = False
                tbOptions.TabPages(2).Enabled = False
            Case "rich text format"
                tbOptions.TabPages(0).Enabled = False
                tbOptions.SelectedTab = tbOptions.TabPages(1)
                tbOptions.TabPages(2).Enabled = False
            Case "text"
                grpText.Visible = True
                grpText.BringToFront()
                tbOptions.TabPages(1).Enabled = False
                tbOptions.TabPages(2).Enabled = False
            ' These Excel formats show the Excel group but disable GroupBox5 and GroupBox6. As a
            ' result, the column width and export checkboxes inside them keep whatever was loaded.
            Case "ms excel 7", "ms excel 8"
                tbOptions.TabPages(1).Enabled = False
                grpExcel.Visible = True
                grpExcel.BringToFront()
                Label13.Text = "Company"
                GroupBox5.Enabled = False
                GroupBox6.Enabled = False
        End Select

        ' ShowDialog blocks until the form closes. Everything below runs only after the user is
        ' done.
        ShowDialog()

        If UserCancel = True Then
            Exit Sub
        End If

        Dim ColWidth As String

        ' Mirrors the load logic. The object name is stored when optObject is checked; otherwise
        ' the numeric width is converted to its string form and stored in the same column.
        If optObject.Checked = True Then
            ColWidth = cmbObject.Text
        Else
            ColWidth = txtWidth.Value
        End If

        ' Deletes any existing row for the key before inserting. This keeps one row per report or
        ' destination instead of adding a new one on every save.
        If ReportType = "Single" Then

            sSQL = "DELETE FROM ReportOptions WHERE DestinationID =" & nDestinationID
        Else
            sSQL = "DELETE FROM ReportOptions WHERE ReportID =" & nReportID
        End If

        oData._WriteData(sSQL, True, False)

        ' The columns here and the values in sVals must stay in the same order (41 of each). A new
        ' column needs its value inserted at the matching position.
        sCols = "OptionID, PDFWaterMark,PDFPassword,DestinationID," & _
        "UserPassword,CanPrint,CanCopy,CanEdit,CanNotes," & _
        "CanFill,CanAccess,CanAssemble,CanPrintFull,ReportID," & _
        "HTMLMerge,ColWidth,ExportHF,PageBreak,ConvertDate," & _
        "PageFrom,PageTo,sCharacter,sDelimiter,ODBC,TableName,LinesPerPage," & _
        "PDFSecurity,HTMLNavigator,WorkSheetName,InfoTitle,InfoAuthor,InfoSubject,InfoKeyWords,InfoCreated,InfoProducer," & _
        "ExcelBursting,ExcelBurstColumn,ProtectExcel,ExcelPassword,KeepNoFormats,KeepDateFormats"

        ' OptionID comes from oData._CreateDataID. Checkbox states become 0 or 1. Text values pass
        ' through SQLPrepare and are wrapped in single quotes, while numeric values are appended
        ' unquoted.
        sVals = oData._CreateDataID & "," & _
        "'" & SQLPrepare(txtWatermark.Text) & "','" & _
        SQLPrepare(_EncryptDBValue(txtOwnerPassword.Text)) & "'," & nDestinationID & "," & _
        "'" & SQLPrepare(_EncryptDBValue(txtUserPassword.Text)) & "'," & Convert.ToInt32(Me.chkPrint.Checked) & "," & _
        Convert.ToInt32(Me.chkCopy.Checked) & "," & Convert.ToInt32(Me.chkEdit.Checked) & "," & _
        Convert.ToInt32(Me.chkNotes.Checked) & "," & Convert.ToInt32(Me.chkFill.Checked) & "," & _
        Convert.ToInt32(Me.chkAccess.Checked) & "," & Convert.ToInt32(Me.chkAssemble.Checked) & "," & _
        Convert.ToInt32(Me.chkFullRes.Checked) & "," & nReportID & "," & _
        Convert.ToInt32(Me.chkMerge.Checked) & ",'" & SQLPrepare(ColWidth) & "'," & _
        Convert.ToInt32(Me.chkExportHF.Checked) & "," & Convert.ToInt32(chkPageBreak.Checked) & "," & _
        Convert.ToInt32(chkDateConv.Checked) & "," & txtPageFrom.Value & "," & _
        txtPageTo.Value & ",'" & SQLPrepare(txtCharacter.Text) & "'," & _
        "'" & SQLPrepare(txtDelimiter.Text) & "','" & SQLPrepare(UcDSN.cmbDSN.Text & "|" & UcDSN.txtUserID.Text & "|" & UcDSN.txtPassword.Text) & "'," & _
        "'" & SQLPrepare(txtTableName.Text) & "'," & txtLines.Value & "," & Convert.ToInt32(chkPDFSecurity.Checked) & "," & _
        Convert.ToInt32(chkNavigator.Checked) & "," & _
        "'" & SQLPrepare(Microsoft.VisualBasic.Left(txtWorksheetName.Text, 50)) & "'," & _
        "'" & SQLPrepare(txtInfoTitle.Text) & "'," & _
        "'" & SQLPrepare(txtInfoAuthor.Text) & "'," & _
        "'" & SQLPrepare(txtInfoSubject.Text) & "'," & _
        "'" & SQLPrepare(txtInfoKeywords.Text) & "'," & _
        "'" & ConDateTime(txtInfoCreated.Value) & "'," & _
        "'" & SQLPrepare(txtInfoProducer.Text) & "'," & _
        Convert.ToInt32(chkBurst.Checked) & "," & _
        "'" & SQLPrepare(cmbGroupColumns.Text) & "'," & _
        Convert.ToInt32(chkExcelPass.Checked) & "," & _
        "'" & SQLPrepare(_EncryptDBValue(txtExcelPass.Text)) & "'," & _
        Convert.ToInt32(chkNoFormats.Checked) & "," & _
        Convert.ToInt32(chkDateformats.Checked)

        ' The insert runs after the delete on the same key, so a failed insert leaves no row for
        ' it. The next load then falls back to the no-row defaults.
        sSQL = "INSERT INTO ReportOptions (" & sCols & ") VALUES (" & _
        sVals & ")"

        oData._WriteData(sSQL, True, False)

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Setting the flag before Close lets ReportOptions return right after ShowDialog without
        ' touching the database.
        UserCancel = True
        Me.Close()
    End Sub
End Class
