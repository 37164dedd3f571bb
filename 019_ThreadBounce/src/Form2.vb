Partial Public Class Form2

    ''' <summary>
    ''' InitializeComponent creates the dialog's controls, so it must run before any is used.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

End Class
