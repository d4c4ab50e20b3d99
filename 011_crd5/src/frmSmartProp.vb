''' <summary>
''' Edits an existing smart folder in the smart-folder form; saving replaces its criteria.
''' </summary>
Public Class frmSmartProp

    Public Sub EditSmartFolder(ByVal nID As Integer)
        Dim oRs As ADODB.Recordset

        ' A nonzero nSmartID sends cmdOK_Click down its update path, which rewrites the name and
        ' type and replaces all criteria rows.
        nSmartID = nID

        oRs = _RunParams(Nothing, "SELECT SmartName, SmartType FROM SmartFolders WHERE SmartID = ?", nID)

        If oRs.EOF = True Then Return

        txtName.Text = oRs(0).Value
        ' Any stored type other than "All", null included, selects Any.
        optAny.Checked = (IsNull(oRs(1).Value, "") <> "All")
        optAll.Checked = Not optAny.Checked

        oRs.Close()

        oRs = _RunParams(Nothing, "SELECT SmartColumn, SmartCriteria FROM SmartFolderAttr WHERE SmartID = ?", nID)

        Do While oRs.EOF = False
            ' The criterion goes in the second column, the one cmdOK_Click saves back as
            ' SubItems(1).
            lsvCriteria.Items.Add(CStr(oRs(0).Value)).SubItems.Add(CStr(IsNull(oRs(1).Value, "")))
            oRs.MoveNext()
        Loop

        oRs.Close()

        Me.Text = "Smart Folder Properties - " & txtName.Text

        Me.ShowDialog()
    End Sub

End Class
