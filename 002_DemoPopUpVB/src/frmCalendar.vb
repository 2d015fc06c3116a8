Imports AlterS

Public Class frmCalendar

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public ParentPopUp As AlterS.PopUp

    Private Sub MonthCalendar1_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar1.DateSelected
        ' With no ParentPopUp set, date picks are ignored.
        If ParentPopUp Is Nothing Then
            Exit Sub
        End If
        ' Errors are ignored, so HidePopUpForm still runs if notifying fails.
        On Error Resume Next
        ParentPopUp.RaiseEventNotify()
        ParentPopUp.HidePopUpForm()
    End Sub
End Class
