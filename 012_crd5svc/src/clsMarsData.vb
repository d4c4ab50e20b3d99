Imports ADODB
''' <summary>
''' Runs every database read and write the service makes against the Jet file crdlive.dat, which
''' lives beside the executable. _GetData returns a read-only recordset and _WriteData runs one
''' action statement and reports success. _CleanDB purges rows keyed 99999 and fills null flags,
''' using _WriteData. Each call opens a fresh connection in the shared oCon field. _CreateDataID
''' supplies numeric IDs for new rows.
''' </summary>
Public Class clsMarsData
    Dim sPath As String
    Dim oRs As ADODB.Recordset
    Dim gCon As String
    Dim oCon As Connection
    ''' <summary>
    ''' The connection stays open because the returned recordset still reads through it. Any failure
    ''' in opening or querying yields Nothing, so callers must test for Nothing first.
    ''' </summary>
    Public Function _GetData(ByVal sQuery As String, Optional ByVal oCursorType As CursorTypeEnum = CursorTypeEnum.adOpenForwardOnly) As Recordset
        Dim oData As Recordset = New ADODB.Recordset

        oCon = New ADODB.Connection

        Try
            With oCon
                .Mode = ADODB.ConnectModeEnum.adModeReadWrite
                .Open(gCon)
            End With


            With oData
                .Open(sQuery, oCon, oCursorType, _
                LockTypeEnum.adLockReadOnly)
            End With

            Return oData
        Catch ex As Exception
            Try
                oCon.Close()
                oCon = Nothing
            Catch
            End Try
            Return Nothing
        End Try

    End Function

    Public Function _DisposeRecordset(ByVal oRs As Recordset)
        On Error Resume Next
        oRs = Nothing
    End Function

    Public Function _WriteData(ByVal sQuery As String, Optional ByVal ShowError As Boolean = True) As Boolean

        Dim oData As Recordset = New ADODB.Recordset

        oCon = New ADODB.Connection

        Try
            With oCon
                .Mode = ADODB.ConnectModeEnum.adModeShareDenyNone
                .Open(gCon)
            End With

            oCon.Execute(sQuery)

            oCon.Close()

            oCon = Nothing

            Return True
        Catch ex As Exception
            ' Close can itself throw when Open never succeeded, so it is wrapped to keep the
            ' result False.
            Try
                oCon.Close()
                oCon = Nothing
            Catch
            End Try
            Return False
        End Try

    End Function
    
    ''' <summary>
    ''' A failing statement only makes _WriteData return False, so the remaining statements still
    ''' run.
    ''' </summary>
    Public Sub _CleanDB()
        Dim oData As New clsMarsData
        On Error Resume Next
        With oData
            ._WriteData("DELETE FROM ReportAttr WHERE PackID = 99999")
            ._WriteData("DELETE FROM ReportParameter WHERE ReportID = 99999")
            ._WriteData("DELETE FROM Tasks WHERE ScheduleID = 99999")
            ._WriteData("DELETE FROM DestinationAttr WHERE ReportID = 99999")
            ._WriteData("DELETE FROM DestinationAttr WHERE PackID = 99999")
            ._WriteData("DELETE FROM PrinterAttr WHERE DestinationID = 99999")
            ._WriteData("DELETE FROM ScheduleOptions WHERE ScheduleID = 99999")
            ._WriteData("DELETE FROM DynamicAttr WHERE ReportID = 99999")
            ._WriteData("DELETE FROM DynamicLink WHERE ReportID = 99999")
            ._WriteData("UPDATE ReportAttr SET PackID = 0 WHERE PackID IS NULL")
            ._WriteData("UPDATE ReportAttr SET Dynamic = 0 WHERE Dynamic IS NULL")
            ._WriteData("DELETE FROM PackagedReportAttr WHERE PackID = 99999")
            ._WriteData("DELETE FROM ReportOptions WHERE DestinationID = 99999 or ReportID = 99999")
            ._WriteData("DELETE FROM SubReportParameters WHERE ReportID = 99999")
            ._WriteData("DELETE FROM SubReportParameters WHERE ReportID = 99999")

        End With

    End Sub

    Public Function _CreateDataID() As Long
        Dim TimeFirst As Date
        Dim TimeLast As Date = #2/27/1977#
        TimeFirst = TimeLast
        ' The pause keeps consecutive calls on one thread at least a second apart, so they yield
        ' different values.
        Threading.Thread.Sleep(1000)
        TimeLast = Date.Now

        Dim TimeDifference As TimeSpan = TimeLast.Subtract(TimeFirst)

        ' Seconds since the fixed reference date, rounded to Long: 86,400.4 seconds after it gives
        ' 86400.
        Return TimeDifference.TotalSeconds

    End Function

    Public Sub New()
        sPath = System.Reflection.Assembly.GetExecutingAssembly.Location
        ' Turns C:\Svc\crd5svc.exe into C:\Svc, so the data source becomes C:\Svc\crdlive.dat. The
        ' match is case-sensitive, so a renamed executable keeps its full path.
        sPath = sPath.Replace(IO.Path.DirectorySeparatorChar & "crd5svc.exe", String.Empty)

        gCon = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sPath & "\crdlive.dat;Persist Security Info=False"
    End Sub
End Class
