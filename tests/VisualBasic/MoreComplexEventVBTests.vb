''' <summary>022's window, used through its buttons.</summary>
Public Class MoreComplexEventVBTests

    Private ReadOnly form As New MoreComplexEventVB.Form1

    Public Sub New()
        form.Show()
    End Sub

    Private Function Click(ByVal control As String) As List(Of String)
        ' Each click goes through Ui.Answer, so a test sees only the list that one click produced;
        ' the assertions treat an empty list as nothing shown.
        Return Ui.Answer(Sub() ThreadBounceTests.C(form, control).PerformClick())
    End Function

    <Fact>
    Public Sub TheComponentsEventShowsTheTimeOnlyWhileHooked()
        ' Before Button1 is ever clicked, Button2 is expected to show nothing at all.
        Assert.Empty(Click("Button2"))
        Click("Button1")
        Dim shown = Click("Button2").Single()
        Assert.StartsWith("|SomethingHappened event received, time = ", shown)
        ' The prefix is 42 characters long, so Substring(42) leaves just the time, which must
        ' parse and lie from zero to five seconds before now.
        Assert.InRange(DateTime.Now - Date.Parse(shown.Substring(42)), TimeSpan.Zero, TimeSpan.FromSeconds(5))
        Click("Button3")
        Assert.Empty(Click("Button2"))
    End Sub

    <Fact>
    Public Sub EachRadioButtonReachesTheSharedHandler()
        For Each radio In {"RadioButton1", "RadioButton2", "RadioButton3"}
            Assert.Equal({"|Click received from radio button " & radio}, Click(radio))
        Next
    End Sub

    <Fact>
    Public Sub ButtonFourRunsThreeHandlersInOrder()
        Assert.Equal({"|First handler of click on multi-handler button",
                      "|Second handler of click on multi-handler button",
                      "|Third handler of click on multi-handler button"}, Click("Button4"))
    End Sub

End Class
