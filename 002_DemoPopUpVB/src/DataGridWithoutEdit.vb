Public Class DataGridWithoutEdit

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' -2 means nothing is selected yet, so the first change unselects nothing.
    ''' </summary>
    Private SelectedRow As Integer = -2
    Protected Overrides Sub OnCurrentCellChanged(ByVal e As EventArgs)
        If SelectedRow <> Me.CurrentRowIndex Then
            ' Unselect the previous row before selecting the current one.
            If SelectedRow <> -2 Then Me.UnSelect(SelectedRow)
            Me.Select(Me.CurrentRowIndex)
            SelectedRow = Me.CurrentRowIndex
        End If
        MyBase.OnCurrentCellChanged(e)
    End Sub
    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        Dim HTI As System.Windows.Forms.DataGrid.HitTestInfo
        HTI = Me.HitTest(e.X, e.Y)
        ' Clicks on the current row skip the base handler and raise MouseDown instead. The MouseDown
        ' that outside handlers see is raised by Control.OnMouseDown, called here past DataGrid's.
        If HTI.Row = Me.CurrentRowIndex Then
            Dim ControlOnMouseDown As New Reflection.Emit.DynamicMethod("ControlOnMouseDown", Nothing, {GetType(Control), GetType(MouseEventArgs)}, GetType(Control))
            Dim IL As Reflection.Emit.ILGenerator = ControlOnMouseDown.GetILGenerator()
            IL.Emit(Reflection.Emit.OpCodes.Ldarg_0)
            IL.Emit(Reflection.Emit.OpCodes.Ldarg_1)
            IL.Emit(Reflection.Emit.OpCodes.Call, GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance))
            IL.Emit(Reflection.Emit.OpCodes.Ret)
            ControlOnMouseDown.Invoke(Nothing, New Object() {Me, e})
            RaiseEvent MouseDown(Me, e)
        Else
            MyBase.OnMouseDown(e)
        End If
    End Sub

    Protected Event MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

    Public Class DataGrid_NO_TextBoxColumn
        Inherits DataGridTextBoxColumn

        ''' <summary>
        ''' Empty, so cells in this column never start editing.
        ''' </summary>
        Protected Overrides Sub Edit(ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal bounds As System.Drawing.Rectangle, ByVal [readOnly] As Boolean, ByVal instantText As String, ByVal cellIsVisible As Boolean)

        End Sub
    End Class

End Class
