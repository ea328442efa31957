Imports Xunit

Public Class CommonTests

    <Fact>
    Public Sub EmptySettingLeavesItsRuleOut()
        ' The test project's App.config sets PageBackgroundColour and leaves TitleColour empty.
        Assert.Equal("<style type=""text/css"">" & Environment.NewLine & ".PageBackground { background-color: #102030; }" & Environment.NewLine & "</style>",
                     Passwordstate.Common.ReturnCSSStyling())
    End Sub
End Class
