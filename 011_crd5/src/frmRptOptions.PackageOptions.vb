Partial Public Class frmRptOptions
    Inherits System.Windows.Forms.Form

    'shared variables

    Private Sub frmRptOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MarsGlobal.FormatForWinXP(Me)
    End Sub

    ''' <summary>
    ''' Runs the whole cycle for one package: it reads that package's saved row into the controls,
    ''' shows the form modally, and then replaces the row with the control values. When no ID is
    ''' passed, the default 99999 is the key for both the read and the write.
    ''' </summary>
    Sub PackageOptions(ByVal sFormat As String, Optional ByVal nPackID As Integer = 99999)
        'load options here and save them to the database

        'here we're going to open the PackageOptions table and 
        'see what we have in store
        Dim oRs As ADODB.Recordset
        Dim SQL As String

        ' nPackID is an Integer, so it goes into the SQL text unquoted.
        SQL = "SELECT  * FROM PackageOptions WHERE PackID = " & nPackID

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        Try
            ' With no saved row, every control keeps its form default.
            If oRs.EOF = False Then
                chkPDFSecurity.Checked = Convert.ToBoolean(oRs("pdfsecurity").Value)
                'decrypt the values
                txtOwnerPassword.Text = MarsCommon.IsNull(_DecryptDBValue(oRs("pdfpassword").Value), "")
                txtUserPassword.Text = MarsCommon.IsNull(_DecryptDBValue(oRs("userpassword").Value), "")

                txtWatermark.Text = IsNull(oRs("pdfwatermark").Value, "")
                chkPrint.Checked = Convert.ToBoolean(oRs("canprint").Value)
                chkCopy.Checked = Convert.ToBoolean(oRs("cancopy").Value)
                chkEdit.Checked = Convert.ToBoolean(oRs("canedit").Value)
                chkNotes.Checked = Convert.ToBoolean(oRs("cannotes").Value)
                chkFill.Checked = Convert.ToBoolean(oRs("canfill").Value)
                chkAccess.Checked = Convert.ToBoolean(oRs("canaccess").Value)
                chkAssemble.Checked = Convert.ToBoolean(oRs("canassemble").Value)
                chkFullRes.Checked = Convert.ToBoolean(oRs("canprintfull").Value)

                txtInfoTitle.Text = IsNull(oRs("infotitle").Value, "")
                txtInfoAuthor.Text = IsNull(oRs("infoauthor").Value, "")
                txtInfoSubject.Text = IsNull(oRs("infosubject").Value, "")
                txtInfoKeywords.Text = IsNull(oRs("infokeywords").Value, "")
                txtInfoProducer.Text = IsNull(oRs("infoproducer").Value, "")
                chkExcelPass.Checked = Convert.ToBoolean(oRs("protectexcel").Value)
                txtExcelPass.Text = _DecryptDBValue(IsNull(oRs("excelpassword").Value, ""))

                ' A null or out-of-range stored date cannot go into a DateTimePicker, so the
                ' current time is used instead.
                Try
                    txtInfoCreated.Value = oRs("infocreated").Value
                Catch ex As Exception
                    txtInfoCreated.Value = Now
                End Try
            End If

            ' If any read above throws, for example Convert.ToBoolean on a null flag, the
            ' remaining fields and this Close are skipped. The empty Catch swallows the error, and
            ' the dialog still opens.
            oRs.Close()
        Catch : End Try

        ' The format decides which group box is shown on top. Both PDF and XLS disable the second
        ' and third pages of tbOptions. Any other format changes neither groups nor tabs.
        If sFormat = "PDF" Then
            grpPDF.Visible = True
            grpPDF.BringToFront()

            tbOptions.TabPages(1).Enabled = False
            tbOptions.TabPages(2).Enabled = False
        ElseIf sFormat = "XLS" Then
            grpExcel.Visible = True
            grpExcel.BringToFront()

            tbOptions.TabPages(1).Enabled = False
            tbOptions.TabPages(2).Enabled = False

            ' For XLS, the first page of tabExcel and GroupBox3 are also disabled.
            tabExcel.TabPages(0).Enabled = False
            GroupBox3.Enabled = False
        End If

        ' Blocks until the form closes, so everything below runs with the user's final choices.
        Me.ShowDialog()

        If UserCancel = True Then Return

        ' Deleting before inserting means this method leaves at most one PackageOptions row for
        ' the package.
        oData._WriteData("DELETE FROM PackageOptions WHERE PackID =" & nPackID, True, False)

        Dim sCols As String
        Dim sVals As String

        ' The column order must match the value order built in sVals one-for-one.
        sCols = "OptionID,PackID,PDFSecurity,PDFPassword,UserPassword,PDFWatermark,CanPrint,CanCopy,CanEdit,CanNotes,CanFill,CanAccess,CanAssemble,CanPrintFull,InfoTitle,InfoAuthor,InfoSubject,InfoKeyWords,InfoCreated,InfoProducer,ProtectExcel,ExcelPassword"
        ' Each save gets a new OptionID from _CreateDataID. Check boxes become 1 or 0 through
        ' Convert.ToInt32; a ticked chkPrint writes 1. Text values are quoted and passed through
        ' SQLPrepare, and the passwords are encrypted first. Every field is saved whatever the
        ' format or the PDF security setting.
        sVals = oData._CreateDataID & "," & nPackID & "," & _
             Convert.ToInt32(chkPDFSecurity.Checked) & ",'" & SQLPrepare(_EncryptDBValue(txtOwnerPassword.Text)) & "','" & _
SQLPrepare(_EncryptDBValue(txtUserPassword.Text)) & "','" & _
SQLPrepare(txtWatermark.Text) & "'," & _
Convert.ToInt32(chkPrint.Checked) & "," & _
Convert.ToInt32(chkCopy.Checked) & "," & _
Convert.ToInt32(chkEdit.Checked) & "," & _
Convert.ToInt32(chkNotes.Checked) & "," & _
Convert.ToInt32(chkFill.Checked) & "," & _
Convert.ToInt32(chkAccess.Checked) & "," & _
Convert.ToInt32(chkAssemble.Checked) & "," & _
Convert.ToInt32(chkFullRes.Checked) & ",'" & _
SQLPrepare(txtInfoTitle.Text) & "','" & _
SQLPrepare(txtInfoAuthor.Text) & "','" & _
SQLPrepare(txtInfoSubject.Text) & "','" & _
SQLPrepare(txtInfoKeywords.Text) & "','" & _
ConDateTime(txtInfoCreated.Value) & "','" & SQLPrepare(txtInfoProducer.Text) & "'," & _
Convert.ToInt32(chkExcelPass.Checked) & ",'" & _
SQLPrepare(_EncryptDBValue(txtExcelPass.Text)) & "'"

        SQL = "INSERT INTO PackageOptions (" & sCols & ") VALUES (" & sVals & ")"

        ' The values are those captured when the dialog closed. The load above only runs before
        ' the dialog is shown.
        oData._WriteData(SQL, True, False)
    End Sub
#Region "PDFSecurity"
    ''' <summary>
    ''' Puts the chosen file path into the watermark box.
    ''' </summary>
    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        ofd.ShowDialog()
        ' An empty FileName means no file was picked, so the current watermark text is kept.
        If ofd.FileName.Length = 0 Then Return

        txtWatermark.Text = ofd.FileName
    End Sub

#End Region

End Class
