''' <summary>
''' Runs the SQL of the forms that build their statements with ? placeholders, binding each value
''' in order, so typed names and criteria reach the database as values rather than as SQL text.
''' </summary>
Module MarsParams

    ''' <summary>
    ''' Runs sSQL on oCon, or on the main connection gCon when oCon is Nothing, and returns the
    ''' recordset it gives (closed for a statement that returns no rows). Errors reach the caller.
    ''' </summary>
    Public Function _RunParams(ByVal oCon As ADODB.Connection, ByVal sSQL As String, ByVal ParamArray oVals() As Object) As ADODB.Recordset
        Dim oCmd As New ADODB.Command
        Dim nType As ADODB.DataTypeEnum

        If oCon Is Nothing Then oCon = gCon

        oCmd.ActiveConnection = oCon
        oCmd.CommandText = sSQL

        For Each oVal As Object In oVals
            If TypeOf oVal Is Integer Or TypeOf oVal Is Long Then
                nType = ADODB.DataTypeEnum.adInteger
            Else
                nType = ADODB.DataTypeEnum.adVarWChar
            End If

            oCmd.Parameters.Append(oCmd.CreateParameter("", nType, ADODB.ParameterDirectionEnum.adParamInput, 4000, oVal))
        Next

        Return oCmd.Execute()
    End Function

    ''' <summary>
    ''' Runs a parameterised write on the main connection; a failure goes to _ErrorHandle and gives
    ''' False.
    ''' </summary>
    Public Function _WriteParams(ByVal sSQL As String, ByVal ParamArray oVals() As Object) As Boolean
        Try
            _RunParams(Nothing, sSQL, oVals)
            Return True
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, "MarsParams._WriteParams", _GetLineNumber(ex.StackTrace), sSQL)
            Return False
        End Try
    End Function

End Module
