Imports SimplestProxyClientVB.localhost

Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ' The main entry point for the application.
    <System.STAThread()> _
    Public Shared Sub Main()
        Application.Run(New Form1())
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim proxy As New TimeService
        ' Blocks the UI thread; the window freezes until the service answers or times out.
        Label1.Text = proxy.GetTime(CheckBox1.Checked)
    End Sub

    Private asyncProxy As TimeService
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Held in a field so OperationCompleted can call EndGetTime on it.
        asyncProxy = New TimeService
        asyncProxy.BeginGetTime(CheckBox1.Checked, New System.AsyncCallback(AddressOf OperationCompleted), Nothing)
    End Sub

    Public Sub OperationCompleted(ByVal ar As System.IAsyncResult)
        Dim result As String
        ' An exception left on this worker thread would end the program, so a failed call shows
        ' its message in the label instead.
        Try
            result = asyncProxy.EndGetTime(ar)
        Catch ex As Exception
            result = ex.Message
        End Try
        ' The callback runs on a worker thread, and controls must be updated on the UI thread.
        If Label1.InvokeRequired Then
            Label1.Invoke(New MethodInvoker(Sub() Label1.Text = result))
        Else
            Label1.Text = result
        End If
    End Sub


End Class
