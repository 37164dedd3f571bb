Imports System.Threading

''' <summary>016 and 027 against the host that test.sh starts.</summary>
Public Class WebClientTests

    Private Shared Function RunClient(ParamArray ByVal operations() As String) As String()
        ' Splitting on both CRLF and LF and dropping empty entries leaves one entry per printed
        ' line, whatever line ending the console uses.
        Return Ui.Output(Sub() SessionAndExceptionDemoClientVB.App.Main(operations)).Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    <Fact>
    Public Sub ClientCountsItsSessionAndPrintsTheFault()
        Dim lines = RunClient("IncrementAndReturnSessionHitCount", "IncrementAndReturnSessionHitCount",
                              "IncrementAndReturnApplicationHitCount", "IncrementAndReturnApplicationHitCount",
                              "CauseAnException", "IncrementAndReturnSessionHitCount")
        Assert.Equal("IncrementAndReturnSessionHitCount: 1", lines(0))
        Assert.Equal("IncrementAndReturnSessionHitCount: 2", lines(1))
        ' The application count is shared by every client of the host, so its start value is
        ' unknown; the second space-separated word of the first reply, say 7, only fixes the next
        ' reply at 8.
        Dim hits = CInt(lines(2).Split(" "c)(1))
        Assert.Equal("IncrementAndReturnApplicationHitCount: " & (hits + 1), lines(3))
        ' The fault is caught and printed in Main, so the run goes on to the last call.
        Assert.StartsWith("CauseAnException: System.Web.Services.Protocols.SoapException: Server was unable to process request.", lines(4))
        ' The session count resumes at 3 because the cookie container kept the session across the
        ' fault.
        Assert.Equal("IncrementAndReturnSessionHitCount: 3", lines.Last())
        ' A new run is a new session.
        Assert.Equal({"IncrementAndReturnSessionHitCount: 1"}, RunClient("IncrementAndReturnSessionHitCount"))
    End Sub

    <Fact>
    Public Sub ProxyClientShowsTheTimeBothWays()
        Dim form As New SimplestProxyClientVB.Form1
        form.Show()
        Dim label = ThreadBounceTests.C(form, "Label1")
        ThreadBounceTests.C(form, "CheckBox1").Checked = True
        ThreadBounceTests.C(form, "Button1").PerformClick()
        ' Button1's answer is in the label as soon as PerformClick returns, while Button2's
        ' arrives later and is polled for.
        Assert.Matches("^\d\d:\d\d:\d\d$", label.Text)
        ThreadBounceTests.C(form, "CheckBox1").Checked = False
        label.Text = ""
        ThreadBounceTests.C(form, "Button2").PerformClick()
        Assert.Matches("^\d\d:\d\d$", Answered(label))
        ' An unreachable service: the failed asynchronous call is shown, the program goes on.
        Dim field = GetType(SimplestProxyClientVB.Form1).GetField("asyncProxy", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        ' A fresh proxy of the field's own type, pointed at port 1 where nothing listens, replaces
        ' the form's one.
        Dim down = Activator.CreateInstance(field.FieldType)
        down.Url = "http://localhost:1/"
        field.SetValue(form, down)
        label.Text = ""
        ' The form's own completion callback is handed the failed call, so the label shows the
        ' error text.
        down.BeginGetTime(False, New AsyncCallback(AddressOf form.OperationCompleted), Nothing)
        Assert.Contains("Connection refused", Answered(label))
        form.Close()
    End Sub

    ' Waits for the asynchronous answer to reach the label.
    Private Shared Function Answered(ByVal label As Label) As String
        ' Polls up to 100 times with 50 ms pauses, about five seconds, pumping messages so the
        ' callback's update can land; an empty string comes back on time-out.
        For i = 1 To 100
            If label.Text <> "" Then Exit For
            Application.DoEvents()
            Thread.Sleep(50)
        Next
        Return label.Text
    End Function

End Class
