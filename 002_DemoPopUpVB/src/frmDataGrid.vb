''' <summary>
''' Tool window without a control box or taskbar button; lblBook heads the title list.
''' </summary>
Public Class frmDataGrid

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
    End Sub

End Class
