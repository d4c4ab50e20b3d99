Imports Microsoft.Win32
Public Class frmMarsMsg
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    Private Sub frmMarsMsg_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatForWinXP(Me)
    End Sub

    ''' <summary>
    ''' Shows sMsg modally under sCaption. After the user closes it, a ticked checkbox writes "0"
    ''' under sParamKey in a LocalMachine key named after the product.
    ''' </summary>
    Public Function _ShowMsg(ByVal sMsg As String, ByVal sParamKey As String, Optional ByVal nWidth As Integer = 376, Optional ByVal nHeight As Integer = 256, Optional ByVal sCaption As String = "CRD")

        Me.lblMsg.Text = sMsg
        Me.Text = sCaption

        Me.ShowDialog()

        ' The key and checkbox are read only after ShowDialog returns, which is when the user's
        ' choice is final.
        Dim sKey As String = "Software\SelreTor\" & Application.ProductName

        If chkNeverAgain.Checked = True Then
            Dim oUI As New clsMarsUI
            oUI._SaveRegistry(Registry.LocalMachine, sKey, sParamKey, "0")
        End If

    End Function

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub
End Class
