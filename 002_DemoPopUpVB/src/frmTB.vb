' Shows a pop-up list of 25 user names, and five toolbar buttons that act like radio buttons
' choose the prefix of the names. Load fills the prefix table and the toolbar, and each button
' click refills the list through FillList with the button's image index plus one. Hovering selects
' the item under the mouse, so a click takes that item, stores its text in SpecifiedUser, then
' asks ParentPopUp to notify and hide. Clicks do nothing until ParentPopUp is set.
Imports AlterS 'PopUp
Imports System.Windows.Forms 'ToolBar,ListView,MouseEventArgs,FormBorderStyle,DockStyle,SizableToolWindow,BorderStyle
Imports System.Drawing 'Point,Size


Public Class frmTB

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public ParentPopUp As PopUp
    Public SpecifiedUser As String
    ''' <summary>
    ''' Slots 1 to 5 hold prefixes and slot 0 stays unset, so a slot number equals a button's
    ''' ImageIndex plus one.
    ''' </summary>
    Dim arrPref(5) As String


    Private Sub frmTBPopUp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Dim btn As ToolBarButton

        'initialize  list
        arrPref(1) = "US_"
        arrPref(2) = "UK_"
        arrPref(3) = "CAN_"
        arrPref(4) = "GR_"
        arrPref(5) = "RUS_"

        FillList(1)

        'add items from ImageList1 to tolbar1
        ToolBar1.ImageList = ImageList1
        ToolBar1.Buttons.Clear()
        For i = 1 To 5
            btn = New ToolBarButton
            btn.ImageIndex = i - 1
            ToolBar1.Buttons.Add(btn)
        Next
        ToolBar1.Buttons(0).Pushed = True

        'set view style ( far to right) for listview
        ListView1.View = View.List

    End Sub


    ''' <summary>
    ''' Replaces every item with 25 names; for index 2 they run UK_user1 to UK_user25.
    ''' </summary>
    Private Sub FillList(ByVal index As Integer)
        Dim i As Integer

        ListView1.Clear()
        For i = 1 To 25
            ListView1.Items.Add(arrPref(index) & "user" & i)
        Next

    End Sub

    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Dim tb As ToolBarButton

        If e.Button.Pushed Then
            ' only radio type button behavior
            Exit Sub
        End If
        ' Buttons are matched by image index, which Load sets uniquely from 0 to 4, so only the
        ' clicked button ends up pushed.
        For Each tb In ToolBar1.Buttons
            If Not tb.ImageIndex = e.Button.ImageIndex Then
                If tb.Pushed Then
                    tb.Pushed = False
                End If
            Else
                tb.Pushed = True
                FillList(tb.ImageIndex + 1)
            End If

        Next
    End Sub

    Private Sub ListView1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseMove
        Dim item As ListViewItem

        On Error Resume Next
        item = ListView1.GetItemAt(e.X, e.Y)
        If Not item Is Nothing Then
            item.Selected = True
            item.Focused = True
        End If
    End Sub

    Private Sub ListView1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ListView1.Click
        If Not ParentPopUp Is Nothing Then
            On Error Resume Next
            ' SpecifiedUser is set before the notification so the choice is already in place when
            ' it fires.
            SpecifiedUser = ListView1.SelectedItems(0).Text
            ParentPopUp.RaiseEventNotify()
            ParentPopUp.HidePopUpForm()
        End If
    End Sub


End Class
