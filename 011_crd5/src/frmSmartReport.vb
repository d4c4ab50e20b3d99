Imports ADODB


''' <summary>
''' Report window that turns the user's saved column picks into one UNION query over the schedule
''' tables, shows the result in myGrid, and feeds the same DataSet to the print, preview and export
''' buttons.
''' </summary>
Public Class frmSmartReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set by _ViewReport and shared by the Print and Print Preview handlers, which reset its
    ''' PageNumber and RowCount before each job. Until _ViewReport has reached the line that creates
    ''' it, it is Nothing and both buttons throw.
    ''' </summary>
    Private DataGridPrinter1 As DataGridPrinter

    ''' <summary>
    ''' InitializeComponent must run here so that myGrid, Label1 and the print components exist
    ''' before _ViewReport touches them.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Reads the owner's chosen columns, rewrites the select list of each non-empty part of sQuery,
    ''' joins the parts with UNION, fills a DataSet and binds it to the grid before showing the
    ''' form. Non-empty parts are taken by position as single, package, automation and event-based
    ''' schedules. Each part must contain the word "from" so the select list can be split off.
    ''' </summary>
    Function _ViewReport(ByVal sQuery() As String, ByVal sName As String)
        Dim sSQL As String
        Dim cn As Data.Odbc.OdbcConnection
        Dim cn2 As OleDb.OleDbConnection
        Dim sCon As String
        Dim sConString As String
        Dim sPassword As String
        Dim sDSN As String
        Dim sUserID As String

        ' The DAT store uses a Jet OLE DB connection to crdlive.dat in the application folder. Any
        ' other type reads a stored connection string and builds an ODBC one.
        If gConType = "DAT" Then
            sCon = "Jet OLEDB:Global Partial Bulk Ops=2;Jet OLEDB:Registry Path=;Jet OLEDB:Database Locking Mode=1;" & _
            "Jet OLEDB:Database Password=;" & _
            "Data Source='" & sAppPath & "crdlive.dat" & "';" & _
            "Password=;Jet OLEDB:Engine Type=5;Jet OLEDB:Global Bulk Transactions=1;Provider='Microsoft.Jet.OLEDB.4.0';" & _
            "Jet OLEDB:System database=;Jet OLEDB:SFP=False;Extended Properties=;Mode=Share Deny None;" & _
            "Jet OLEDB:New Database Password=;Jet OLEDB:Create System Database=False;Jet OLEDB:Don't Copy Locale on " & _
            "Compact=False;Jet OLEDB:Compact Without Replica Repair=False;User ID=Admin;Jet OLEDB:Encrypt Database=False"

            cn2 = New OleDb.OleDbConnection(sCon)
        ElseIf gConType = "ODBC" Then
            Dim oUI As clsMarsUI = New clsMarsUI

            ' The stored string is read by its keys, as the login dialog writes it. A missing key reads
            ' as empty.
            sConString = oUI._ReadRegistry(Microsoft.Win32.Registry.LocalMachine, sKey, "ConString", "")
            Dim oCsb As New System.Data.Common.DbConnectionStringBuilder
            oCsb.ConnectionString = sConString
            sUserID = If(oCsb.ContainsKey("User ID"), Convert.ToString(oCsb("User ID")), "")
            sPassword = If(oCsb.ContainsKey("Password"), Convert.ToString(oCsb("Password")), "")
            sDSN = If(oCsb.ContainsKey("Data Source"), Convert.ToString(oCsb("Data Source")), "")

            ' The User ID decides the mode: a non-empty value gives
            ' Trusted_Connection=No, and an empty one gives Trusted_Connection=Yes.
            If sUserID.Length > 0 Then
                sCon = "DATABASE=" & gCon.DefaultDatabase & ";PWD=" & sPassword & _
                        ";DSN=" & sDSN & ";APP=Microsoft® Visual Studio .NET;AnsiNPW=No;AutoTranslate=No;QuotedId=No;WSID=" & _
                        Environment.MachineName & ";UID=" & sUserID & ";Trusted_Connection=No"
            Else
                sCon = "DATABASE=" & gCon.DefaultDatabase & ";PWD=" & sPassword & _
                ";DSN=" & sDSN & ";APP=Microsoft® Visual Studio .NET;AnsiNPW=No;AutoTranslate=No;QuotedId=No;WSID=" & _
                Environment.MachineName & ";UID=" & sUserID & ";Trusted_Connection=Yes"
            End If

            cn = New Data.Odbc.OdbcConnection(sCon)
        End If

        Try
            Dim I As Integer = 0
            Dim sCols() As String
            Dim sHeadings() As String
            Dim oData As New clsMarsData
            Dim oUI As New clsMarsUI
            ' Single quotes are doubled because the owner name is pasted into SQL string literals
            ' here and again as the Owner column of every select.
            Dim sOwner As String = Replace(gUser, "'", "''")

            sSQL = "SELECT * FROM UserColumns WHERE " & _
            "Owner ='" & sOwner & "' ORDER BY ColumnID"

            Dim rs As ADODB.Recordset = oData._GetData(sSQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            ' ReDim to one element means that an owner with no UserColumns rows leaves sCols
            ' holding a single Nothing. Each Case below then throws on sCol.ToLower, its Catch
            ' empties sPart, and the query falls back to type, name and owner only.
            ReDim sCols(0)
            ReDim sHeadings(0)

            Do While rs.EOF = False
                ReDim Preserve sCols(I)
                ReDim Preserve sHeadings(I)

                sCols(I) = rs.Fields("datacolumn").Value
                sHeadings(I) = rs.Fields("caption").Value

                I += 1
                rs.MoveNext()
            Loop

            rs.Close()

            Dim SQL As String
            Dim SQLpart As String
            Dim sPart As String
            Dim sTable As String

            I = 0
            'get the columns from the database
            SQL = ""
            For Each SQLpart In sQuery
                If SQLpart.Length > 0 Then
                    ' The search runs on the lowercased text, so "FROM" in any case matches, but
                    ' it takes the first "from" anywhere, including inside a column name. With no
                    ' match, IndexOf gives -1 and Substring throws into the outer Catch.
                    Dim intFrom As Integer = SQLpart.ToLower.IndexOf("from")

                    sPart = SQLpart.Substring(0, intFrom)

                    ' Removing the select text leaves the FROM clause and everything after it. The
                    ' original column list is thrown away and rebuilt below from sCols.
                    sTable = SQLpart.Replace(sPart, String.Empty)

                    sPart = String.Empty

                    Select Case I
                        Case 0
                            Try
                                For Each sCol As String In sCols
                                    Select Case sCol.ToLower
                                        ' These four columns hit only DoEvents, so they are left
                                        ' out of every branch. This keeps the column count equal
                                        ' across the UNION.
                                        Case "destinationtype", "outputformat", "entrydate", "success"
                                            Application.DoEvents()
                                        Case "description", "keyword"
                                            If gConType = "DAT" Then
                                                sPart &= sCol & ","
                                            Else
                                                ' Outside DAT, description and keyword are cast to
                                                ' VARCHAR(55), and the same cast is used in every
                                                ' branch.
                                                sPart &= "CAST(" & sCol & " AS VARCHAR(55)) AS [" & sCol & "]" & ","
                                            End If
                                        Case Else
                                            sPart &= sCol & ","
                                    End Select
                                Next
                            Catch
                                sPart = String.Empty
                            End Try

                            ' The first select carries the aliases [Schedule Type] and Owner. The
                            ' UNION takes its column names from this select, so the later branches
                            ' leave them out.
                            If sPart.Length > 0 Then
                                If gConType = "DAT" Then
                                    sPart = "SELECT 'Single Schedule' As [Schedule Type],ReportTitle," & sPart & "'" & sOwner & "' As Owner "
                                Else
                                    sPart = "SELECT 'Single Schedule' As [Schedule Type],CAST(ReportTitle AS VARCHAR(255))," & sPart & "'" & sOwner & "' As Owner "
                                End If
                            Else
                                If gConType = "DAT" Then
                                    sPart = "SELECT 'Single Schedule' As [Schedule Type],ReportTitle,'" & sOwner & "' As Owner "
                                Else
                                    sPart = "SELECT 'Single Schedule' As [Schedule Type],CAST(ReportTitle AS VARCHAR(255)),'" & sOwner & "' As Owner "
                                End If
                            End If
                        Case 1
                            Try
                                For Each sCol As String In sCols

                                    Select Case sCol.ToLower
                                        Case "destinationtype", "outputformat", "entrydate", "success"
                                            Application.DoEvents()
                                        ' Package schedules have no single report path or refresh
                                        ' time, so the literal 'Various' fills those positions and
                                        ' keeps the columns aligned with the first select.
                                        Case "databasepath", "lastrefreshed"
                                            sPart &= "'Various',"
                                        Case "description", "keyword"
                                            If gConType = "DAT" Then
                                                sPart &= sCol & ","
                                            Else
                                                sPart &= "CAST(" & sCol & " AS VARCHAR(55))" & ","
                                            End If
                                        Case Else
                                            sPart &= sCol & ","
                                    End Select
                                Next
                            Catch
                                sPart = String.Empty
                            End Try
                            If sPart.Length > 0 Then
                                If gConType = "DAT" Then
                                    sPart = "SELECT 'Package Schedule',PackageName," & sPart & "'" & sOwner & "' "
                                Else
                                    sPart = "SELECT 'Package Schedule',CAST(PackageName AS VARCHAR(255))," & sPart & "'" & sOwner & "' "
                                End If
                            Else
                                If gConType = "DAT" Then
                                    sPart = "SELECT 'Package Schedule',PackageName,'" & sOwner & "' "
                                Else
                                    sPart = "SELECT 'Package Schedule',CAST(PackageName AS VARCHAR(255)),'" & sOwner & "' "
                                End If
                            End If

                        Case 2
                            Try
                                ' Same layout as the package branch, with 'N/A' as the filler for
                                ' path and refresh time.
                                For Each sCol As String In sCols

                                    Select Case sCol.ToLower
                                        Case "destinationtype", "outputformat", "entrydate", "success"
                                            Application.DoEvents()
                                        Case "databasepath", "lastrefreshed"
                                            sPart &= "'N/A',"
                                        Case "description", "keyword"
                                            If gConType = "DAT" Then
                                                sPart &= sCol & ","
                                            Else
                                                sPart &= "CAST(" & sCol & " AS VARCHAR(55))" & ","
                                            End If
                                        Case Else
                                            sPart &= sCol & ","
                                    End Select
                                Next
                            Catch
                                sPart = String.Empty
                            End Try
                            If sPart.Length > 0 Then
                                If gConType = "DAT" Then
                                    sPart = "SELECT 'Automation Schedule',AutoName," & sPart & "'" & sOwner & "' "
                                Else
                                    sPart = "SELECT 'Automation Schedule',CAST(AutoName AS VARCHAR(255))," & sPart & "'" & sOwner & "' "
                                End If
                            Else
                                If gConType = "DAT" Then
                                    sPart = "SELECT 'Automation Schedule',AutoName,'" & sOwner & "' "
                                Else
                                    sPart = "SELECT 'Automation Schedule',CAST(AutoName AS VARCHAR(255)),'" & sOwner & "' "
                                End If
                            End If
                        Case 3
                            Try
                                For Each sCol As String In sCols

                                    ' VB takes the first Case that matches. outputformat and
                                    ' destinationtype therefore land in the skip case, and
                                    ' repeatuntil gets 'N/A' rather than the date filler below.
                                    Select Case sCol.ToLower
                                        Case "destinationtype", "outputformat", "entrydate", "success"
                                            Application.DoEvents()
                                        Case "databasepath", "frequency", "outputformat", "destinationtype", "repeatinterval", "repeatuntil", "lastrefreshed"
                                            sPart &= "'N/A',"
                                        Case "startdate", "enddate", "nextrun", "repeatuntil", "starttime"
                                            ' Date columns get the literal '1900-01-01'. Example:
                                            ' with sCols = {description, frequency, startdate,
                                            ' success}, this branch yields EventName, description,
                                            ' 'N/A', '1900-01-01' and the owner. The
                                            ' single-schedule branch yields ReportTitle,
                                            ' description, frequency, startdate and the owner.
                                            ' Both have five columns.
                                            sPart &= "'1900-01-01',"
                                        Case "description", "keyword"
                                            If gConType = "DAT" Then
                                                sPart &= sCol & ","
                                            Else
                                                sPart &= "CAST(" & sCol & " AS VARCHAR(55))" & ","
                                            End If
                                        Case Else
                                            sPart &= sCol & ","
                                    End Select
                                Next
                            Catch
                                sPart = String.Empty
                            End Try
                            If sPart.Length > 0 Then
                                If gConType = "DAT" Then
                                    sPart = "SELECT 'Event-Based Schedule',EventName," & sPart & "'" & sOwner & "' "
                                Else
                                    sPart = "SELECT 'Event-Based Schedule',CAST(EventName AS VARCHAR(255))," & sPart & "'" & sOwner & "' "
                                End If
                            Else
                                If gConType = "DAT" Then
                                    sPart = "SELECT 'Event-Based Schedule',EventName,'" & sOwner & "' "
                                Else
                                    sPart = "SELECT 'Event-Based Schedule',CAST(EventName AS VARCHAR(255)),'" & sOwner & "' "
                                End If
                            End If

                    End Select

                    ' The rebuilt select list goes back in front of the original FROM clause.
                    SQLpart = sPart & sTable

                    SQL &= SQLpart & System.Environment.NewLine & " UNION " & System.Environment.NewLine

                    I += 1
                End If
            Next

            ' Each part ends with NewLine + " UNION " + NewLine, which is 11 characters. Cutting
            ' the last 8 removes "UNION" and the final newline and leaves the leading newline and
            ' space. If every part was empty, SQL is "", Substring gets -8 and throws into the
            ' Catch.
            SQL = SQL.Substring(0, SQL.Length - 8)

            Dim ds As DataSet = New DataSet
            Dim daOdbc As Data.Odbc.OdbcDataAdapter
            Dim daLocal As OleDb.OleDbDataAdapter

            Console.WriteLine(SQL)

            ' The adapter type follows the connection built earlier. Only one of cn and cn2 was
            ' ever assigned.
            If gConType = "DAT" Then
                cn2.Open()
                daLocal = New System.Data.OleDb.OleDbDataAdapter(SQL, cn2)
                daLocal.Fill(ds)
            Else
                cn.Open()
                daOdbc = New System.Data.Odbc.OdbcDataAdapter(SQL, cn)
                daOdbc.Fill(ds)
            End If

            ' Fill names the result table "Table". It is renamed here so that the grid and the XML
            ' export show the report name.
            ds.Tables(0).TableName = sName & " Contents"
            I = 0

            'change the column headings

            ds.Tables(0).Columns(0).ColumnName = "Schedule Type"
            ' The first two columns are renamed by position because, outside DAT, the name column
            ' is an unaliased CAST expression.
            ds.Tables(0).Columns(1).ColumnName = "Name"


            ' The remaining columns are matched by their lowercased name, and any name not listed
            ' keeps its database name.
            For I = 0 To ds.Tables(0).Columns.Count - 1
                Dim sCol As String = ds.Tables(0).Columns(I).ColumnName

                Select Case sCol.ToLower
                    Case "description"
                        ds.Tables(0).Columns(I).ColumnName = "Schedule Description"
                    Case "starttime"
                        ds.Tables(0).Columns(I).ColumnName = "Execution Time"
                    Case "databasepath"
                        ds.Tables(0).Columns(I).ColumnName = "Report Path"
                    Case "repeatinterval"
                        ds.Tables(0).Columns(I).ColumnName = "Repeat Interval"
                    Case "repeatuntil"
                        ds.Tables(0).Columns(I).ColumnName = "Repeat Until"
                    Case "lastrefreshed"
                        ds.Tables(0).Columns(I).ColumnName = "Last Refreshed"
                End Select

            Next

            ds.DataSetName = sName

            ' The whole DataSet is bound, so the grid starts at the table list. Expand(-1) opens
            ' every row, and hiding parent rows removes the navigation strip.
            myGrid.DataSource = ds
            myGrid.Expand(-1)
            myGrid.ColumnHeadersVisible = True
            myGrid.ReadOnly = True

            myGrid.ParentRowsVisible = False

            ' The printer is created only after the table has its final column names, so printed
            ' headings match the grid.
            DataGridPrinter1 = New DataGridPrinter(myGrid, PrintDocument1, ds.Tables(0))

            ' The form opens as an MDI child of oMain, titled with sName.
            Me.MdiParent = oMain
            Me.Text = "Smart Folder Report [" & sName & "]"
            Me.Label1.Text = sName
            Me.Show()

        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, Reflection.MethodBase.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)

        Finally
            If Not cn Is Nothing Then cn.Close()
            If Not cn2 Is Nothing Then cn2.Close()
        End Try
    End Function

    Private Sub frmSmartReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatForWinXP(Me)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Resetting the page and row counters lets a second print start again from the first row
        ' instead of where the last job stopped.
        DataGridPrinter1.PageNumber = 1
        DataGridPrinter1.RowCount = 0
        PrintDialog1.Document = PrintDocument1

        ' The job is sent only on OK. Cancel leaves PrintDocument1 untouched.
        Dim r As DialogResult = PrintDialog1.ShowDialog()
        If r = DialogResult.OK Then
            PrintDocument1.Print()
        End If
    End Sub

    ''' <summary>
    ''' The title is drawn at Label1's on-screen position, pushed down by the page's top margin,
    ''' with the text indented 50 pixels inside the background box.
    ''' </summary>
    Private Sub DrawTopLabel(ByVal g As Graphics)

        ' Draw the background rectangle and text.
        Dim TopMargin As Int32 = PrintDocument1.DefaultPageSettings.Margins.Top
        Dim bBack As New SolidBrush(Label1.BackColor)
        Dim bFore As New SolidBrush(Label1.ForeColor)
        g.FillRectangle( _
            bBack, Label1.Location.X, Label1.Location.Y + TopMargin, Label1.Size.Width, Label1.Size.Height)
        g.DrawString(Label1.Text, _
            Label1.Font, bFore, Label1.Location.X + 50, Label1.Location.Y + TopMargin, New StringFormat())
        bBack.Dispose()
        bFore.Dispose()

    End Sub

    ''' <summary>
    ''' Runs once per printed or previewed page. The title is redrawn on every page.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim g As Graphics = e.Graphics

        Call DrawTopLabel(g)

        ' Print the grid.
        Dim Reprint As Boolean = DataGridPrinter1.DrawDataGrid(g)
        ' DrawDataGrid returns True while rows remain. Setting HasMorePages makes the print system
        ' raise this event again for the next page.
        If Reprint Then
            e.HasMorePages = True
            DataGridPrinter1.PageNumber += 1
        End If

    End Sub

    ''' <summary>
    ''' PrintPreviewDialog1 uses PrintDocument1 and runs the same PrintPage handler, so the counters
    ''' are reset here just as they are for printing.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        DataGridPrinter1.PageNumber = 1
        DataGridPrinter1.RowCount = 0
        PrintPreviewDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Returns the widest rendered text in the column, in pixels, plus the width of one space as a
    ''' margin. Example: values measuring 40.2 and 73.6 round up to 41 and 74, so the result is 74
    ''' plus the space width. A table with no rows returns only the margin.
    ''' </summary>
    Private Function LongestField(ByVal ds As DataSet, ByVal TableName As String, ByVal ColumnName As String) As Integer
        Dim MarginWidth As Integer = 0
        ' Create a Graphics object to measure the text's width.
        Dim gr As Graphics = myGrid.CreateGraphics()

        ' See how many pixels are needed for the margin.
        Dim margin As Integer = Math.Ceiling(gr.MeasureString(" ", myGrid.Font).Width)

        Dim i As Integer = 0
        Dim width As Integer
        Dim txt As String

        For i = 0 To ds.Tables(TableName).Rows.Count - 1
            txt = ds.Tables(TableName).Rows(i).Item(ColumnName).ToString

            ' Math.Ceiling rounds each measured width up, so the result never falls short of the
            ' text it has to fit.
            width = Math.Ceiling(gr.MeasureString(txt, myGrid.Font).Width)
            If width > MarginWidth Then MarginWidth = width
        Next

        Return MarginWidth + margin
    End Function

    Private Sub cmdExport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdExport.Click
        'export it to an XML file
        Dim oDialog As SaveFileDialog = New SaveFileDialog

        Try
            With oDialog
                .CheckFileExists = False
                .DefaultExt = "xml"
                .Filter = "XML File|*.xml"
                .Title = "Export Smart Folder Report..."
                ' The dialog result is not checked. A cancel leaves FileName empty, and the next
                ' check catches that.
                .ShowDialog()

                Dim sPath As String = .FileName

                If sPath.Length = 0 Then Return

                Dim oDs As DataSet
                ' DataSource holds the DataSet bound by _ViewReport, headings already renamed.
                ' Before _ViewReport has run it is Nothing, and WriteXml throws into the Catch
                ' below.
                oDs = myGrid.DataSource

                oDs.WriteXml(sPath)

                MessageBox.Show("Report exported successfully!", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End With
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, Reflection.MethodBase.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
        End Try
    End Sub
End Class
