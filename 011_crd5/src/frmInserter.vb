Partial Public Class frmInserter
    ''' <summary>
    ''' Holds the data connection passed to GetDatabaseField, as at least three pipe-separated
    ''' parts: database name, path and user, in that order.
    ''' </summary>
    Public sCon As String
    Public sTables() As String
    ''' <summary>
    ''' Shared data helper used both to read user-defined constants from FormulaAttr and to load
    ''' a table's columns.
    ''' </summary>
    Dim oData As New clsMarsData
    ''' <summary>
    ''' Shows the validation messages set in cmdSelect_Click next to the offending combo.
    ''' </summary>
    Dim ep As New ErrorProvider
    ''' <summary>
    ''' Stays False unless Cancel is clicked, so after ShowDialog returns, both Get functions
    ''' read it to choose between an empty string and a token.
    ''' </summary>
    Public UserCancel As Boolean

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub frmInserter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If gnEdition < 5 Then
            _NeedUpgrade(gEdition.ENTERPRISE)
            Me.Close()
            Exit Sub
        Else
            FormatForWinXP(Me)
        End If
    End Sub

    ''' <summary>
    ''' Fills the type combo with table names, shows the form modally, and builds a table-column
    ''' token from the two selections. For example, table Orders and column ID give
    ''' "&lt;[x]Orders.ID&gt;".
    ''' </summary>
    Public Function GetDatabaseField(ByVal sTables() As String, ByVal sDataCon As String) As String
        sCon = sDataCon

        'Populate the item combo from the table list
        Try
            ' Empty names are skipped. If sTables is Nothing, the loop throws, and the empty
            ' Catch leaves the combo without tables.
            For Each t As String In sTables
                If t.Length > 0 Then
                    cmbType.Items.Add(t)
                End If
            Next
        Catch
        End Try

        ' Relabels the designer's Type and Name captions because this mode picks a table and a
        ' column.
        Label1.Text = "Table"

        Label2.Text = "Column"

        ' Blocks until the form closes, either through a validated Select or through Cancel.
        Me.ShowDialog()

        If Me.UserCancel = True Then
            Return String.Empty
        Else
            Return "<[x]" & Me.cmbType.Text & "." & Me.cmbName.Text & ">"
        End If
    End Function

    ''' <summary>
    ''' Offers three constant categories and prefixes the chosen name by category. CRD gives
    ''' "&lt;[m]Name&gt;", user-defined gives "&lt;[u]Name&gt;", and a Crystal constant such as
    ''' LastFullMonth is returned bare as "LastFullMonth".
    ''' </summary>
    Public Function GetConstants() As String
        Me.cmbType.Items.Clear()

        ' These exact strings are matched again in cmbType_SelectedIndexChanged and below. Any
        ' other type text is treated as a table name.
        Me.cmbType.Items.Add("@@Crystal Constants")
        Me.cmbType.Items.Add("@@CRD Constants")
        Me.cmbType.Items.Add("@@User Defined Constants")

        Me.ShowDialog()

        If Me.UserCancel = True Then Return String.Empty

        If Me.cmbType.Text = "@@CRD Constants" Then
            Return "<[m]" & Me.cmbName.Text & ">"
        ElseIf Me.cmbType.Text = "@@User Defined Constants" Then
            Return "<[u]" & Me.cmbName.Text & ">"
        Else
            Return Me.cmbName.Text
        End If
    End Function

    ''' <summary>
    ''' Rebuilds the name list whenever the type changes. Fixed lists serve the two built-in
    ''' categories, the database serves user-defined constants, and anything else is looked up
    ''' as a table's columns.
    ''' </summary>
    Private Sub cmbType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbType.SelectedIndexChanged
        Dim sSQL As String
        Dim oRs As ADODB.Recordset
        Dim sDBName As String
        Dim sPath As String
        Dim sUser As String

        Select Case Me.cmbType.Text
            Case "@@Crystal Constants"
                With Me.cmbName.Items
                    .Clear()

                    .Add("CurrentDate")
                    .Add("CurrentTime")
                    .Add("CurrentDateTime")
                    .Add("WeekToDateFromSun")
                    .Add("MonthToDate")
                    .Add("YearToDate")
                    .Add("Last7Days")
                    .Add("Last4WeeksToSun")
                    .Add("LastFullWeek")
                    .Add("LastFullMonth")
                    .Add("AllDatesToToday")
                    .Add("AllDatesToYesterday")
                    .Add("AllDatesFromToday")
                    .Add("AllDatesFromTomorrow")
                    .Add("Aged0To30Days")
                    .Add("Aged31To60Days")
                    .Add("Aged61To90Days")
                    .Add("Over90Days")
                    .Add("Next30Days")
                    .Add("Next31To60Days")
                    .Add("Next61To90Days")
                    .Add("Next91To365Days")
                    .Add("Calendar1stQtr")
                    .Add("Calendar2ndQtr")
                    .Add("Calendar3rdQtr")
                    .Add("Calendar4thQtr")
                    .Add("Calendar1stHalf")
                    .Add("Calendar2ndHalf")
                    .Add("LastYearMTD")
                    .Add("LastYearYTD")

                End With

            Case "@@CRD Constants"
                With Me.cmbName.Items
                    .Clear()

                    .Add("CurrentDate")
                    .Add("CurrentTime")
                    .Add("CurrentDateTime")
                    .Add("CurrentMonth")
                    .Add("CurrentMonthName")
                    .Add("CurrentScheduleName")
                    .Add("CurrentYear")
                    .Add("CurrentDay")
                    .Add("CurrentWeekDayName")

                    .Add("Monday Last Week")
                    .Add("Tuesday Last Week")
                    .Add("Wednesday Last Week")
                    .Add("Thursday Last Week")
                    .Add("Friday Last Week")
                    .Add("Saturday Last Week")
                    .Add("Sunday Last Week")

                    .Add("Monday This Week")
                    .Add("Tuesday This Week")
                    .Add("Wednesday This Week")
                    .Add("Thursday This Week")
                    .Add("Friday This Week")
                    .Add("Saturday This Week")
                    .Add("Sunday This Week")

                    .Add("Month Start Last Month")
                    .Add("Month End Last Month")
                    .Add("Year Start Last Year")
                    .Add("Start This Year")
                    .Add("End Last Year")
                    .Add("Exported File Name")
                    .Add("Key Parameter Value")
                    .Add("Current Group Value")
                    .Add("Yesterday")

                End With

            Case "@@User Defined Constants"
                With Me.cmbName.Items
                    .Clear()

                    ' Kept as the first entry so that picking it opens the formula editor in
                    ' cmbName_SelectedIndexChanged.
                    .Add("[New...]")

                    ' Every FormulaAttr row is read, but only its FormulaName is listed.
                    sSQL = "SELECT * FROM FormulaAttr"

                    oRs = oData._GetData(sSQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

                    ' Any read error is swallowed, and the list keeps whatever names were
                    ' added before it.
                    Try
                        Do While oRs.EOF = False
                            .Add(oRs.Fields("FormulaName").Value)
                            oRs.MoveNext()
                        Loop

                        oRs.Close()
                    Catch ex As Exception
                    End Try
                End With

            Case Else
                Me.cmbName.Items.Clear()

                ' Needs at least three parts, or the indexing below throws. For example,
                ' "Sales|dir|admin" yields database Sales, path dir and user admin.
                Dim db As String() = Me.sCon.Split("|".ToCharArray)

                sDBName = db(0)
                sPath = db(1)
                sUser = db(2)

                ' Passes the combo itself, together with the selected table, so the column
                ' names are loaded straight into cmbName.
                oData._GetColumns(Me.cmbName, sDBName, Me.cmbType.Text, sPath, sUser)

        End Select
    End Sub

    ''' <summary>
    ''' Picking "[New...]" opens the formula editor, then reloads the user-defined list so that
    ''' a newly created constant appears in it.
    ''' </summary>
    Private Sub cmbName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbName.SelectedIndexChanged
        If cmbName.Text = "[New...]" Then
            Dim sForm As frmFormulaEditor = New frmFormulaEditor
            Dim sName As String = ""

            ' _GetName returns the created constant's name, or an empty string when nothing is
            ' created, and the check below relies on that.
            sName = sForm._GetName()

            Dim oRs As ADODB.Recordset
            Dim SQL As String

            ' Reloads with the same query and layout as the user-defined case in
            ' cmbType_SelectedIndexChanged, so both lists stay identical.
            With Me.cmbName.Items
                .Clear()

                .Add("[New...]")

                SQL = "SELECT * FROM FormulaAttr"

                oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

                Try
                    Do While oRs.EOF = False
                        .Add(oRs.Fields("FormulaName").Value)
                        oRs.MoveNext()
                    Loop

                    oRs.Close()
                Catch ex As Exception
                End Try
            End With

            ' Only a non-empty name is selected. Otherwise the reloaded list is left with no
            ' choice, and Select will refuse it until the user picks a name.
            If sName.Length > 0 Then
                Me.cmbName.Text = sName
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rejects an empty type, then an empty name or "[New...]", before closing. Because
    ''' UserCancel stays False, the caller then builds a token.
    ''' </summary>
    Private Sub cmdSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelect.Click
        If Me.cmbType.Text.Length = 0 Then
            ep.SetError(cmbType, "Please select the type")
            cmbType.Focus()
            Exit Sub
        End If

        ' "[New...]" is a command entry rather than a constant, so it cannot be returned as a
        ' name.
        If Me.cmbName.Text.Length = 0 Or Me.cmbName.Text = "[New...]" Then
            ep.SetError(cmbName, "Please select the name")
            cmbName.Focus()
            Exit Sub
        End If

        ' Closing ends ShowDialog in GetDatabaseField or GetConstants, and the caller then
        ' reads the combos.
        Me.Close()
    End Sub

    ''' <summary>
    ''' The designer gives this button DialogResult.Cancel, so the modal form closes by itself.
    ''' This handler only records the cancel so that callers return an empty string.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.UserCancel = True
    End Sub
End Class
