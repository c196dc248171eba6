''' <summary>
''' The main window's start, its toolbar and the menu items that open and close windows.
''' </summary>
Public Class ToolbarTests

    <Fact>
    Sub LoadPutsTheClockAtCycleZero()
        ' The setting is cleared before the window is created, so the load runs with the start-up
        ' window option off.
        My.Settings.StartUpWindowEnable = False
        Dim main As New MDIParent1()
        main.Show()
        ' Loading alone shows cycle zero, because no cycle has run yet.
        Assert.Equal("Current Cycle = 0", main.CurrentCycleLabel.Text)
        main.Close()
    End Sub

    <Fact>
    Sub RunMultipleCyclesRunsCCperStepCycles()
        Dim main = StartNetwork(1, 16)
        main.ToolStripMultiRun.PerformClick()
        ' One multi-run click must move both the label and the public currentcycle field to the
        ' same count.
        Assert.Equal("Current Cycle = 11", main.CurrentCycleLabel.Text)
        Assert.Equal(11, main.currentcycle)
        main.Close()
    End Sub

    <Fact>
    Sub RunNextCycleReopensTheWindowsAfterCloseAll()
        Dim main = StartNetwork(1, 16)
        main.CloseAllToolStripMenuItem.PerformClick()
        Assert.Empty(main.MdiChildren)
        main.ToolStripRun.PerformClick()
        ' One run click restores exactly these three windows, and sorting by title makes the order
        ' they open in irrelevant.
        Assert.Equal({"Network Flow Control", "Network Topology", "Statistics"}, main.MdiChildren.Select(Function(f) f.Text).OrderBy(Function(t) t))
        main.Close()
    End Sub

    <Fact>
    Sub ViewRoutingOpensARouterWindowThatDrawsAndClosesIt()
        Dim main = StartNetwork(1, 16)
        main.RoutingToolStripMenuItem.PerformClick()
        Painted(CType(Child(main, "Router Information"), RoutingInfoForm).PictureBox1).Dispose()
        ' A second click on the same menu item closes the window, so only a visible form with that
        ' title fails the check.
        main.RoutingToolStripMenuItem.PerformClick()
        Assert.DoesNotContain(main.MdiChildren, Function(f) f.Text = "Router Information" AndAlso f.Visible)
        main.Close()
    End Sub

    <Fact>
    Sub DoubleClickOnRouteComputationShowsTheReadingMaterial()
        Dim main = StartNetwork(1, 16)
        main.RoutingWindowOpen(Topo(main).topology.TopNodes(5).router)
        Dim window As RoutingInfoForm = Child(main, "Router Information")
        ' The double click is raised on the label itself, with two clicks at point (5, 5).
        Raise(window.RouteComp_label, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0))
        Dim help = Application.OpenForms.OfType(Of HelpWindow)().Last()
        Assert.Equal("Route Computation", help.TitleText.Text)
        Assert.Contains("routing table", help.ReadingText.Text)
        help.Close()
        main.Close()
    End Sub
End Class
