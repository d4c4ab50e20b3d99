''' <summary>
''' Expands placeholder tokens in text in three passes, each looping until no token of its kind
''' remains. First, &lt;[m]name&gt; tokens become values that _CalculateValue computes from the
''' clock. Next, &lt;[u]name&gt; tokens are replaced with the definition stored for that name in the
''' FormulaAttr table. Last, &lt;[d]name&gt; tokens go to frmDataItems, which runs the item's stored
''' query. Because of this order, a formula definition may carry &lt;[d]&gt; or further &lt;[u]&gt;
''' tokens that later iterations expand, but an &lt;[m]&gt; token brought in by a formula is left as
''' it is.
''' </summary>
Public Class clsMarsParser

    Public Function _ParseString(ByVal sIn As String) As String
        Dim nStart As Integer
        Dim nEnd As Integer
        Dim sTemp As String
        Dim oData As clsMarsData
        Dim oRs As ADODB.Recordset
        Dim sSQL As String
        Dim sValue As String

        ' Each iteration takes the first token, from its marker to the first '>' after it.
        ' String.Replace then swaps every copy of that exact token at once, so a repeated token is
        ' evaluated once. A marker with no closing '>' gives nEnd 0 and ends this pass.
        While sIn.IndexOf("<[m]") > -1
            nStart = sIn.IndexOf("<[m]")
            nEnd = sIn.IndexOf(">", nStart) + 1
            If nEnd = 0 Then Exit While

            sTemp = sIn.Substring(nStart, nEnd - nStart)
            ' The name is the token with its marker and '>' stripped. For example
            ' "<[m]CurrentMonth>" yields "CurrentMonth", which becomes the current month number.
            sValue = _CalculateValue(sTemp.Replace("<[m]", String.Empty).Replace(">", String.Empty))

            sIn = sIn.Replace(sTemp, sValue)
        End While

        oData = New clsMarsData

        While sIn.IndexOf("<[u]") > -1
            nStart = sIn.IndexOf("<[u]")
            nEnd = sIn.IndexOf(">", nStart) + 1
            If nEnd = 0 Then Exit While

            sTemp = sIn.Substring(nStart, nEnd - nStart)
            Dim sFormulaName As String = sTemp.Replace("<[u]", String.Empty).Replace(">", String.Empty)

            sSQL = "SELECT * FROM FormulaAttr WHERE FormulaName ='" _
            & MarsCommon.SQLPrepare(sFormulaName) & "'"

            oRs = oData._GetData(sSQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            ' An unknown formula name or an error while reading ends the pass, and the token stays
            ' in the text, as in the editor.
            Try
                If oRs.EOF = False Then
                    ' Every copy of the token becomes the formuladefinition column of the first
                    ' matching row. The loop then searches again, so a definition that contains
                    ' another <[u]> token is expanded in a later iteration.
                    sIn = sIn.Replace(sTemp, oRs("formuladefinition").Value)
                Else
                    oRs.Close()
                    Exit While
                End If
            Catch ex As Exception
                If oRs IsNot Nothing Then oRs.Close()
                Exit While
            End Try

            ' Reached only after a successful replacement; the other branches close the recordset
            ' themselves before leaving the loop.
            oRs.Close()
        End While

        While sIn.IndexOf("<[d]") > -1
            nStart = sIn.IndexOf("<[d]")
            nEnd = sIn.IndexOf(">", nStart) + 1
            If nEnd = 0 Then Exit While

            sTemp = sIn.Substring(nStart, nEnd - nStart)
            ' A new frmDataItems is created for each token, and the whole token, markers included,
            ' is passed because _GetDataItemValue strips them itself.
            Dim oItems As New frmDataItems

            sValue = oItems._GetDataItemValue(sTemp)

            ' An unknown or failing data item comes back as an empty string, so its token is
            ' removed from the text rather than left in place as an unknown formula is.
            sIn = sIn.Replace(sTemp, sValue)
        End While

        Return sIn
    End Function

    ''' <summary>
    ''' Turns a placeholder name into text relative to the moment of the call. Time, month, year,
    ''' day and weekday names return at once. The other names set runDate and fall through to the
    ''' final ConDate call. Three names return an empty string, and a name that matches no case
    ''' leaves runDate at its default Date value.
    ''' </summary>
    Public Function _CalculateValue(ByVal sName As Object) As String
        Dim dateNow As Date = Date.Now
        Dim day As Integer = dateNow.DayOfWeek
        Dim runDate As Date

        Select Case sName
            Case "CurrentDate"
                runDate = Date.Now.Date
            Case "CurrentTime"
                runDate = Date.Now
                Return ConTime(runDate)
            Case "CurrentDateTime"
                runDate = Date.Now
                Return ConDate(runDate) & " " & ConTime(runDate)
            Case "CurrentMonth"
                dateNow = Date.Now
                Return dateNow.Month
            Case "CurrentScheduleName"
                Return ""
            Case "Exported File Name"
                Return ""
            Case "Key Parameter Value"
                Return ""
            Case "CurrentMonthName"
                dateNow = Date.Now
                Return dateNow.ToString("MMMM")
            Case "CurrentYear"
                dateNow = Date.Now
                Return dateNow.Year
            Case "CurrentDay"
                dateNow = Date.Now
                Return dateNow.Day
            Case "CurrentWeekDayName"
                dateNow = Date.Now
                Return dateNow.DayOfWeek.ToString

            ' Steps back seven days, then moves to Monday: from Tuesday to Saturday it walks back,
            ' otherwise it walks forward. Called on a Thursday, the date seven days earlier is a
            ' Thursday, and walking back three days gives that week's Monday. Called on a Sunday,
            ' the earlier Sunday (DayOfWeek 0) walks forward one day to the following Monday.
            Case "Monday Last Week"
                runDate = Date.Now
                runDate = runDate.AddDays(-7)

                If runDate.DayOfWeek > DayOfWeek.Monday Then
                    Do Until runDate.DayOfWeek = DayOfWeek.Monday
                        runDate = runDate.AddDays(-1)
                    Loop


                    ' Exit Select skips the forward loop below, so only one of the two loops runs.
                    Exit Select
                End If

                Do Until runDate.DayOfWeek = DayOfWeek.Monday
                    runDate = runDate.AddDays(1)
                Loop

            Case "Tuesday Last Week"
                runDate = Date.Now
                runDate = runDate.AddDays(-7)

                If runDate.DayOfWeek > DayOfWeek.Tuesday Then
                    Do Until runDate.DayOfWeek = DayOfWeek.Tuesday
                        runDate = runDate.AddDays(-1)
                    Loop


                    Exit Select
                End If

                Do Until runDate.DayOfWeek = DayOfWeek.Tuesday
                    runDate = runDate.AddDays(1)
                Loop

            Case "Wednesday Last Week"
                runDate = Date.Now
                runDate = runDate.AddDays(-7)

                If runDate.DayOfWeek > DayOfWeek.Wednesday Then
                    Do Until runDate.DayOfWeek = DayOfWeek.Wednesday
                        runDate = runDate.AddDays(-1)
                    Loop


                    Exit Select
                End If

                Do Until runDate.DayOfWeek = DayOfWeek.Wednesday
                    runDate = runDate.AddDays(1)
                Loop

            Case "Thursday Last Week"
                runDate = Date.Now
                runDate = runDate.AddDays(-7)

                If runDate.DayOfWeek > DayOfWeek.Thursday Then
                    Do Until runDate.DayOfWeek = DayOfWeek.Thursday
                        runDate = runDate.AddDays(-1)
                    Loop


                    Exit Select
                End If

                Do Until runDate.DayOfWeek = DayOfWeek.Thursday
                    runDate = runDate.AddDays(1)
                Loop

            Case "Friday Last Week"
                runDate = Date.Now
                runDate = runDate.AddDays(-7)

                If runDate.DayOfWeek > DayOfWeek.Friday Then
                    Do Until runDate.DayOfWeek = DayOfWeek.Friday
                        runDate = runDate.AddDays(-1)
                    Loop


                    Exit Select
                End If

                Do Until runDate.DayOfWeek = DayOfWeek.Friday
                    runDate = runDate.AddDays(1)
                Loop

            ' No DayOfWeek value exceeds Saturday, so this case always walks forward from the date
            ' seven days back to the next Saturday, or stays put if that date is a Saturday.
            Case "Saturday Last Week"
                runDate = Date.Now
                runDate = runDate.AddDays(-7)

                If runDate.DayOfWeek > DayOfWeek.Saturday Then
                    Do Until runDate.DayOfWeek = DayOfWeek.Saturday
                        runDate = runDate.AddDays(-1)
                    Loop


                    Exit Select
                End If

                Do Until runDate.DayOfWeek = DayOfWeek.Saturday
                    runDate = runDate.AddDays(1)
                Loop

            ' Sunday has DayOfWeek 0, so any other day walks back to the Sunday before it; a
            ' Sunday seven days back stays as it is.
            Case "Sunday Last Week"
                runDate = Date.Now
                runDate = runDate.AddDays(-7)

                If runDate.DayOfWeek > DayOfWeek.Sunday Then
                    Do Until runDate.DayOfWeek = DayOfWeek.Sunday
                        runDate = runDate.AddDays(-1)
                    Loop


                    Exit Select
                End If

                Do Until runDate.DayOfWeek = DayOfWeek.Sunday
                    runDate = runDate.AddDays(1)
                Loop

            ' The same rule as the Last Week cases, applied to today: a day after Monday walks
            ' back to it, while a Sunday walks forward one day, so on a Sunday this returns the
            ' next day.
            Case "Monday This Week"
                runDate = Date.Now

                If runDate.DayOfWeek > DayOfWeek.Monday Then
                    Do Until runDate.DayOfWeek = DayOfWeek.Monday
                        runDate = runDate.AddDays(-1)
                    Loop


                    Exit Select
                End If

                Do Until runDate.DayOfWeek = DayOfWeek.Monday
                    runDate = runDate.AddDays(1)
                Loop

            Case "Tuesday This Week"
                runDate = Date.Now

                If runDate.DayOfWeek > DayOfWeek.Tuesday Then
                    Do Until runDate.DayOfWeek = DayOfWeek.Tuesday
                        runDate = runDate.AddDays(-1)
                    Loop


                    Exit Select
                End If

                Do Until runDate.DayOfWeek = DayOfWeek.Tuesday
                    runDate = runDate.AddDays(1)
                Loop

            Case "Wednesday This Week"
                runDate = Date.Now

                If runDate.DayOfWeek > DayOfWeek.Wednesday Then
                    Do Until runDate.DayOfWeek = DayOfWeek.Wednesday
                        runDate = runDate.AddDays(-1)
                    Loop


                    Exit Select
                End If

                Do Until runDate.DayOfWeek = DayOfWeek.Wednesday
                    runDate = runDate.AddDays(1)
                Loop

            Case "Thursday This Week"
                runDate = Date.Now

                If runDate.DayOfWeek > DayOfWeek.Thursday Then
                    Do Until runDate.DayOfWeek = DayOfWeek.Thursday
                        runDate = runDate.AddDays(-1)
                    Loop


                    Exit Select
                End If

                Do Until runDate.DayOfWeek = DayOfWeek.Thursday
                    runDate = runDate.AddDays(1)
                Loop

            Case "Friday This Week"
                runDate = Date.Now

                If runDate.DayOfWeek > DayOfWeek.Friday Then
                    Do Until runDate.DayOfWeek = DayOfWeek.Friday
                        runDate = runDate.AddDays(-1)
                    Loop


                    Exit Select
                End If

                Do Until runDate.DayOfWeek = DayOfWeek.Friday
                    runDate = runDate.AddDays(1)
                Loop

            Case "Saturday This Week"
                runDate = Date.Now

                If runDate.DayOfWeek > DayOfWeek.Saturday Then
                    Do Until runDate.DayOfWeek = DayOfWeek.Saturday
                        runDate = runDate.AddDays(-1)
                    Loop


                    Exit Select
                End If

                Do Until runDate.DayOfWeek = DayOfWeek.Saturday
                    runDate = runDate.AddDays(1)
                Loop

            Case "Sunday This Week"
                runDate = Date.Now

                If runDate.DayOfWeek > DayOfWeek.Sunday Then
                    Do Until runDate.DayOfWeek = DayOfWeek.Sunday
                        runDate = runDate.AddDays(-1)
                    Loop


                    Exit Select
                End If

                Do Until runDate.DayOfWeek = DayOfWeek.Sunday
                    runDate = runDate.AddDays(1)
                Loop

            ' AddMonths handles the change of year, so in January this gives the first of December
            ' of the previous year.
            Case "Month Start Last Month"
                dateNow = Date.Now
                dateNow = dateNow.AddMonths(-1)

                dateNow = New Date(dateNow.Year, dateNow.Month, 1)
                runDate = dateNow

            ' The first of the current month minus one day gives last month's final day, whatever
            ' its length, for example the last day of February when called in March.
            Case "Month End Last Month"
                runDate = Date.Now
                dateNow = New Date(runDate.Year, runDate.Month, 1)
                runDate = dateNow
                runDate = runDate.AddDays(-1)
            ' The year cases build fixed dates from the current year: 1 January of last year, 1
            ' January of this year, or 31 December of last year.
            Case "Year Start Last Year"
                dateNow = Date.Now
                Dim intYear As Integer = dateNow.Year - 1

                dateNow = New Date(intYear, 1, 1)
                runDate = dateNow
            Case "Start This Year"
                runDate = Date.Now
                dateNow = New Date(runDate.Year, 1, 1)

                runDate = dateNow
            Case "End Last Year"
                runDate = Date.Now
                Dim intYear As Integer = runDate.Year - 1

                dateNow = New Date(intYear, 12, 31)

                runDate = dateNow
        End Select

        ' .Date drops the time of day, so ConDate only receives midnight values.
        Return ConDate(runDate.Date)
    End Function

    ''' <summary>
    ''' Creates a folder path one segment at a time, returning True when every step succeeds and
    ''' False on the first exception. Each segment between backslashes has / * " ? &lt; &gt; |
    ''' removed before it is appended. Empty segments are skipped, and each prefix is created if
    ''' missing, so "C:\a\b" checks "C:\", then "C:\a\", then "C:\a\b\".
    ''' </summary>
    Public Function _ParseDirectory(ByVal sPath As String) As Boolean
        Dim childDir As String

        Try

            Dim sParts As String() = sPath.Split("\")
            Dim sPart As String

            For Each sPart In sParts
                If sPart.Length > 0 Then
                    sPart = sPart.Replace("/", String.Empty) _
                    .Replace("*", String.Empty).Replace("""", String.Empty) _
                    .Replace("?", String.Empty).Replace("<", String.Empty) _
                    .Replace(">", String.Empty).Replace("|", String.Empty)

                    ' childDir starts as Nothing, which concatenation treats as empty, so the
                    ' first segment begins the path.
                    childDir = childDir & sPart & "\"

                    If IO.Directory.Exists(childDir) = False Then
                        IO.Directory.CreateDirectory(childDir)
                    End If
                End If
            Next

            Return True
        Catch
            Return False
        End Try
    End Function
End Class
