' Each test fills a fresh TestDatabase, drives a form by attaching a Shown handler before the call
' that shows it, and lets that handler select items and click buttons. Once the form closes, the
' test checks what clsMarsMessaging or clsMarsScheduler reads back from the rows the form wrote.
' The handlers reach controls by name through TaskTests.Part, so renaming a designer control
' breaks them. The address test also writes directly to the database, and the data-item test uses
' a Jet file and an ODBCINI variable.
Imports crd5

''' <summary>
''' The address book picker's markers as the mail code resolves them, and a custom calendar made
''' with its form as the scheduler reads it.
''' </summary>
Public Class AddressTests

    <Fact>
    Public Sub PickedContactsResolveToTheirAddresses()
        Using db As New TestDatabase
            db.Execute(
                "INSERT INTO ContactAttr (ContactID, ContactName, ContactType) VALUES (1, 'Ann', 'contact');" &
                "INSERT INTO ContactDetail (DetailID, ContactID, EmailAddress) VALUES (11, 1, 'ann@example.com');" &
                "INSERT INTO ContactAttr (ContactID, ContactName, ContactType) VALUES (2, 'Sales', 'group');" &
                "INSERT INTO ContactDetail (DetailID, ContactID, EmailAddress) VALUES (12, 2, 'Ann');" &
                "INSERT INTO ContactDetail (DetailID, ContactID, EmailAddress) VALUES (13, 2, 'bob@example.com')")

            Dim picker As New frmPickContact
            ' The handler is attached before PickContact, because the picker stays open only
            ' inside that call. Clicking cmdOK in the handler is what lets PickContact return.
            AddHandler picker.Shown, Sub()
                                         Dim list As ListView = TaskTests.Part(Of ListView)(picker, "lsvContacts")
                                         ' Each pair is a list item's text and the button that
                                         ' adds it: the group goes to To and the contact goes to
                                         ' Cc.
                                         For Each pick As String() In {New String() {"Sales", "cmdTo"}, New String() {"Ann", "cmdCc"}}
                                             ' Clearing the selection first makes sure each button
                                             ' press adds only the one item just selected.
                                             list.SelectedItems.Clear()
                                             list.Items.Cast(Of ListViewItem).First(Function(i) i.Text = pick(0)).Selected = True
                                             TaskTests.Part(Of Button)(picker, pick(1)).PerformClick()
                                         Next
                                         TaskTests.Part(Of Button)(picker, "cmdOK").PerformClick()
                                     End Sub
            Dim picked As String() = picker.PickContact("to")

            ' The picker gives back the To, Cc and Bcc fields as name markers. Bcc stays empty
            ' because nothing was added to it.
            Assert.Equal({"<[a]Sales>", "<[a]Ann>", ""}, picked)
            Dim mail As New clsMarsMessaging
            ' The group has two detail rows. One names the contact, which resolves to that
            ' contact's address, and the other is a literal address. Each resolved address ends
            ' with a semicolon.
            Assert.Equal("ann@example.com;bob@example.com;", mail.ResolveEmailAddress(picked(0)))
            Assert.Equal("ann@example.com;", mail.ResolveEmailAddress(picked(1)))

            ' Groups that list each other give each address once, and a short entry stays as written.
            db.Execute("INSERT INTO ContactAttr (ContactID, ContactName, ContactType) VALUES (3, 'Team', 'group');" &
                "INSERT INTO ContactDetail (DetailID, ContactID, EmailAddress) VALUES (14, 3, 'Sales');" &
                "INSERT INTO ContactDetail (DetailID, ContactID, EmailAddress) VALUES (15, 2, 'Team')")
            ' Team lists Sales and Sales lists Team, so resolving either one goes round the loop.
            ' It still yields each address once and stops.
            Assert.Equal("ann@example.com;bob@example.com;", mail.ResolveEmailAddress("<[a]Team>"))
            ' The unknown entry x has no contact row, so it is kept as written and gets the same
            ' trailing semicolon.
            Assert.Equal("ann@example.com;x;", mail.ResolveEmailAddress("<[a]Ann>;x"))

            ' Renaming a contact rewrites the markers of that name alone.
            db.Execute("INSERT INTO ContactAttr (ContactID, ContactName, ContactType) VALUES (4, 'EastAnn', 'contact');" &
                "INSERT INTO DestinationAttr (DestinationID, SendTo, Cc, Bcc) VALUES (5, '<[a]Ann>' || char(59) || '<[a]EastAnn>', '', '')")
            Dim edit As New frmAddContact
            AddHandler edit.Shown, Sub()
                                       TaskTests.Part(Of TextBox)(edit, "txtName").Text = "Anne"
                                       TaskTests.Part(Of Button)(edit, "cmdOK").PerformClick()
                                   End Sub
            Using answers As New Answerer
                edit.EditContact(1)
            End Using
            ' Only the exact marker for the renamed contact changes. The marker for a name that
            ' merely contains it is left alone.
            Assert.Equal("<[a]Anne>;<[a]EastAnn>", db.Value("SELECT SendTo FROM DestinationAttr WHERE DestinationID = 5"))
        End Using
    End Sub

    <Fact>
    Public Sub CalendarDatesGiveTheCustomScheduleItsNextRun()
        Using db As New TestDatabase
            Dim calendar As New frmAddCalendar
            AddHandler calendar.Shown, Sub()
                                           TaskTests.Part(Of ComboBox)(calendar, "cmbName").Text = "Month ends"
                                           ' The dates are entered out of order, and one of them
                                           ' is already past, so the expected results depend on
                                           ' how the scheduler picks among them.
                                           For Each day As Date In {Date.Today.AddDays(-3), Date.Today.AddDays(9), Date.Today.AddDays(2)}
                                               TaskTests.Part(Of MonthCalendar)(calendar, "MonthCalendar1").SetDate(day)
                                               TaskTests.Part(Of Button)(calendar, "cmdAdd").PerformClick()
                                           Next
                                           TaskTests.Part(Of Button)(calendar, "cmdOK").PerformClick()
                                       End Sub
            calendar.ShowDialog()

            Dim scheduler As New clsMarsScheduler
            ' The past date is ignored, and the earliest of the remaining dates (today plus 2 and
            ' today plus 9) is today plus 2.
            Assert.Equal(Date.Today.AddDays(2), CDate(scheduler._GetCustomNextRunDate("Month ends")))
            ' The last calendar date is today plus 9, and the end date read back is one day after
            ' it, today plus 10.
            Assert.Equal(Date.Today.AddDays(10), CDate(scheduler._GetCustomEndDate("Month ends")))
        End Using
    End Sub
    <Fact>
    Public Sub DataItemMarkerResolvesToTheValuesItsQueryGives()
        Using db As New TestDatabase
            Dim staff As String = IO.Path.Combine(db.Folder, "staff.dat")
            ' The ini file defines a data source named Staff that points at the Jet file, and
            ' ConString names that source.
            IO.File.WriteAllText(IO.Path.Combine(db.Folder, "odbc.ini"), "[Staff]" & vbLf & "Database=" & staff & vbLf)
            IO.File.WriteAllBytes(staff, New Byte() {})
            Dim con As New ADODB.Connection
            con.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & staff)
            con.Execute("CREATE TABLE People (Email VARCHAR(50), Role VARCHAR(20))")
            con.Execute("INSERT INTO People VALUES ('ann@example.com', 'manager')")
            con.Execute("INSERT INTO People VALUES ('bob@example.com', 'clerk')")
            con.Execute("INSERT INTO People VALUES ('cy@example.com', 'manager')")
            con.Close()
            con.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & db.DbPath)
            ' With AllowMultiple set, every matching row is joined with the separator. Only the
            ' two managers match, and they come back ordered by email.
            con.Execute("INSERT INTO DataItems (ItemID, ItemName, ConString, SQLQuery, AllowMultiple, MultipleSep) VALUES (1, 'Managers', 'Staff||', 'SELECT Email FROM People WHERE Role = ''manager'' ORDER BY Email', 1, ';')")
            con.Close()
            Environment.SetEnvironmentVariable("ODBCINI", IO.Path.Combine(db.Folder, "odbc.ini"))
            Try
                Assert.Equal("ann@example.com;cy@example.com;", New clsMarsMessaging().ResolveEmailAddress("<[d]Managers>"))
            Finally
                ' The variable is cleared in Finally so that later tests never see the temporary
                ' ini file.
                Environment.SetEnvironmentVariable("ODBCINI", Nothing)
            End Try
        End Using
    End Sub
End Class
