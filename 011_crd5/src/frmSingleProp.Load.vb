Partial Public Class frmSingleProp
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "


#End Region

    ''' <summary>
    ''' Shows the given group and hides every other group box directly on the form whose name starts
    ''' with "grp", ignoring case.
    ''' </summary>
    Private Sub _ShowGroupBox(ByVal oGroup As GroupBox)
        oGroup.Visible = True
        oGroup.BringToFront()

        For Each C As Control In Me.Controls
            If TypeOf C Is GroupBox Then
                If Not C Is oGroup = True Then
                    ' Group boxes with other names, or nested inside other containers, keep their
                    ' current visibility.
                    If C.Name.ToLower.StartsWith("grp") Then
                        C.Visible = False
                    End If
                End If
            End If
        Next
    End Sub

    Private Sub frmSingleProp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim s As Integer = 0

        Label1.Text = "General"

        ' This only changes stacking order, so other groups keep the visibility they already have.
        grpGeneral.BringToFront()

        FormatForWinXP(Me)
    End Sub

End Class
