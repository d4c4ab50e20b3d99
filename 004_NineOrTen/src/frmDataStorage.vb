Imports Microsoft.Win32

''' <summary>
''' The data storage choice of the installer is the editor's frmSQLAdmin: _CreateDatabase creates
''' the CRD database on this machine's SQL Server, and optSQL moves the data there with the steps
''' of the editor's "migrate to local sql server".
''' </summary>
Public Class frmDataStorage
    Inherits crd5.frmSQLAdmin
    Friend optSQL As New RadioButton

    Public Sub _Action()
        If optSQL.Checked = False Then Exit Sub
        Dim oUI As New crd5.clsMarsUI
        Dim sCon As String = "Provider=SQLOLEDB.1;Integrated Security=SSPI;Persist Security Info=False;Initial Catalog=CRD;Data Source=" & Environment.MachineName
        ' The editor's steps read crd.sql beside the programs and the rows of crdlive.dat through its main connection.
        crd5.MarsGlobal.sAppPath = Application.StartupPath & IO.Path.DirectorySeparatorChar
        crd5.MarsGlobal.sCon = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & crd5.MarsGlobal.sAppPath & "crdlive.dat;Persist Security Info=False"
        Call New crd5.clsMarsData()._OpenMainDataConnection()
        If _CreateDatabase() AndAlso _CreateDataTables(sCon, True) AndAlso _CopyData(sCon) Then
            oUI._SaveRegistry(Registry.LocalMachine, "Software\SelreTor\CRD", "ConType", "LOCAL")
            oUI._SaveRegistry(Registry.LocalMachine, "Software\SelreTor\CRD", "ConString", sCon)
        End If
    End Sub
End Class
