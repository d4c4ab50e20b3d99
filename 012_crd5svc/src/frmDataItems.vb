''' <summary>
''' Resolves a &lt;[d]&gt; data item token to text. The lowercased name selects a DataItems row
''' whose constring gives connection details and whose sqlquery runs against that source. The result
''' is the first column of the first row, or of every row joined by a separator when the item allows
''' several values. A missing item, no rows, or any error gives an empty string.
''' </summary>
Public Class frmDataItems
    Dim oData As New clsMarsData
    Dim UserCancel As Boolean
    Private ep As Object

    Function _GetDataItemValue(ByVal sName As String) As String
        Dim sSQL As String
        Dim oRs As ADODB.Recordset

        sName = sName.ToLower.Replace("<[d]", String.Empty).Replace(">", String.Empty)

        sSQL = "SELECT * FROM DataItems WHERE ItemName ='" _
        & MarsCommon.SQLPrepare(sName) & "'"

        oRs = oData._GetData(sSQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        Try
            If oRs.EOF = False Then
                Dim cn As New ADODB.Connection
                Dim srcQuery As String = oRs("sqlquery").Value
                Dim allowMultiple As Boolean = False
                Dim multiSep As String
                Dim sServer As String
                Dim sLogin As String
                Dim sPassword As String
                Dim nDefault As String
                Dim value As String
                Dim conString As String = oRs("constring").Value

                ' constring holds three parts separated by '|': the connection string, the login
                ' and the password. Fewer parts throw, and the outer Catch returns an empty
                ' string.
                sServer = conString.Split("|")(0)
                sLogin = conString.Split("|")(1)
                sPassword = conString.Split("|")(2)

                Try
                    allowMultiple = Convert.ToBoolean(oRs("allowmultiple").Value)
                    multiSep = oRs("multiplesep").Value
                    ' <marscrlf> in the stored separator, in any letter case, becomes a carriage
                    ' return and line feed. If either column cannot be read, only the first value
                    ' is used.
                    multiSep = System.Text.RegularExpressions.Regex.Replace(multiSep, "<marscrlf>", Chr(13) & Chr(10), System.Text.RegularExpressions.RegexOptions.IgnoreCase)

                Catch ex As Exception
                    allowMultiple = False
                End Try

                ' The lookup recordset is closed so the same object can run the item's query.
                oRs.Close()

                cn.Open(sServer, sLogin, sPassword)

                oRs.Open(srcQuery, cn, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)


                If oRs.EOF = False Then
                    If allowMultiple = False Then
                        value = oRs(0).Value
                    Else
                        While oRs.EOF = False
                            value &= oRs(0).Value & multiSep

                            oRs.MoveNext()
                        End While
                    End If
                Else
                    value = String.Empty
                End If

                ' Each row adds its value plus the separator, so the last separator is cut off:
                ' rows "a" and "b" with "," give "a,b," and then "a,b".
                If allowMultiple = True AndAlso value.Length >= multiSep.Length Then value = value.Substring(0, value.Length - multiSep.Length)

                oRs.Close()
                cn.Close()

                Return value
            Else
                oRs.Close()
                Return String.Empty
            End If
        Catch
            Return String.Empty
        End Try
    End Function
End Class
