Option Strict On
Imports AlterS 'PopUp
Imports System.Windows.Forms 'Tree,DockStyle,FormBorderStyle,BorderStyle,MouseEventArgs,Message,ControlStyles,Button's
Imports System.Drawing 'Point,Size
Imports System 'IntPtr

''' <summary>
''' Pop-up content with a command tree; clicking a leaf command notifies ParentPopUp and hides the
''' pop-up.
''' </summary>
Public Class frmTVW

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        InitParams()

    End Sub

    ' PopUp's for close PopUp form and raise DataExchange events
    Public ParentPopUp As PopUp
    'supress DataExchange events for some troubles with treeview
    Public SupressDataExch As Boolean


    'init treeview components and variables
    Private Sub InitParams()
        Dim nod, nodEN As TreeNode

        'treeview components
        tvw.Nodes.Clear()
        nod = tvw.Nodes.Add("Commands")
        ' Tag marks a group node; MouseUp ignores tagged nodes, so only untagged leaves count as
        ' commands.
        nod.Tag = "R"
        ' SelectedNode serves as the insertion point for the children added below.
        tvw.SelectedNode = nod
        tvw.SelectedNode.Nodes.Add("Command1")
        tvw.SelectedNode.Nodes.Add("Command2")
        tvw.SelectedNode.Nodes.Add("Command3")
        tvw.SelectedNode.Nodes.Add("Command4")
        tvw.SelectedNode.Nodes.Add("Command5")

        nodEN = tvw.SelectedNode.Nodes.Add("Another commands...")
        nodEN.Tag = "R"
        tvw.SelectedNode = nodEN
        tvw.SelectedNode.Nodes.Add("Command6")
        tvw.SelectedNode.Nodes.Add("Command7")
        tvw.SelectedNode.Nodes.Add("Command8")
        tvw.SelectedNode.Nodes.Add("Command9")
        tvw.SelectedNode.Nodes.Add("Command10")
        tvw.SelectedNode.Nodes.Add("Command11")

        nod.EnsureVisible()
        tvw.SelectedNode = nod
        tvw.BorderStyle = BorderStyle.None

        ' Reset after building, as selecting nested nodes may expand them and set the flag through
        ' BeforeExpand.
        SupressDataExch = False
    End Sub

    'only select Node nede current mouse position
    Private Sub tvw_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles tvw.MouseMove
        Dim n As TreeNode
        ' Hovering moves the selection; over empty space the last selection stays.
        n = tvw.GetNodeAt(e.X, e.Y)
        If Not n Is Nothing Then
            tvw.SelectedNode = n
        End If

    End Sub

    'Choose command - MouseUp event  
    Private Sub tvw_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles tvw.MouseUp
        Dim n As TreeNode
        ' An expand or collapse just before this MouseUp skips one notification, and the flag is
        ' cleared for the next click.
        If SupressDataExch Then
            SupressDataExch = False
            Exit Sub
        End If
        n = tvw.GetNodeAt(e.X, e.Y)
        If n Is Nothing Then Exit Sub
        If Not n.Tag Is Nothing Then Exit Sub

        If e.Button = MouseButtons.Left Then
            ' call ListChoice event
            If Not ParentPopUp Is Nothing Then
                ' avoid repeated call this event
                Me.Enabled = False
                ParentPopUp.RaiseEventNotify()
                ParentPopUp.HidePopUpForm()
            End If
        End If
    End Sub

    'Supress DataExchange events for some troubles with treeview
    Private Sub tvw_BeforeCollapse(ByVal sender As Object, ByVal e As TreeViewCancelEventArgs) Handles tvw.BeforeCollapse
        'Initialization in InitParams is not sufficient for accident confirguent of selected node
        SupressDataExch = True
    End Sub
    Private Sub tvw_BeforeExpand(ByVal sender As Object, ByVal e As TreeViewCancelEventArgs) Handles tvw.BeforeExpand
        SupressDataExch = True
    End Sub

End Class
