' A picture form hosted by a PopUp. The up-down control picks an embedded GIF to show, and five
' radio buttons carry scale factors in their Tag values. Choosing a scale or clicking the picture
' sets DataExchangeMode (2 or 1) before calling the parent's RaiseEventNotify, so the parent can
' read that mode and NewScale from the public fields.
Imports AlterS
Imports System.Reflection

Public Class frmPic

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public ParentPopUp As PopUp
    Public DataExchangeMode As Integer
    Public NewScale As Single

    Private Sub frmPic_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = " "
        Me.RadioButton1.Tag = 0.7
        Me.RadioButton2.Tag = 1.0#
        Me.RadioButton3.Tag = 1.5
        Me.RadioButton4.Tag = 2.0#
        Me.RadioButton5.Tag = 3.0#

    End Sub

    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        On Error Resume Next

        Dim imageStream As System.IO.Stream
        Dim a As System.Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        ' The resource index is the up-down value minus one, so a value of 3 loads
        ' "DemoPopUpVB.2.GIF"; any failure is caught by the Err check below.
        imageStream = a.GetManifestResourceStream("DemoPopUpVB." & (CInt(NumericUpDown1.Value) - 1).ToString & ".GIF")
        pic.Image = System.Drawing.Image.FromStream(imageStream)

        If Err.Number <> 0 Then
            MsgBox("Failed to load pictures. DemoPopUpVB." & (CInt(NumericUpDown1.Value) - 1).ToString & ".GIF", MsgBoxStyle.Exclamation, Nothing)
        End If
    End Sub

    Public Sub InitParams(ByVal Mode As Integer)
        Dim i As Integer
        ' The loop bound is fixed when the loop starts, and each index past Mode drops the last
        ' page. With four pages and Mode 1, two pages are left.
        For i = 0 To TabControl1.TabPages.Count - 1
            If i > Mode Then
                TabControl1.TabPages.RemoveAt(TabControl1.TabPages.Count - 1)
            End If
        Next
    End Sub

    Private Sub pic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pic.Click
        If ParentPopUp Is Nothing Then Exit Sub
        On Error Resume Next
        ' If another scale was checked, this raises the mode-2 notification first, with NewScale
        ' 1.0.
        Me.RadioButton2.Checked = True
        DataExchangeMode = 1
        ParentPopUp.RaiseEventNotify()
        ParentPopUp.HidePopUpForm()
    End Sub

    ''' <summary>
    ''' Also fires for the button being unchecked; that one is skipped, so one switch notifies once.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged, RadioButton3.CheckedChanged, RadioButton4.CheckedChanged, RadioButton5.CheckedChanged
        If Not sender.Checked Then Exit Sub
        ' NewScale takes the Double set in Load, converted to Single.
        NewScale = sender.tag
        If ParentPopUp Is Nothing Then Exit Sub
        DataExchangeMode = 2
        ParentPopUp.RaiseEventNotify()
    End Sub
End Class
