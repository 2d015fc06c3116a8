Imports System.Reflection

Namespace Global.AlterS

    ''' <summary>
    ''' Sits invisible on a form and turns any other form into a pop-up: ShowForm opens that form
    ''' where the parent control was right-clicked, a click outside it hides it, and the pop-up
    ''' form hands its choice back through RaiseEventNotify.
    ''' </summary>
    Public Class PopUp
        Inherits System.Windows.Forms.UserControl
        Implements IMessageFilter

        Public Delegate Sub NotifyEventHandler(ByRef sender As PopUp)
        Public Delegate Sub BeforePopUpEventHandler(ByRef sender As PopUp)

        Public Event Notify As NotifyEventHandler
        Public Event BeforePopUp As BeforePopUpEventHandler

        Private Const WM_MOVE As Integer = &H3
        Private Const WM_LBUTTONDOWN As Integer = &H201
        Private Const WM_RBUTTONDOWN As Integer = &H204
        Private Const WM_MBUTTONDOWN As Integer = &H207

        Private m_PopUpForm As Form
        Private m_ParentObject As Control
        Private m_SmoothAppearance As Boolean

        Public ReadOnly Property RefToPopUpForm() As Form
            Get
                Return m_PopUpForm
            End Get
        End Property

        Public Property SmoothAppearance() As Boolean
            Get
                Return m_SmoothAppearance
            End Get
            Set(ByVal Value As Boolean)
                m_SmoothAppearance = Value
            End Set
        End Property

        ' A form with a public field ParentPopUp gets this control in it, so it can notify and hide.
        Public Sub SetFormToPopUp(ByVal aForm As Form)
            m_PopUpForm = aForm
            Application.RemoveMessageFilter(Me)
            Application.AddMessageFilter(Me)
            Dim fld As FieldInfo = aForm.GetType().GetField("ParentPopUp")
            If Not fld Is Nothing Then
                fld.SetValue(aForm, Me)
            End If
        End Sub

        Public Sub SetParentObject(ByVal aControl As Control)
            m_ParentObject = aControl
        End Sub

        ' x and y are in the parent object's coordinates, as its MouseUp gives them.
        Public Sub ShowForm(ByVal x As Integer, ByVal y As Integer)
            RaiseEvent BeforePopUp(Me)

            Dim pt As Point = m_ParentObject.PointToScreen(New Point(x, y))
            Dim area As Rectangle = Screen.FromPoint(pt).WorkingArea
            pt.X = Math.Max(area.Left, Math.Min(pt.X, area.Right - m_PopUpForm.Width))
            pt.Y = Math.Max(area.Top, Math.Min(pt.Y, area.Bottom - m_PopUpForm.Height))

            m_PopUpForm.StartPosition = FormStartPosition.Manual
            m_PopUpForm.Owner = m_ParentObject.FindForm()
            m_PopUpForm.Location = pt
            If m_SmoothAppearance Then
                m_PopUpForm.Opacity = 0
            End If
            m_PopUpForm.Show()
            m_PopUpForm.Activate()
            If m_SmoothAppearance Then
                For i As Integer = 1 To 10
                    m_PopUpForm.Opacity = i / 10
                    m_PopUpForm.Update()
                    System.Threading.Thread.Sleep(15)
                Next
            End If
        End Sub

        Public Sub HidePopUpForm()
            m_PopUpForm.Hide()
        End Sub

        Public Sub RaiseEventNotify()
            RaiseEvent Notify(Me)
        End Sub

        ' The host form passes its messages here: its moving away hides the pop-up.
        Public Sub PMSG(ByRef m As Message)
            If m.Msg = WM_MOVE AndAlso Not m_PopUpForm Is Nothing AndAlso m_PopUpForm.Visible Then
                HidePopUpForm()
            End If
        End Sub

        ' A mouse button pressed on any window of the program but the shown pop-up form hides it.
        ' The filter stays registered: Mono walks its filter list without a copy.
        Private Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
            If Not m_PopUpForm.Visible Then Return False
            Select Case m.Msg
                Case WM_LBUTTONDOWN, WM_RBUTTONDOWN, WM_MBUTTONDOWN
                    Dim target As Control = Control.FromChildHandle(m.HWnd)
                    If target Is Nothing OrElse Not target.FindForm() Is m_PopUpForm Then
                        HidePopUpForm()
                    End If
            End Select
            Return False
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            Application.RemoveMessageFilter(Me)
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace
