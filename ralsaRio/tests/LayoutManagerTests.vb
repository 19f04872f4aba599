''' <summary>
''' Checks LayoutManager's arithmetic on bare controls against numbers worked from the arguments.
''' </summary>
Public Class LayoutManagerTests
    Private ReadOnly Layout As New LayoutManager

    <Fact>
    Public Sub WideScreenConversionsScaleByFourThirds()
        Assert.Equal(800, Layout.ConvertWidthToWideScreen(600))
        Assert.Equal(600, Layout.ConvertWidthToStandardScreen(800))
    End Sub

    <Fact>
    Public Sub CentringAddsThePadAfterwards()
        Dim control As New Control With {.Width = 100}
        ' The control is centred at (300 - 100) / 2 = 100, and the pad 10 is then added.
        Assert.Equal(110, Layout.CenterHorizontal(control, 300, 10).Left)
    End Sub

    <Fact>
    Public Sub DockingRightTakesTheShareAndKeepsTheBorder()
        Dim outer As New Control With {.Width = 600, .Height = 400}
        Dim inner As Control = Layout.DockPartialAnchorRight(outer, New Control, 25, 5)
        ' 25% of 600 is 150, so Left is 450. The border 5 comes off the top, right and bottom,
        ' leaving a control 145 wide and 390 high.
        Assert.Equal(New Rectangle(450, 5, 145, 390), inner.Bounds)
    End Sub

End Class
