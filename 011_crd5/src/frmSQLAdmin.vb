Imports Microsoft.Win32

Public Class frmSQLAdmin

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub frmSQLAdmin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatForWinXP(Me)
    End Sub

    ''' <summary>
    ''' Go is unlocked on the outcome of UcDSN._Validate alone, so a migration can be started once
    ''' the DSN fields pass validation even if the test connection below never opens.
    ''' </summary>
    Private Sub cmdTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTest.Click
        Dim dsnOK As Boolean


        dsnOK = UcDSN._Validate()

        If dsnOK = False Then
            cmdGo.Enabled = False
            Exit Sub
        Else
            cmdGo.Enabled = True
        End If

        ' The connection is opened only to read its default database into txtDBName; any failure
        ' is swallowed and the box keeps whatever it showed before.
        Try
            Dim oCon As New ADODB.Connection

            oCon.Open(UcDSN.cmbDSN.Text, UcDSN.txtUserID.Text, UcDSN.txtPassword.Text)
            txtDBName.Text = oCon.DefaultDatabase
            oCon.Close()
        Catch : End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the target schema: existing tables are dropped, the batches of crd.sql are run, and
    ''' _UpgradeCRDDb is then called with a connection string. With no sCon the UcDSN fields supply
    ''' DSN, user and password; returns False if the script is empty or a batch fails for any reason
    ''' other than an existing object.
    ''' </summary>
    Public Function _CreateDataTables(Optional ByVal sCon As String = "", Optional ByVal ToLocalSQL As Boolean = False) As Boolean
        Dim oUI As New clsMarsUI
        Dim ok As Boolean
        Dim i As Integer = 1
        Dim oCon As ADODB.Connection
        Dim SQL As String
        Dim sTable As String
        Dim sCrdCon As String
        Dim oData As clsMarsData = New clsMarsData
        Dim oTmp As ComboBox
        Dim sCrd As String
        Dim x As Integer

        ' Marks the app busy; the matching AppStatus(False) is near the end of the method.
        MarsCommon.AppStatus(True)

        ' This ComboBox is never added to the form; it only holds the table names that _GetTables
        ' puts into its Items.
        oTmp = New ComboBox
        oCon = New ADODB.Connection

        ' Three sources: the form's DSN fields, a passed connection string, or, with ToLocalSQL, a
        ' passed string whose table list is not read because nothing is dropped in that case.
        If sCon.Length = 0 Then
            With UcDSN
                oData._GetTables(oTmp, .cmbDSN.Text, .txtUserID.Text, .txtPassword.Text)

                oCon.Open(.cmbDSN.Text, .txtUserID.Text, .txtPassword.Text)
            End With
        Else
            If ToLocalSQL = False Then
                oData._GetTables(oTmp, sCon)
                oCon.Open(sCon)
            Else
                oCon.Open(sCon)
            End If
        End If

        'drop the SQL tables first
        If Not ToLocalSQL Then
            ' Every table the target already has is dropped so the script recreates it empty; a
            ' table that cannot be dropped does not stop the run.
            With oTmp.Items
                For i = 0 To .Count - 1
                    sTable = .Item(i)
                    Try
                        oCon.Execute("DROP TABLE " & sTable)
                    Catch : End Try
                Next
            End With
        End If

        _Delay(5)

        ' The same crd.sql in the application folder drives both this method and _ReturntoDat.
        sCrd = ReadTextFromFile(sAppPath & "crd.sql")

        If sCrd.Length = 0 Then
            oCon.Close()
            MarsCommon.AppStatus(False)
            Return False
        End If

        ' GO is a batch separator understood by client tools rather than a T-SQL statement, so the
        ' script is cut at each GO and each piece is sent as its own Execute.
        Dim sData() As String = Split(sCrd, "GO")

        i = 0

        For Each stmt As String In sData

            oUI._BusyProgress(i / sData.GetUpperBound(0) * 100, "Creating tables...")

            ' Pieces of zero length are skipped, such as the one that appears when GO is the very
            ' last text in the file.
            If stmt.Length > 0 Then
                Try

                    oCon.Execute(stmt)
                Catch ex As Exception
                    ' A table that already exists is not an error here; any other failure is
                    ' reported through _ErrorHandle and ends the method with False.
                    If ex.Message.IndexOf("There is already an object named") = -1 Then
                        _ErrorHandle(ex.Message, Err.Number, Reflection.MethodBase.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace))
                        oCon.Close()
                        MarsCommon.AppStatus(False)
                        Return False
                    End If
                End Try
            End If

            i += 1
        Next

        ' Outside the local case the string handed to _UpgradeCRDDb uses the MSDASQL provider over
        ' the DSN, user and password typed into UcDSN.
        If ToLocalSQL = False Then
            sCrdCon = "Provider=MSDASQL.1;Password=" & UcDSN.txtPassword.Text & ";Persist Security Info=True;" & _
            "User ID=" & UcDSN.txtUserID.Text & ";Data Source=" & UcDSN.cmbDSN.Text
        Else
            sCrdCon = sCon
        End If


        ' _UpgradeCRDDb is given a connection string, not oCon, so it works over a connection of
        ' its own.
        oData._UpgradeCRDDb(sCrdCon)

        _Delay(5)

        oCon.Close()

        MarsCommon.AppStatus(False)

        Return True
    End Function
    ''' <summary>
    ''' Rebuilds the Jet file crdlive.dat from crd.sql and fills it with rows read through
    ''' oData._GetData. sLivePath, when given, is a folder, and crdlive.dat is appended to it. When
    ''' SetSys is True the connection type is saved as DAT and the app restarts.
    ''' </summary>
    Public Function _ReturntoDat(ByVal SetSys As Boolean, Optional ByVal sLivePath As String = "") As Boolean
        Dim i As Integer = 1
        Dim oTmp As New ComboBox
        Dim oData As New clsMarsData
        Dim oCon As New ADODB.Connection
        Dim oRs As ADODB.Recordset
        Dim sCon As String
        Dim sAccCon As String
        Dim oUI As New clsMarsUI
        Dim SQL As String
        Dim oValue As Object
        Dim oItems As ComboBox.ObjectCollection
        Dim oSplit() As String
        Dim sTable As String

        Try

            ' A missing crdlive.dat is first created as a copy of crd.dat, so there is always a
            ' file for the Jet provider to open.
            If sLivePath.Length = 0 Then
                If IO.File.Exists(sAppPath & "crdlive.dat") = False Then
                    IO.File.Copy(sAppPath & "crd.dat", sAppPath & "crdlive.dat", True)
                End If
                sLivePath = sAppPath & "crdlive.dat"
            Else
                If IO.File.Exists(sLivePath & "\crdlive.dat") = False Then
                    IO.File.Copy(sAppPath & "crd.dat", sLivePath & "\crdlive.dat", True)
                End If
                sLivePath = sLivePath & "\crdlive.dat"
            End If

            sAccCon = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sLivePath & ";Persist Security Info=False"

            ' The table list comes from the Jet file itself, so both the drops and the later copy
            ' cover only the tables that file already held.
            oData._GetTables(oTmp, sAccCon)

            With oTmp.Items
                oCon.Open(sAccCon)

                'drop all the access tables
                For i = 0 To .Count - 1
                    ' Drop failures are ignored, as in _CreateDataTables.
                    sTable = .Item(i)
                    SQL = "DROP TABLE " & sTable
                    Try
                        oCon.Execute(SQL)
                    Catch : End Try
                Next

                SQL = ReadTextFromFile(sAppPath & "crd.sql")

                If SQL.Length = 0 Then
                    Return False
                End If

                Dim sData() As String = Split(SQL, "GO")

                i = 0

                For Each stmt As String In sData

                    oUI._BusyProgress(i / sData.GetUpperBound(0) * 100, "Creating tables...")

                    If stmt.Trim.Length > 0 Then

                        Try
                            ' The SQL Server script is rewritten before Jet runs it. For example,
                            ' "[Name] [varchar] (50) NULL DEFAULT 0" becomes "[name] varchar (50)
                            ' ", because the text is lowercased, DEFAULT 0 is removed, the
                            ' brackets around type names are stripped and every "null" is deleted.
                            stmt = stmt.Replace("DEFAULT 0", String.Empty)

                            stmt = stmt.ToLower.Replace("[int]", "int").Replace("[varchar]", "varchar").Replace("[text]", "text").Replace("[datetime]", "datetime").Replace("[float]", "float")

                            stmt = stmt.ToLower.Replace("null", "")

                            oCon.Execute(stmt)
                        Catch ex As Exception
                            If ex.Message.IndexOf("There is already an object named") = -1 Then
                                _ErrorHandle(ex.Message, Err.Number, Reflection.MethodBase.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace))
                                Return False
                            End If
                        End Try
                    End If

                    i += 1
                Next

                System.Threading.Thread.Sleep(3000)

                'everything should be clear, now lets fill the tables in access from SQL

                oData._UpgradeCRDDb(sAccCon)

                System.Threading.Thread.Sleep(3000)

                ' i is reused from zero here, so the progress value restarts for the copy phase.
                For i = 0 To .Count - 1
                    SQL = ""
                    sTable = .Item(i)

                    ' tmpfolders is left empty after the rebuild; its rows are never copied.
                    If sTable.ToLower = "tmpfolders" Then Continue For

                    ' Rows are read through oData._GetData, not oCon, while the inserts go to the
                    ' Jet file through oCon.
                    oRs = oData._GetData("SELECT * FROM " & sTable)

                    If oRs Is Nothing Then Continue For

                    oUI._BusyProgress(i / .Count * 100, "Copying table " & sTable & "...")

                    Do While oRs.EOF = False
                        SQL = ""

                        For n As Integer = 0 To oRs.Fields.Count - 1
                            ' A null field becomes an empty string before SQLPrepare, so every
                            ' value from here on is treated as text.
                            oValue = SQLPrepare(IsNull(oRs.Fields(n).Value, ""))

                            ' The date branch tests adDate and further raw type codes; a value
                            ' that parses is rebuilt from ConDate and ConTime, joined by a space.
                            If oRs.Fields(n).Type = ADODB.DataTypeEnum.adDate Or _
                            oRs.Fields(n).Type = 133 Or _
                            oRs.Fields(n).Type = 134 Or _
                            oRs.Fields(n).Type = 135 Then

                                Try
                                    Date.Parse(oValue)
                                    ' RepeatUntil keeps its text as read and is not reformatted.
                                    If oRs.Fields(n).Name <> "RepeatUntil" Then
                                        oValue = ConDate(oValue) & " " & ConTime(oValue)
                                    End If
                                Catch
                                    ' A date that does not parse, including the empty string from
                                    ' a null, is replaced by the current date and time.
                                    oValue = ConDateTime(Now)
                                End Try

                            ElseIf oRs.Fields(n).Type = ADODB.DataTypeEnum.adBigInt Or _
                            oRs.Fields(n).Type = ADODB.DataTypeEnum.adDouble Or _
                            oRs.Fields(n).Type = ADODB.DataTypeEnum.adDouble Or _
                            oRs.Fields(n).Type = ADODB.DataTypeEnum.adInteger Or _
                            oRs.Fields(n).Type = 131 Or _
                            oRs.Fields(n).Type = ADODB.DataTypeEnum.adSingle Or _
                            oRs.Fields(n).Type = ADODB.DataTypeEnum.adSmallInt Or _
                            oRs.Fields(n).Type = ADODB.DataTypeEnum.adTinyInt Or _
                            oRs.Fields(n).Type = 139 Then
                                ' Double.Parse is only a test and its result is discarded: "42"
                                ' or "2.5" stays as read, while "" or text that is not a number
                                ' becomes 0.
                                Try
                                    Double.Parse(oValue)
                                Catch ex As Exception
                                    oValue = 0
                                End Try
                            End If

                            ' Every value is quoted, whatever its type, so a row (7, abc) ends up
                            ' as VALUES ('7','abc').
                            SQL &= "'" & oValue & "',"
                        Next

                        ' Drops the comma left after the last value.
                        SQL = SQL.Substring(0, SQL.Length - 1)

                        SQL = "INSERT INTO " & sTable & " VALUES (" & SQL & ")"

                        ' A row that fails to insert is skipped silently and the copy moves on to
                        ' the next row.
                        Try
                            oCon.Execute(SQL)
                        Catch

                        End Try

                        oRs.MoveNext()
                    Loop

                    oRs.Close()
                Next

            End With

            oCon.Close()

            oUI._BusyProgress(90, "Saving settings...")

            oUI._BusyProgress(100, "Ready", True)

            If SetSys = True Then
                oUI._SaveRegistry(Registry.LocalMachine, sKey, "ConType", "DAT")
                MessageBox.Show("CRD will now exit so that you can log into the new system", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' The new instance is launched before Application.Exit, so the restart does not
                ' depend on code running after the exit.
                Process.Start(sAppPath & "crd5.exe")
                Application.Exit()
            End If

            Return True
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, Reflection.MethodBase.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace))
            Return False
        Finally
            If oCon.State = ADODB.ObjectStateEnum.adStateOpen Then oCon.Close()
        End Try

    End Function
    ''' <summary>
    ''' Copies every row of every table that the target already has, reading each table with
    ''' oData._GetData and inserting into the target through oCon. The target is the UcDSN data
    ''' source unless sCon is given. It assumes _CreateDataTables has already built matching empty
    ''' tables, because each INSERT lists values by position and names no columns.
    ''' </summary>
    Public Function _CopyData(Optional ByVal sCon As String = "") As Boolean
        Dim i As Integer
        Dim SQL As String
        Dim oValue As Object
        Dim sCrdCon As String
        Dim oData As clsMarsData = New clsMarsData
        Dim oTmp As ComboBox = New ComboBox
        Dim oCon As ADODB.Connection = New ADODB.Connection
        Dim sTable As String
        Dim oItems As ComboBox.ObjectCollection
        Dim ok As Boolean = True
        Dim oRs As ADODB.Recordset
        Dim oUI As New clsMarsUI

        If sCon.Length = 0 Then
            oData._GetTables(oTmp, UcDSN.cmbDSN.Text, UcDSN.txtUserID.Text, UcDSN.txtPassword.Text)
            oCon.Open(UcDSN.cmbDSN.Text, UcDSN.txtUserID.Text, UcDSN.txtPassword.Text)
        Else
            oData._GetTables(oTmp, sCon)
            oCon.Open(sCon)
        End If

        oItems = oTmp.Items

        For i = 0 To oItems.Count - 1
            SQL = ""

            sTable = CType(oItems.Item(i), String)
            ' A table that _GetData cannot read returns Nothing and is skipped.
            oRs = oData._GetData("SELECT * FROM " & sTable)
            If oRs Is Nothing Then Continue For

            ' Progress is the table's index against the table count: with 4 tables, the one at
            ' index 2 shows 50%.
            oUI._BusyProgress((i / oItems.Count) * 100, "Copying table " & sTable & "...")

            Do While oRs.EOF = False
                SQL = ""

                For n As Integer = 0 To oRs.Fields.Count - 1
                    oValue = SQLPrepare(IsNull(oRs.Fields(n).Value, ""))

                    If oRs.Fields(n).Type = ADODB.DataTypeEnum.adDate Or _
                    oRs.Fields(n).Type = 133 Or _
                    oRs.Fields(n).Type = 134 Then
                        Try
                            Date.Parse(oValue)
                            If oRs.Fields(n).Name <> "RepeatUntil" Then
                                oValue = ConDate(oValue) & " " & ConTime(oValue)
                            End If
                        Catch
                            oValue = ConDateTime(Now)
                        End Try

                    ElseIf oRs.Fields(n).Type = ADODB.DataTypeEnum.adBigInt Or _
                    oRs.Fields(n).Type = ADODB.DataTypeEnum.adDouble Or _
                    oRs.Fields(n).Type = ADODB.DataTypeEnum.adDouble Or _
                    oRs.Fields(n).Type = ADODB.DataTypeEnum.adInteger Or _
                    oRs.Fields(n).Type = 131 Or _
                    oRs.Fields(n).Type = ADODB.DataTypeEnum.adSingle Or _
                    oRs.Fields(n).Type = ADODB.DataTypeEnum.adSmallInt Or _
                    oRs.Fields(n).Type = ADODB.DataTypeEnum.adTinyInt Or _
                    oRs.Fields(n).Type = 139 Then
                        Try
                            Double.Parse(oValue)
                        Catch ex As Exception
                            oValue = 0
                        End Try

                    End If

                    SQL &= "'" & oValue & "',"
                Next

                SQL = SQL.Substring(0, SQL.Length - 1)

                SQL = "INSERT INTO " & sTable & " VALUES (" & SQL & ")"

                ' Failed inserts are written to the console; the copy carries on and the
                ' method returns False at the end.
                Try
                    oCon.Execute(SQL)
                Catch ex As Exception
                    Console.WriteLine(ex.Message)
                    ok = False
                End Try
                oRs.MoveNext()
            Loop

            oRs.Close()
        Next

        oCon.Close()

        oUI._BusyProgress(0, "Ready", True)

        Return ok
    End Function

    ''' <summary>
    ''' Runs the migration in order: create tables, copy data only if the create step succeeded,
    ''' save ODBC as the connection type with an MSDASQL string built from the DSN fields, then
    ''' restart the application.
    ''' </summary>
    Private Sub cmdGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGo.Click


        Try
            Dim sCon As String
            Dim oUI As New clsMarsUI

            oUI._BusyProgress(25, "Creating tables...")

            If _CreateDataTables() = True Then
                oUI._BusyProgress(50, "Copying data to database...")

                If _CopyData() = False Then
                    oUI._BusyProgress(0, "Ready", True)
                    Exit Sub
                End If

            Else
                oUI._BusyProgress(0, "Ready", True)
                Exit Sub
            End If

            oUI._BusyProgress(90, "Saving settings...")

            oUI._SaveRegistry(Registry.LocalMachine, sKey, "ConType", "ODBC")

            sCon = "Provider=MSDASQL.1;Password=" & UcDSN.txtPassword.Text & ";Persist Security Info=True;" & _
                "User ID=" & UcDSN.txtUserID.Text & ";Data Source=" & UcDSN.cmbDSN.Text

            ' The saved ConString is the same form of string that _CreateDataTables passes to
            ' _UpgradeCRDDb.
            oUI._SaveRegistry(Registry.LocalMachine, sKey, "ConString", sCon)

            oUI._BusyProgress(100, "Ready", True)

            MessageBox.Show("CRD will now exit so that you can log into the new system", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

            Process.Start(sAppPath & "crd5.exe")

            Application.Exit()

        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, Reflection.MethodBase.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace))
        End Try
    End Sub
    ''' <summary>
    ''' Creates a fresh CRD database on the local default SQL Server instance with Windows
    ''' authentication, replacing any existing one. Returns False through _ErrorHandle if anything
    ''' fails.
    ''' </summary>
    Public Function _CreateDatabase() As Boolean
        Dim SQL As String
        Dim sPath As String
        Dim sData As String
        Dim sLog As String
        Dim ok As Boolean
        Dim oCon As ADODB.Connection
        Dim i As Integer
        Dim sCon As String

        Try
            ok = True

            i = 1

            oCon = New ADODB.Connection

            ' Connects to master because the CRD database may not exist yet; Data Source is the
            ' machine name, so only the default instance on this computer is reached.
            sCon = "Provider=SQLOLEDB.1;Integrated Security=SSPI;Persist Security Info=False;" & _
            "Initial Catalog=master;Data Source=" & Environment.MachineName

            Try
                oCon.Open(sCon)
            Catch ex As Exception
                ' Only the message of the connection error is kept; the outer Catch reports it and
                ' returns False.
                Throw New Exception(ex.Message)
            End Try


            ' Data and log files go under Program Files in Microsoft SQL Server\MSSQL\Data.
            sPath = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
            sPath &= "\Microsoft SQL Server\MSSQL\Data\"


            Try
                ' Drops any existing CRD database first; an error, such as no database to drop, is
                ' ignored.
                oCon.Execute("DROP DATABASE CRD")
            Catch : End Try

            sData = sPath & "CRD_Data.MDF"
            sLog = sPath & "CRD_Log.LDF"

            ' Old MDF and LDF files left at these paths are deleted so CREATE DATABASE can write
            ' new files there; a delete that fails is ignored.
            Try
                If IO.File.Exists(sData) = True Then IO.File.Delete(sData)
                If IO.File.Exists(sLog) = True Then IO.File.Delete(sLog)
            Catch
            End Try


            ' Sizes given without a unit are in megabytes, so the data file starts at 10 MB and
            ' grows by 20 MB up to 100 MB, and the log starts at 5 MB and grows by 5 MB up to 25
            ' MB.
            SQL = "CREATE DATABASE CRD " & vbCrLf & _
                    "ON " & vbCrLf & _
                    "(NAME = CRD_Data," & vbCrLf & _
                    "FILENAME = '" & sData & "'," & vbCrLf & _
                    "SIZE = 10," & vbCrLf & _
                    "MAXSIZE = 100," & vbCrLf & _
                    "FILEGROWTH = 20 ) " & vbCrLf & _
                    "LOG ON " & vbCrLf & _
                    "( NAME = 'CRD_Log'," & vbCrLf & _
                    "FILENAME = '" & sLog & "'," & vbCrLf & _
                    "SIZE = 5MB, " & vbCrLf & _
                    "MAXSIZE = 25MB, " & vbCrLf & _
                    "FILEGROWTH = 5MB )"


            oCon.Execute(SQL)

            oCon.Close()

            _Delay(5)

            Return True
        Catch ex As Exception
            If oCon IsNot Nothing AndAlso oCon.State = ADODB.ObjectStateEnum.adStateOpen Then oCon.Close()
            _ErrorHandle(ex.Message, Err.Number, Reflection.MethodBase.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace))
            Return False
        End Try
    End Function


End Class
