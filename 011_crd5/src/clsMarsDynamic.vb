''' <summary>
''' Both methods read the first DynamicLink row for a report, add a filter on that row's keycolumn,
''' and open an ADODB connection from the row's pipe-separated constring. A failure fills the global
''' gError fields and returns Nothing.
''' </summary>
Public Class clsMarsDynamic
    ''' <summary>
    ''' Helper used only to read DynamicLink rows from the application's own data store.
    ''' </summary>
    Dim oData As New clsMarsData


    ''' <summary>
    ''' Returns sIn, whose placeholders are written as &lt;[x]column&gt; or &lt;[x]table.column&gt;,
    ''' or returns Nothing when any step throws.
    ''' </summary>
    Public Function _CreateDynamicString(ByVal sIn As String, ByVal nID As Integer, _
    ByVal sKey As String, ByVal sValue As String) As Object
        Dim sCol As String
        Dim oRs As New ADODB.Recordset
        Dim cn As New ADODB.Connection
        Dim sSQL As String
        Dim oRsLink As ADODB.Recordset
        Dim sCon, sSplit As String

        Dim sServer, sUser, sPassword As String

        Dim sCol2 As String

        Dim x, I As Integer

        sSQL = "SELECT * FROM DynamicLink WHERE ReportID = " & nID

        ' The cursor is forward-only and only the current row is read, so just the first link row
        ' for the report is used.
        oRsLink = oData._GetData(sSQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        I = 0

        ' The inner Try sends a value that Int32.Parse accepts into the filter unquoted. Any other
        ' value goes through SQLPrepare and is wrapped in single quotes, so "42" stays 42 and "AB"
        ' becomes 'AB'. The numbered labels let Erl() in the handler report where execution
        ' stopped.
        Try
10:         If Not oRsLink Is Nothing Then
20:             If oRsLink.EOF = False Then
30:                 sSQL = oRsLink("linksql").Value
40:                 sCon = oRsLink("constring").Value


50:                 Try
60:                     Int32.Parse(sValue)
70:                 Catch
71:                     sValue = SQLPrepare(sValue)
80:                     sValue = "'" & sValue & "'"
90:                 End Try

                    ' Everything before the first "from" is dropped and replaced with SELECT *, so
                    ' any column can be looked up by name. For example, "SELECT name FROM t" with
                    ' keycolumn id and value 5 becomes "SELECT * FROM t WHERE id = 5".
                    Dim nPos As Integer
100:                If sSQL.ToLower.IndexOf("where") < 0 Then
110:                    sSQL = sSQL & " WHERE " & oRsLink("keycolumn").Value & " = " & sValue
120:                Else
130:                    sSQL = sSQL & " AND " & oRsLink("keycolumn").Value & " = " & sValue
140:                End If

150:                nPos = sSQL.ToLower.IndexOf("from")

160:                sSQL = sSQL.Substring(nPos, sSQL.Length - nPos)

170:                sSQL = "SELECT * " & sSQL

                    ' constring holds server|user|password. With fewer than three pieces the
                    ' indexing throws, and the outer handler catches it.
                    Dim s_sCon() As String = sCon.Split("|")

180:                sServer = s_sCon(0)
190:                sUser = s_sCon(1)
200:                sPassword = s_sCon(2)

210:                cn.Open(sServer, sUser, sPassword)
                    Try

220:                oRs.Open(sSQL, cn, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

230:                If oRs.EOF = False Then
                        'we got a row back...substitute each placeholder from it
                        Dim sOrigData As String

240:                    While Not sIn.IndexOf("<[x]") = -1
250:                        x = sIn.IndexOf("<[x]")
260:                        I = sIn.IndexOf(">", x) + 1
270:                        sOrigData = sIn.Substring(x, I - x)

280:                        sCol = sOrigData.Replace("<[x]", String.Empty).Replace(">", String.Empty)


310:                        If sCol.IndexOf(".") > -1 Then
320:                            sSplit = sCol.Split(".")(0)
330:                            sCol2 = sCol.Split(".")(1)
340:                        Else
350:                            sCol2 = sCol
                                sSplit = String.Empty
360:                        End If

370:                        Try
380:                            sIn = sIn.Replace(sOrigData, oRs(sCol2).Value)
390:                        Catch
400:                            If sSplit.Length > 0 Then
410:                                sIn = sIn.Replace(sOrigData, oRs(sSplit & "." & sCol2).Value)
                                Else
                                    Throw
420:                            End If
430:                        End Try
440:                    End While
450:                End If

460:                oRs.Close()
                    Finally
                        cn.Close()
                    End Try

470:            End If
490:        End If

500:        Return sIn
        Catch ex As Exception
            ' Erl() gives the last label reached. If cn.Open fails, the recorded line is 210.
            gErrorDesc = ex.Message
            gErrorLine = Erl()
            gErrorSource = System.Reflection.MethodInfo.GetCurrentMethod.Name
            gErrorNumber = Err.Number

            ' Nothing marks failure. It differs from the sIn string returned on success.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the first column of every row the link query yields. It never returns an empty
    ''' array: the caller gets one empty string when there is no link row or no data.
    ''' </summary>
    Public Function _GetDynamicData(ByVal nID As String, ByVal sKey As String, ByVal sValue As String) As String()
        Try
            Dim oRs As New ADODB.Recordset
            Dim cn As New ADODB.Connection
            Dim sSQL As String
            Dim oRsLink As ADODB.Recordset
            Dim sCon As String
            ' Grows by one slot per row through ReDim Preserve. When a value is null, the IsNull
            ' helper is given "" to use instead.
            Dim sData() As String
            Dim I As Integer

            ' Val reads leading digits, so "12abc" gives 12 and a non-numeric nID gives 0.
            sSQL = "SELECT * FROM DynamicLink WHERE ReportID = " & Val(nID)

            oRsLink = oData._GetData(sSQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            I = 0

10:         If Not oRsLink Is Nothing Then
20:             If oRsLink.EOF = False Then
30:                 sSQL = oRsLink("linksql").Value
40:                 sCon = oRsLink("constring").Value

50:                 Try
60:                     Int32.Parse(sValue)
70:                 Catch
                        ' Same rule as in _CreateDynamicString: a non-integer key is passed
                        ' through SQLPrepare and then quoted. Here the link SQL keeps its own
                        ' column list.
                        sValue = SQLPrepare(sValue)
80:                     sValue = "'" & sValue & "'"
90:                 End Try

100:                If sSQL.ToLower.IndexOf("where") < 0 Then
110:                    sSQL = sSQL & " WHERE " & oRsLink("keycolumn").Value & " = " & sValue
120:                Else
130:                    sSQL = sSQL & " AND " & oRsLink("keycolumn").Value & " = " & sValue
140:                End If


                    ' A failed debug write is ignored, so logging never stops the query. Each
                    ' entry is appended to dynamic_debug.log under sAppPath with the current time.
                    Try
                        SaveTextToFile(Now & " " & sSQL, sAppPath & "dynamic_debug.log", "", True)
                    Catch
                    End Try

150:                cn.Open(sCon.Split("|")(0), sCon.Split("|")(1), sCon.Split("|")(2))
                    Try
160:                oRs.Open(sSQL, cn)

161:                If oRs.EOF = True Then SaveTextToFile(Now & " " & "LinkSQL Returned no data", sAppPath & "dynamic_debug.log", "", True)

170:                While oRs.EOF = False
180:                    ReDim Preserve sData(I)
190:                    sData(I) = IsNull(oRs(0).Value, "")
200:                    oRs.MoveNext()

210:                    I += 1
220:                End While

230:                oRs.Close()
                    Finally
                        cn.Close()
                    End Try

240:            End If
250:        End If

260:        If sData Is Nothing Then
270:            ReDim sData(0)
280:            sData(0) = String.Empty
290:        End If

300:        Return sData
        Catch ex As Exception
            ' Details are left in the globals for the caller to read, as in _CreateDynamicString.
            gErrorDesc = ex.Message
            gErrorLine = Erl()
            gErrorSource = System.Reflection.MethodInfo.GetCurrentMethod.Name
            gErrorNumber = Err.Number

            ' Nothing here differs from the one-element empty result returned when the query
            ' succeeds but finds nothing.
            Return Nothing
        End Try
    End Function
End Class
