Imports System.Windows.Forms
''' <summary>
''' A dialog that the caller configures through the three public fields before showing it.
''' Double-clicking a leaf of tvTaskTypes, or pressing Select, checks the licensed edition against
''' that task's minimum and then hands the task to its own editor form through AddTask. Nothing here
''' closes the form after a task is added, so the user can add several tasks in one visit and leaves
''' with the Done button, which is the designer's Cancel button.
''' </summary>
Public Class frmTaskSelection

    ''' <summary>
    ''' Passed unchanged as the first argument to every editor's AddTask. The caller must set it
    ''' before the user picks a task, or every editor receives the default 99999.
    ''' </summary>
    Public ScheduleID As Int32 = 99999
    ''' <summary>
    ''' Passed unchanged as the second argument to every editor's AddTask; this form never reads it
    ''' itself.
    ''' </summary>
    Public ShowAfter As Boolean = True
    ''' <summary>
    ''' Picks which of two minimum editions applies to tasks that have an oAuto branch, for example
    ''' GOLD versus ENTERPRISE for "copy file", or ENTERPRISEPRO versus ENTERPRISEPROPLUS for the
    ''' database tasks. Tasks without a branch ignore it entirely.
    ''' </summary>
    Public oAuto As Boolean = False

    ''' <summary>
    ''' InitializeComponent builds the tree, the buttons and their handlers, so the public fields
    ''' can be set any time after construction and before the dialog is shown.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Runs one pick. It acts on the selected node only, rejects group nodes, matches the node's
    ''' lowercased text against a fixed list of task names, enforces the edition rule for that name
    ''' and opens the matching editor. A leaf whose text matches no Case does nothing at all, with
    ''' no message.
    ''' </summary>
    Private Sub tvTaskTypes_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvTaskTypes.DoubleClick

        ' GetNodeCount(False) counts direct children only. "FTP" has five children, so a
        ' double-click on it returns here and the tree just expands or collapses. "Upload File(s)"
        ' has none, so it goes on to the Select Case. Group names such as "General" and "Table"
        ' therefore never reach the Case list.
        If tvTaskTypes.SelectedNode Is Nothing Then Return
        If tvTaskTypes.SelectedNode.GetNodeCount(False) <> 0 Then Return

        Dim sTaskType As String

        ' The text is lowercased, so the Case labels must stay all lowercase. Renaming a node in
        ' the designer without changing its Case label makes that task silently unselectable.
        sTaskType = tvTaskTypes.SelectedNode.Text.ToLower


        ' Every Case follows the same pattern: compare gnEdition with a minimum edition, and if it
        ' is lower call _NeedUpgrade with that minimum and Exit Sub before any editor is created.
        ' Example: with oAuto True and "copy file" picked, a gnEdition below GOLD calls
        ' _NeedUpgrade(GOLD) and no editor opens.
        Select Case sTaskType
            '////////////////////////////////////////////////////////////////////////////////////////////////////////////
            '/////////////////////////////////////////General//////////////////////////////////////////////////////////
            '////////////////////////////////////////////////////////////////////////////////////////////////////////////
            Case "run program/open document"
                'check app maturity
                If oAuto = True Then
                    ' With oAuto set, this task's minimum is GOLD.
                    If gnEdition < gEdition.GOLD Then
                        _NeedUpgrade(gEdition.GOLD)
                        Exit Sub
                    End If
                Else
                    ' Without oAuto, the minimum for the same task is ENTERPRISE.
                    If gnEdition < gEdition.ENTERPRISE Then
                        _NeedUpgrade(gEdition.ENTERPRISE)
                        Exit Sub
                    End If
                End If
                ' Each pick creates a new editor instance. Any follow-up, such as showing it or
                ' saving the task, is left to AddTask.
                Dim rTask As New frmTaskProgram
                rTask.AddTask(ScheduleID, ShowAfter)
            ' Has no oAuto branch, so ENTERPRISE is required in both modes.
            Case "print document"
                If gnEdition < gEdition.ENTERPRISE Then
                    _NeedUpgrade(gEdition.ENTERPRISE)
                    Exit Sub
                End If
                Dim rTask As New frmTaskPrint
                rTask.AddTask(ScheduleID, ShowAfter)
            ' Uses the same GOLD/ENTERPRISE split as "run program/open document".
            Case "wait/pause"
                If oAuto = True Then
                    If gnEdition < gEdition.GOLD Then
                        _NeedUpgrade(gEdition.GOLD)
                        Exit Sub
                    End If
                Else
                    If gnEdition < gEdition.ENTERPRISE Then
                        _NeedUpgrade(gEdition.ENTERPRISE)
                        Exit Sub
                    End If
                End If
                Dim rTask As New frmTaskPause
                rTask.AddTask(ScheduleID, ShowAfter)
                '////////////////////////////////////////////////////////////////////////////////////////////////////////////
                '/////////////////////////////////////////Files and Folders/////////////////////////////////////////////////////
                '////////////////////////////////////////////////////////////////////////////////////////////////////////////
            Case "copy file"
                If oAuto = True Then
                    If gnEdition < gEdition.GOLD Then
                        _NeedUpgrade(gEdition.GOLD)
                        Exit Sub
                    End If
                Else
                    If gnEdition < gEdition.ENTERPRISE Then
                        _NeedUpgrade(gEdition.ENTERPRISE)
                        Exit Sub
                    End If
                End If

                Dim rTask As New frmTaskCopyFile
                rTask.AddTask(ScheduleID, ShowAfter)
            Case "rename/move file"
                If oAuto = True Then
                    If gnEdition < gEdition.GOLD Then
                        _NeedUpgrade(gEdition.GOLD)
                        Exit Sub
                    End If
                Else
                    If gnEdition < gEdition.ENTERPRISE Then
                        _NeedUpgrade(gEdition.ENTERPRISE)
                        Exit Sub
                    End If
                End If

                Dim rTask As New frmTaskRenameFile
                rTask.AddTask(ScheduleID, ShowAfter)
            Case "delete file"
                If oAuto = True Then
                    If gnEdition < gEdition.GOLD Then
                        _NeedUpgrade(gEdition.GOLD)
                        Exit Sub
                    End If
                Else
                    ' Unlike copy and rename, deleting a file without oAuto needs ENTERPRISEPRO
                    ' rather than ENTERPRISE.
                    If gnEdition < gEdition.ENTERPRISEPRO Then
                        _NeedUpgrade(gEdition.ENTERPRISEPRO)
                        Exit Sub
                    End If
                End If
                Dim rTask As New frmTaskDeleteFile
                rTask.AddTask(ScheduleID, ShowAfter)

            ' Writing a text file and creating a folder have a single ENTERPRISE minimum that does
            ' not depend on oAuto.
            Case "write text file"
                If gnEdition < gEdition.ENTERPRISE Then
                    _NeedUpgrade(gEdition.ENTERPRISE)
                    Exit Sub
                End If
                Dim rTask As New frmTaskWriteFile
                rTask.AddTask(ScheduleID, ShowAfter)
            Case "create folder"
                If gnEdition < gEdition.ENTERPRISE Then
                    _NeedUpgrade(gEdition.ENTERPRISE)
                    Exit Sub
                End If
                Dim rTask As New frmTaskFolderCreate
                rTask.AddTask(ScheduleID, ShowAfter)
                '////////////////////////////////////////////////////////////////////////////////////////////////////////////
                '/////////////////////////////////////////Internet//////////////////////////////////////////////////////
                '////////////////////////////////////////////////////////////////////////////////////////////////////////////
            Case "send email"
                ' Email uses the same GOLD/ENTERPRISE split as the general tasks, while "open web
                ' address" below has a fixed ENTERPRISE minimum.
                If oAuto = True Then
                    If gnEdition < gEdition.GOLD Then
                        _NeedUpgrade(gEdition.GOLD)
                        Exit Sub
                    End If
                Else
                    If gnEdition < gEdition.ENTERPRISE Then
                        _NeedUpgrade(gEdition.ENTERPRISE)
                        Exit Sub
                    End If
                End If
                Dim rTask As New frmTaskEmail
                rTask.AddTask(ScheduleID, ShowAfter)
            Case "open web address"
                If gnEdition < gEdition.ENTERPRISE Then
                    _NeedUpgrade(gEdition.ENTERPRISE)
                    Exit Sub
                End If
                Dim rTask As New frmTaskWebBrowse
                rTask.AddTask(ScheduleID, ShowAfter)
                '////////////////////////////////////////////////////////////////////////////////////////////////////////////
                '/////////////////////////////////////////////Database/////////////////////////////////////////////////////////
                '////////////////////////////////////////////////////////////////////////////////////////////////////////////
            Case "execute sql script (from file)"
                ' The test is written the other way round here: oAuto False is checked first and
                ' needs ENTERPRISEPROPLUS, while oAuto True needs ENTERPRISEPRO. All database
                ' record, procedure and table tasks follow this pattern.
                If oAuto = False Then
                    If gnEdition < gEdition.ENTERPRISEPROPLUS Then
                        _NeedUpgrade(gEdition.ENTERPRISEPROPLUS)
                        Exit Sub
                    End If
                Else
                    If gnEdition < gEdition.ENTERPRISEPRO Then
                        _NeedUpgrade(gEdition.ENTERPRISEPRO)
                        Exit Sub
                    End If
                End If
                Dim rTask As New frmTaskSQLScript
                rTask.AddTask(ScheduleID, ShowAfter)
            ' The tree lists this node last among the record tasks. Matching is by text, so the
            ' order of the Cases does not matter.
            Case "run a stored procedure"
                If oAuto = False Then
                    If gnEdition < gEdition.ENTERPRISEPROPLUS Then
                        _NeedUpgrade(gEdition.ENTERPRISEPROPLUS)
                        Exit Sub
                    End If
                Else
                    If gnEdition < gEdition.ENTERPRISEPRO Then
                        _NeedUpgrade(gEdition.ENTERPRISEPRO)
                        Exit Sub
                    End If
                End If
                Dim rTask As New frmTaskSQLProc
                rTask.AddTask(ScheduleID, ShowAfter)
            Case "update a database record"
                If oAuto = False Then
                    If gnEdition < gEdition.ENTERPRISEPROPLUS Then
                        _NeedUpgrade(gEdition.ENTERPRISEPROPLUS)
                        Exit Sub
                    End If
                Else
                    If gnEdition < gEdition.ENTERPRISEPRO Then
                        _NeedUpgrade(gEdition.ENTERPRISEPRO)
                        Exit Sub
                    End If
                End If
                Dim rTask As New frmTaskDBUpdate
                rTask.AddTask(ScheduleID, ShowAfter)
            Case "insert a database record"
                If oAuto = False Then
                    If gnEdition < gEdition.ENTERPRISEPROPLUS Then
                        _NeedUpgrade(gEdition.ENTERPRISEPROPLUS)
                        Exit Sub
                    End If
                Else
                    If gnEdition < gEdition.ENTERPRISEPRO Then
                        _NeedUpgrade(gEdition.ENTERPRISEPRO)
                        Exit Sub
                    End If
                End If
                Dim rTask As New frmTaskDBInsert
                rTask.AddTask(ScheduleID, ShowAfter)
            Case "delete a database record"
                If oAuto = False Then
                    If gnEdition < gEdition.ENTERPRISEPROPLUS Then
                        _NeedUpgrade(gEdition.ENTERPRISEPROPLUS)
                        Exit Sub
                    End If
                Else
                    If gnEdition < gEdition.ENTERPRISEPRO Then
                        _NeedUpgrade(gEdition.ENTERPRISEPRO)
                        Exit Sub
                    End If
                End If
                Dim rTask As New frmTaskDBDelete
                rTask.AddTask(ScheduleID, ShowAfter)

                '///////////////////////Database-=>Table/////////////////////////////////////////////

                Case "create a table"
                    If oAuto = False Then
                        If gnEdition < gEdition.ENTERPRISEPROPLUS Then
                            _NeedUpgrade(gEdition.ENTERPRISEPROPLUS)
                            Exit Sub
                        End If
                    Else
                        If gnEdition < gEdition.ENTERPRISEPRO Then
                            _NeedUpgrade(gEdition.ENTERPRISEPRO)
                            Exit Sub
                        End If
                    End If
                    Dim rTask As New frmTaskTableCreate
                    rTask.AddTask(ScheduleID, ShowAfter)

                Case "delete a table"
                    If oAuto = False Then
                        If gnEdition < gEdition.ENTERPRISEPROPLUS Then
                            _NeedUpgrade(gEdition.ENTERPRISEPROPLUS)
                            Exit Sub
                        End If
                    Else
                        If gnEdition < gEdition.ENTERPRISEPRO Then
                            _NeedUpgrade(gEdition.ENTERPRISEPRO)
                            Exit Sub
                        End If
                    End If

                    Dim rTask As New frmTaskTableDelete
                    rTask.AddTask(ScheduleID, ShowAfter)

                Case "add column to table"
                    If oAuto = False Then
                        If gnEdition < gEdition.ENTERPRISEPROPLUS Then
                            _NeedUpgrade(gEdition.ENTERPRISEPROPLUS)
                            Exit Sub
                        End If
                    Else
                        If gnEdition < gEdition.ENTERPRISEPRO Then
                            _NeedUpgrade(gEdition.ENTERPRISEPRO)
                            Exit Sub
                        End If
                    End If
                    ' Both column tasks open the same frmTaskTableModify form. The mode is chosen
                    ' by setting cmbModifyType.Text before AddTask runs, so the preset is in place
                    ' while the editor is in use.
                    Dim rTask As New frmTaskTableModify
                    rTask.cmbModifyType.Text = "ADD COLUMN"
                    rTask.AddTask(ScheduleID, ShowAfter)
                Case "delete column from table"
                    If oAuto = False Then
                        If gnEdition < gEdition.ENTERPRISEPROPLUS Then
                            _NeedUpgrade(gEdition.ENTERPRISEPROPLUS)
                            Exit Sub
                        End If
                    Else
                        If gnEdition < gEdition.ENTERPRISEPRO Then
                            _NeedUpgrade(gEdition.ENTERPRISEPRO)
                            Exit Sub
                        End If
                    End If
                    Dim rTask As New frmTaskTableModify
                    ' Same form as "add column to table", preset to "DROP COLUMN".
                    rTask.cmbModifyType.Text = "DROP COLUMN"
                    rTask.AddTask(ScheduleID, ShowAfter)

                    '////////////////////////////////////////////////////////////////////////////////////////////////////////////
                    '/////////////////////////////////////////////////////FTP/////////////////////////////////////////////////////////
                    '////////////////////////////////////////////////////////////////////////////////////////////////////////////
            Case "upload file(s)"
                ' FTP tasks use ENTERPRISEPRO without oAuto and ENTERPRISE with it. The test is
                ' written with oAuto False first, as in the database block.
                If oAuto = False Then
                    If gnEdition < gEdition.ENTERPRISEPRO Then
                        _NeedUpgrade(gEdition.ENTERPRISEPRO)
                        Exit Sub
                    End If
                Else
                    If gnEdition < gEdition.ENTERPRISE Then
                        _NeedUpgrade(gEdition.ENTERPRISE)
                        Exit Sub
                    End If
                End If
                Dim rTask As New frmTaskFTPUpload
                rTask.AddTask(ScheduleID, ShowAfter)
            Case "download file"
                If oAuto = False Then
                    If gnEdition < gEdition.ENTERPRISEPRO Then
                        _NeedUpgrade(gEdition.ENTERPRISEPRO)
                        Exit Sub
                    End If
                Else
                    If gnEdition < gEdition.ENTERPRISE Then
                        _NeedUpgrade(gEdition.ENTERPRISE)
                        Exit Sub
                    End If
                End If
                Dim rTask As New frmTaskFTPDownload
                rTask.AddTask(ScheduleID, ShowAfter)
            ' "delete ftp file" is a separate label from "delete file" in Files and Folders. Each
            ' lowercased node text must be unique, or one Case would catch both nodes.
            Case "delete ftp file"
                If oAuto = False Then
                    If gnEdition < gEdition.ENTERPRISEPRO Then
                        _NeedUpgrade(gEdition.ENTERPRISEPRO)
                        Exit Sub
                    End If
                Else
                    If gnEdition < gEdition.ENTERPRISE Then
                        _NeedUpgrade(gEdition.ENTERPRISE)
                        Exit Sub
                    End If
                End If
                Dim rTask As New frmTaskFTPDeleteFile
                rTask.AddTask(ScheduleID, ShowAfter)
            ' "create directory" sits under the FTP node, while "create folder" is the local Files
            ' and Folders task. The two differ only by their text.
            Case "create directory"
                If oAuto = False Then
                    If gnEdition < gEdition.ENTERPRISEPRO Then
                        _NeedUpgrade(gEdition.ENTERPRISEPRO)
                        Exit Sub
                    End If
                Else
                    If gnEdition < gEdition.ENTERPRISE Then
                        _NeedUpgrade(gEdition.ENTERPRISE)
                        Exit Sub
                    End If
                End If
                Dim rTask As New frmTaskFTPCreateDirectory
                rTask.AddTask(ScheduleID, ShowAfter)
            Case "delete directory"
                If oAuto = False Then
                    If gnEdition < gEdition.ENTERPRISEPRO Then
                        _NeedUpgrade(gEdition.ENTERPRISEPRO)
                        Exit Sub
                    End If
                Else
                    If gnEdition < gEdition.ENTERPRISE Then
                        _NeedUpgrade(gEdition.ENTERPRISE)
                        Exit Sub
                    End If
                End If
                Dim rTask As New frmTaskFTPDeleteDirectory
                rTask.AddTask(ScheduleID, ShowAfter)
                '////////////////////////////////////////////////////////////////////////////////////////////////////////////
                '/////////////////////////////////////////////////////Registery/////////////////////////////////////////////////////////
                '////////////////////////////////////////////////////////////////////////////////////////////////////////////
            Case "create key"
                ' Registry tasks use the same thresholds as FTP: ENTERPRISEPRO without oAuto,
                ' ENTERPRISE with it. The tree shows them as Set Value, Delete Key and Create Key,
                ' and that order has no effect here.
                If oAuto = False Then
                    If gnEdition < gEdition.ENTERPRISEPRO Then
                        _NeedUpgrade(gEdition.ENTERPRISEPRO)
                        Exit Sub
                    End If
                Else
                    If gnEdition < gEdition.ENTERPRISE Then
                        _NeedUpgrade(gEdition.ENTERPRISE)
                        Exit Sub
                    End If
                End If
                Dim rTask As New frmTaskAddKey
                rTask.AddTask(ScheduleID, ShowAfter)
            Case "delete key"
                If oAuto = False Then
                    If gnEdition < gEdition.ENTERPRISEPRO Then
                        _NeedUpgrade(gEdition.ENTERPRISEPRO)
                        Exit Sub
                    End If
                Else
                    If gnEdition < gEdition.ENTERPRISE Then
                        _NeedUpgrade(gEdition.ENTERPRISE)
                        Exit Sub
                    End If
                End If
                Dim rTask As New frmTaskDeleteKey
                rTask.AddTask(ScheduleID, ShowAfter)
            Case "set value"
                If oAuto = False Then
                    If gnEdition < gEdition.ENTERPRISEPRO Then
                        _NeedUpgrade(gEdition.ENTERPRISEPRO)
                        Exit Sub
                    End If
                Else
                    If gnEdition < gEdition.ENTERPRISE Then
                        _NeedUpgrade(gEdition.ENTERPRISE)
                        Exit Sub
                    End If
                End If
                Dim rTask As New frmTaskSetKey
                rTask.AddTask(ScheduleID, ShowAfter)
                '//////////////////////////////////////miscellaneous///////////////////////////////////////////////////////////////////
            Case "execute schedule"
                ' A single ENTERPRISEPRO minimum that ignores oAuto.
                If gnEdition < gEdition.ENTERPRISEPRO Then
                    _NeedUpgrade(gEdition.ENTERPRISEPRO)
                    Exit Sub
                End If
                Dim rTask As New frmTaskRunSchedule
                rTask.AddTask(ScheduleID, ShowAfter)
            ' This node is in the Files and Folders group. It has a fixed ENTERPRISE minimum,
            ' unlike "rename/move file", which depends on oAuto.
            Case "rename/move folder"
                If gnEdition < gEdition.ENTERPRISE Then
                    _NeedUpgrade(gEdition.ENTERPRISE)
                    Exit Sub
                End If
                Dim rTask As New frmTaskFolderMove
                rTask.AddTask(ScheduleID, ShowAfter)
            Case "zip files"
                ' Zip, unzip and PDF merge all need ENTERPRISEPROPLUS whatever oAuto is set to.
                If gnEdition < gEdition.ENTERPRISEPROPLUS Then
                    _NeedUpgrade(gEdition.ENTERPRISEPROPLUS)
                    Exit Sub
                End If
                Dim rTask As New frmTaskZip
                rTask.AddTask(ScheduleID, ShowAfter)
            Case "unzip file"
                If gnEdition < gEdition.ENTERPRISEPROPLUS Then
                    _NeedUpgrade(gEdition.ENTERPRISEPROPLUS)
                    Exit Sub
                End If
                Dim rTask As New frmTaskUnzip
                rTask.AddTask(ScheduleID, ShowAfter)
            Case "merge pdf files"
                If gnEdition < gEdition.ENTERPRISEPROPLUS Then
                    _NeedUpgrade(gEdition.ENTERPRISEPROPLUS)
                    Exit Sub
                End If
                Dim rTask As New frmTaskPDFMerge
                rTask.AddTask(ScheduleID, ShowAfter)
        End Select

    End Sub

    ''' <summary>
    ''' Reuses the double-click handler, so Select and a double-click behave the same. The handler
    ''' ignores sender and e, so passing the button's arguments has no effect on it. Because
    ''' cmdSelect is the form's AcceptButton, pressing Enter takes this path too.
    ''' </summary>
    Private Sub cmdSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSelect.Click
        tvTaskTypes_DoubleClick(sender, e)
    End Sub

    ''' <summary>
    ''' FormatForWinXP is applied to the whole form during Load, before it is first drawn.
    ''' </summary>
    Private Sub frmTaskSelection_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatForWinXP(Me)
    End Sub

    ''' <summary>
    ''' Selecting a node does nothing here. Only a double-click or Select starts the edition check
    ''' and opens an editor.
    ''' </summary>
    Private Sub tvTaskTypes_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvTaskTypes.AfterSelect

    End Sub
End Class
