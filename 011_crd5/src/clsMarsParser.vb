Public Class clsMarsParser

    ''' <summary>
    ''' Expands three kinds of token in a fixed order. Every &lt;[m]name&gt; is replaced by
    ''' _CalculateValue(name), then every &lt;[u]name&gt; by the formuladef stored for that name in
    ''' FormulaAttr, then every &lt;[d]...&gt; token by _GetDataItemValue. Because the passes run in
    ''' that order, a &lt;[d]&gt; token inside a formula definition gets expanded, but a &lt;[m]&gt;
    ''' token inside one is left as written.
    ''' </summary>
    Public Function _ParseString(ByVal sIn As String) As String

        Dim oData As clsMarsData
        Dim oRs As ADODB.Recordset
        Dim sWord, sSQL, sValue As String
        Dim iStartPos, iEndPos As Integer

        ' A token runs from its marker to the first '>' after it, so sWord keeps both markers, and
        ' Replace swaps every copy of that token at once. A marker with no later '>' ends the pass
        ' and stays in the text.
        Do Until sIn.IndexOf("<[m]") = -1
            iStartPos = sIn.IndexOf("<[m]")

            iEndPos = sIn.IndexOf(">", iStartPos) + 1
            If iEndPos = 0 Then Exit Do

            sWord = sIn.Substring(iStartPos, iEndPos - iStartPos)

            sValue = _CalculateValue(sWord.Replace("<[m]", "").Replace(">", ""))


            sIn = sIn.Replace(sWord, sValue)
        Loop

        oData = New clsMarsData

        'user formula
        Do While sIn.IndexOf("<[u]") > -1
            iStartPos = sIn.IndexOf("<[u]")

            iEndPos = sIn.IndexOf(">", iStartPos) + 1
            If iEndPos = 0 Then Exit Do

            sWord = sIn.Substring(iStartPos, iEndPos - iStartPos)

            Dim sFormula As String = sWord.Replace("<[u]", "").Replace(">", "")

            ' The formula name is passed through SQLPrepare before it is placed inside the quoted
            ' literal.
            sSQL = "SELECT * FROM FormulaAttr " & _
            "WHERE FormulaName ='" & SQLPrepare(sFormula) & "'"


            oRs = oData._GetData(sSQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            Try

                ' An unknown formula name or an error while reading ends the whole pass, so that
                ' token and any later <[u]> tokens stay in the text. A definition that itself
                ' holds <[u]> tokens is expanded on later rounds of the loop.
                If oRs.EOF = False Then
                    sIn = sIn.Replace(sWord, CStr(oRs("formuladef").Value))
                Else
                    oRs.Close()
                    Exit Do
                End If

            Catch ex As Exception
                Exit Do
            End Try

            oRs.Close()

        Loop

        'data item
        Do While sIn.IndexOf("<[d]") > -1
            iStartPos = sIn.IndexOf("<[d]")

            iEndPos = sIn.IndexOf(">", iStartPos) + 1
            If iEndPos = 0 Then Exit Do

            sWord = sIn.Substring(iStartPos, iEndPos - iStartPos)

            ' A new frmDataItems is created for each token and is given the whole token, markers
            ' included.
            Dim oDataItem As New frmDataItems

            sValue = oDataItem._GetDataItemValue(sWord)

            sIn = sIn.Replace(sWord, sValue)
        Loop

        Return sIn
    End Function

    ''' <summary>
    ''' Maps a token name to text. Names that produce a Date store it in sVal and fall through to
    ''' the final ConDate, which drops the time of day, while the others return their text directly.
    ''' A name that matches no case leaves sVal at its default Date value, and that value is what
    ''' gets formatted and returned.
    ''' </summary>
    Public Function _CalculateValue(ByVal sName As Object) As String
        Dim oDate As Date = Date.Now
        Dim nDay As Integer = oDate.DayOfWeek
        Dim sVal As Date

        Select Case sName
            Case "Yesterday"
                Dim dt As Date = Date.Now

                sVal = dt.AddDays(-1)
            Case "CurrentDate"
                Dim dt As Date = Date.Now

                sVal = dt.Date
            Case "CurrentTime"
                Dim dt As Date = Date.Now

                Return ConTime(dt)
            Case "CurrentDateTime"
                Dim dt As Date = Date.Now

                Return ConDate(dt) & " " & ConTime(dt)
            Case "CurrentMonth"
                Dim dt As Date = Date.Now

                Return dt.Month
            ' These three globals are returned as they stand, with no date formatting.
            Case "CurrentScheduleName"
                Return gScheduleName
            Case "Exported File Name"
                Return gExportedFileName
            Case "Key Parameter Value"
                Return gKeyValue
            Case "CurrentMonthName"
                Dim dt As Date = Date.Now

                Return dt.ToString("MMMM")
            Case "CurrentYear"
                Dim dt As Date = Date.Now

                Return dt.Year
            Case "CurrentDay"
                Dim dt As Date = Date.Now

                Return dt.Day
            Case "CurrentWeekDayName"
                Dim dt As Date = Date.Now

                Return dt.DayOfWeek.ToString


            ' Each weekday case walks from a start date to the target DayOfWeek (Sunday 0 to
            ' Saturday 6). It steps backward when the start day is later in the week than the
            ' target and forward otherwise. Last Week starts seven days back, so on a Wednesday,
            ' Monday Last Week starts at the previous Wednesday and steps back two days.
            Case "Monday Last Week"
                Dim dt As Date = Date.Now.AddDays(-7)

                If dt.DayOfWeek > DayOfWeek.Monday Then
                    Do Until dt.DayOfWeek = DayOfWeek.Monday
                        dt = dt.AddDays(-1)
                    Loop
                Else
                    Do Until dt.DayOfWeek = DayOfWeek.Monday
                        dt = dt.AddDays(1)
                    Loop
                End If

                sVal = dt
            Case "Tuesday Last Week"
                Dim dt As Date = Date.Now.AddDays(-7)

                If dt.DayOfWeek > DayOfWeek.Tuesday Then
                    Do Until dt.DayOfWeek = DayOfWeek.Tuesday
                        dt = dt.AddDays(-1)
                    Loop
                Else
                    Do Until dt.DayOfWeek = DayOfWeek.Tuesday
                        dt = dt.AddDays(1)
                    Loop
                End If

                sVal = dt
            Case "Wednesday Last Week"
                Dim dt As Date = Date.Now.AddDays(-7)

                If dt.DayOfWeek > DayOfWeek.Wednesday Then
                    Do Until dt.DayOfWeek = DayOfWeek.Wednesday
                        dt = dt.AddDays(-1)
                    Loop
                Else
                    Do Until dt.DayOfWeek = DayOfWeek.Wednesday
                        dt = dt.AddDays(1)
                    Loop
                End If

                sVal = dt
            Case "Thursday Last Week"
                Dim dt As Date = Date.Now.AddDays(-7)

                If dt.DayOfWeek > DayOfWeek.Thursday Then
                    Do Until dt.DayOfWeek = DayOfWeek.Thursday
                        dt = dt.AddDays(-1)
                    Loop
                Else
                    Do Until dt.DayOfWeek = DayOfWeek.Thursday
                        dt = dt.AddDays(1)
                    Loop
                End If

                sVal = dt
            Case "Friday Last Week"
                Dim dt As Date = Date.Now.AddDays(-7)

                If dt.DayOfWeek > DayOfWeek.Friday Then
                    Do Until dt.DayOfWeek = DayOfWeek.Friday
                        dt = dt.AddDays(-1)
                    Loop
                Else
                    Do Until dt.DayOfWeek = DayOfWeek.Friday
                        dt = dt.AddDays(1)
                    Loop
                End If

                sVal = dt
            Case "Saturday Last Week"
                Dim dt As Date = Date.Now.AddDays(-7)

                ' DayOfWeek never exceeds 6, so the Saturday cases always take the forward loop,
                ' which stops at once when the start day is already Saturday.
                If dt.DayOfWeek > DayOfWeek.Saturday Then
                    Do Until dt.DayOfWeek = DayOfWeek.Saturday
                        dt = dt.AddDays(-1)
                    Loop
                Else
                    Do Until dt.DayOfWeek = DayOfWeek.Saturday
                        dt = dt.AddDays(1)
                    Loop
                End If

                sVal = dt
            Case "Sunday Last Week"
                Dim dt As Date = Date.Now.AddDays(-7)

                ' Any start day other than Sunday steps back to the Sunday before it.
                If dt.DayOfWeek > DayOfWeek.Sunday Then
                    Do Until dt.DayOfWeek = DayOfWeek.Sunday
                        dt = dt.AddDays(-1)
                    Loop
                Else
                    Do Until dt.DayOfWeek = DayOfWeek.Sunday
                        dt = dt.AddDays(1)
                    Loop
                End If

                sVal = dt
            ' This Week starts from today. On a Sunday (0), Monday This Week takes the forward
            ' loop and returns tomorrow, while Sunday This Week returns today.
            Case "Monday This Week"
                Dim dt As Date = Date.Now

                If dt.DayOfWeek > DayOfWeek.Monday Then
                    Do Until dt.DayOfWeek = DayOfWeek.Monday
                        dt = dt.AddDays(-1)
                    Loop
                Else
                    Do Until dt.DayOfWeek = DayOfWeek.Monday
                        dt = dt.AddDays(1)
                    Loop
                End If

                sVal = dt
            Case "Tuesday This Week"
                Dim dt As Date = Date.Now

                If dt.DayOfWeek > DayOfWeek.Tuesday Then
                    Do Until dt.DayOfWeek = DayOfWeek.Tuesday
                        dt = dt.AddDays(-1)
                    Loop
                Else
                    Do Until dt.DayOfWeek = DayOfWeek.Tuesday
                        dt = dt.AddDays(1)
                    Loop
                End If

                sVal = dt
            Case "Wednesday This Week"
                Dim dt As Date = Date.Now

                If dt.DayOfWeek > DayOfWeek.Wednesday Then
                    Do Until dt.DayOfWeek = DayOfWeek.Wednesday
                        dt = dt.AddDays(-1)
                    Loop
                Else
                    Do Until dt.DayOfWeek = DayOfWeek.Wednesday
                        dt = dt.AddDays(1)
                    Loop
                End If

                sVal = dt
            Case "Thursday This Week"
                Dim dt As Date = Date.Now

                If dt.DayOfWeek > DayOfWeek.Thursday Then
                    Do Until dt.DayOfWeek = DayOfWeek.Thursday
                        dt = dt.AddDays(-1)
                    Loop
                Else
                    Do Until dt.DayOfWeek = DayOfWeek.Thursday
                        dt = dt.AddDays(1)
                    Loop
                End If

                sVal = dt
            Case "Friday This Week"
                Dim dt As Date = Date.Now

                If dt.DayOfWeek > DayOfWeek.Friday Then
                    Do Until dt.DayOfWeek = DayOfWeek.Friday
                        dt = dt.AddDays(-1)
                    Loop
                Else
                    Do Until dt.DayOfWeek = DayOfWeek.Friday
                        dt = dt.AddDays(1)
                    Loop
                End If

                sVal = dt
            Case "Saturday This Week"
                Dim dt As Date = Date.Now

                If dt.DayOfWeek > DayOfWeek.Saturday Then
                    Do Until dt.DayOfWeek = DayOfWeek.Saturday
                        dt = dt.AddDays(-1)
                    Loop
                Else
                    Do Until dt.DayOfWeek = DayOfWeek.Saturday
                        dt = dt.AddDays(1)
                    Loop
                End If

                sVal = dt
            Case "Sunday This Week"
                Dim dt As Date = Date.Now

                If dt.DayOfWeek > DayOfWeek.Sunday Then
                    Do Until dt.DayOfWeek = DayOfWeek.Sunday
                        dt = dt.AddDays(-1)
                    Loop
                Else
                    Do Until dt.DayOfWeek = DayOfWeek.Sunday
                        dt = dt.AddDays(1)
                    Loop
                End If

                sVal = dt
            Case "Month Start Last Month"
                ' AddMonths(-1) runs before day 1 is forced, so January rolls back to December of
                ' the previous year.
                Dim dt As Date = Date.Now.AddMonths(-1)

                dt = New Date(dt.Year, dt.Month, 1)

                sVal = dt
            ' Going back one day from the first of the current month gives the last day of the
            ' previous month, whatever its length. For example, the first of March gives the 28th
            ' or 29th of February.
            Case "Month End Last Month"
                Dim dt As Date = Date.Now

                dt = New Date(dt.Year, dt.Month, 1)

                sVal = dt

                sVal = sVal.AddDays(-1)
            Case "Year Start Last Year"
                Dim dt As Date = Date.Now

                dt = New Date(dt.Year - 1, 1, 1)

                sVal = dt
            Case "Start This Year"
                Dim dt As Date = Date.Now

                dt = New Date(dt.Year, 1, 1)

                sVal = dt
            Case "End Last Year"
                Dim dt As Date = Date.Now

                dt = New Date(dt.Year - 1, 12, 31)

                sVal = dt

            Case "Current Group Value"
                Return gGroupValue

        End Select

        Return ConDate(sVal.Date)

    End Function

    ''' <summary>
    ''' Creates every folder level of sPath that does not yet exist. A path starting with \\ is
    ''' treated as UNC: its server and share are kept as the fixed root, each later non-empty
    ''' segment is created in turn, and any exception is swallowed so True is always returned. Other
    ''' paths are built up one segment at a time and return False on the first exception.
    ''' </summary>
    Public Function _ParseDirectory(ByVal sPath As String) As Boolean
        Dim s As String
        Dim sSegment As String
        Dim i As Integer
        Dim s_Unc As String


        If sPath.StartsWith("\\") = True Then
            ' Splitting \\server\share\a\b gives "", "", server, share, a, b. The first four parts
            ' therefore rebuild the \\server\share\ root, and creation starts at index 4.
            Try
                'its a UNC path
                s_Unc = sPath.Split("\")(0) & _
                "\" & sPath.Split("\")(1) & _
                "\" & sPath.Split("\")(2) & _
                "\" & sPath.Split("\")(3) & "\"

                For i = 4 To sPath.Split("\").GetUpperBound(0)
                    sSegment = sPath.Split("\")(i)

                    ' Empty segments from doubled or trailing backslashes are skipped, so they add
                    ' no level.
                    If sSegment.Length > 0 Then
                        If System.IO.Directory.Exists(s_Unc & sSegment) = False Then
                            System.IO.Directory.CreateDirectory(s_Unc & sSegment)
                        End If

                        s_Unc = s_Unc & sSegment & "\"
                    End If
                Next
            Catch : End Try
            Return True
        End If

        ' A path written with / (as on this system) starts at the root /.
        If sPath.StartsWith("/") Then s = "/"

        Try
            For Each sSegment In sPath.Split("\"c, "/"c)
                If sSegment.Length > 0 Then

                    ' Characters not allowed in folder names are stripped from each local segment.
                    ' The colon is kept, so a first segment C: becomes the root C:\, which already
                    ' exists. UNC segments are not stripped.
                    sSegment = sSegment.Replace("/", "").Replace("*", "").Replace(Chr(34), "").Replace("?", "").Replace("<", "").Replace(">", "").Replace("|", "")

                    ' s starts as Nothing, which concatenates as an empty string, so a relative
                    ' path such as Reports\Jan is built under the current directory.
                    s = s & sSegment & "\"
                    If System.IO.Directory.Exists(s) = False Then
                        System.IO.Directory.CreateDirectory(s)
                    End If
                End If

            Next

            Return True
        Catch : Return False
        End Try
    End Function
End Class
