Option Strict On
Imports System.Windows.Forms 'TextBox,WndProc(...)

''' <summary> Diable standard popup menu 'Copy,... Undo,..." </summary>
Public Class TextBoxWithoutStandardPopup

    Public Sub New()
        MyBase.New()

        'This call is required by the Win Form Designer.
        InitializeComponent()

    End Sub

    Protected Overrides Sub WndProc(ByRef m As Message)
        Const WM_CONTEXTMENU As Int32 = &H7B
        Select Case m.Msg
            ' Returning without the base call swallows the message, so neither right-click nor
            ' Shift+F10 opens a menu on this box.
            Case WM_CONTEXTMENU
                'diable standard popup menu "Copy,... Undo,..."
                Exit Sub
            Case Else
        End Select
        MyBase.WndProc(m)
    End Sub

End Class
