''' <summary>Classing a layer through the dialog, and flipping its legend.</summary>
Public Class ClassingTests

    ''' <summary>Ten values over 0 … 100 in four clusters.</summary>
    Private Const Zones As String = "NAME:String,POP:Double" & vbLf & "a,0" & vbLf & "b,2" & vbLf & "c,4" & vbLf & "d,30" & vbLf &
        "e,32" & vbLf & "f,34" & vbLf & "g,60" & vbLf & "h,62" & vbLf & "i,95" & vbLf & "j,100"

    ''' <summary>Picks the field, 4 classes of Yellow-Green with 2 decimals and contrasting grey outlines.</summary>
    Private Shared Sub Choose(ByVal f As frmColorTool, ByVal method As Integer)
        ' The tests pass method 0, 1 or 2 as a position in ComboBox2's list. With Zones, position
        ' 1 yields the even steps 25, 50, 75, 100, and position 2 is the method the settings file
        ' names Natural Breaks (Jenks) after the last pass.
        f.ComboBox1.Text = "POP"
        f.ComboBox2.SelectedIndex = method
        f.RadioButton5.Checked = True
        f.ComboBox3.Text = "Yellow-Green (YlGn)"
        f.ComboBox5.Text = "4"
        f.ComboBox6.Text = "2"
        f.RadioButton8.Checked = True
    End Sub

    ''' <summary>
    ''' Reads the upper bound of each class from index 0 to BreakCount - 1, so arrays compare in
    ''' class order.
    ''' </summary>
    Private Shared Function Breaks(ByVal r As ClassBreaksRenderer) As Double()
        Return Enumerable.Range(0, r.BreakCount).Select(Function(i) r.Break(i)).ToArray()
    End Function

    ''' <summary>
    ''' Collects the labels in the same class order as Breaks, including any leading space the
    ''' renderer gives them.
    ''' </summary>
    Private Shared Function Labels(ByVal r As ClassBreaksRenderer) As String()
        Return Enumerable.Range(0, r.BreakCount).Select(Function(i) r.Label(i)).ToArray()
    End Function

    <Fact>
    Public Sub ClassesByEachMethodWithSwatchFillsContrastingOutlinesOneSavedRampAndTheSettings()
        Dim s As New Session({"zones", Zones}, "zones.csv")
        Dim byMethod As New List(Of ClassBreaksRenderer)
        Dim swatches As Integer()
        s.Dialog(Of frmColorTool)(
            Sub(f)
                ' All three methods are applied in turn within one open dialog, and the renderer
                ' is captured after each Apply click. The layer therefore ends classed by the last
                ' pass, method 2.
                For method As Integer = 0 To 2
                    Choose(f, method)
                    f.Button1.PerformClick()
                    byMethod.Add(CType(s.Layer("zones").Renderer, ClassBreaksRenderer))
                Next
                ' The swatch colours are packed with RGB so they can be compared directly with the
                ' fill symbols' Color.RGB values once the dialog has closed.
                swatches = {f.Label1, f.Label2, f.Label3, f.Label4}.Select(Function(l) RGB(l.BackColor.R, l.BackColor.G, l.BackColor.B)).ToArray()
                Assert.True(f.Visible)
                ' The visibility check just before this shows that Apply leaves the dialog open.
                ' Button10 then ends the session.
                f.Button10.PerformClick()
            End Sub).Run()

        ' For method 1, the range 0 … 100 in 4 classes gives 25 per class. Methods 0 and 2 differ
        ' only in their second break, 32 against 34.
        Assert.Equal({4.0, 32, 62, 100}, Breaks(byMethod(0)))
        Assert.Equal({25.0, 50, 75, 100}, Breaks(byMethod(1)))
        Assert.Equal({4.0, 34, 62, 100}, Breaks(byMethod(2)))
        ' With 2 decimals, each label after the first starts 0.01 above the previous break. For
        ' example, the break 25 becomes 25.01.
        Assert.Equal({" 0.00 - 25.00", " 25.01 - 50.00", " 50.01 - 75.00", " 75.01 - 100.00"}, Labels(byMethod(1)))

        ' The layer keeps the renderer from the final pass, so its breaks match method 2.
        Dim r As ClassBreaksRenderer = s.Layer("zones").Renderer
        Assert.Equal({4.0, 34, 62, 100}, Breaks(r))
        Dim fills As IFillSymbol() = Enumerable.Range(0, 4).Select(Function(i) CType(r.Symbol(i), IFillSymbol)).ToArray()
        Assert.Equal(swatches, fills.Select(Function(fill) fill.Color.RGB))
        ' Darker greys go round the lighter swatches.
        Assert.Equal({RGB(102, 102, 102), RGB(102, 102, 102), RGB(204, 204, 204), RGB(204, 204, 204)}, fills.Select(Function(fill) fill.Outline.Color.RGB))

        Dim report As String() = s.Report().Split({vbLf}, StringSplitOptions.None)
        Dim ramp As String = "CTP Custom Ramp-42fSeqY_Yellow-Green (YlGn)"
        Assert.Equal(ramp, r.ColorRamp)
        ' Assert.Single shows the ramp appears only once in the report, although Apply ran three
        ' times with the same scheme.
        Assert.Single(report.Where(Function(line) line = "  " & ramp))
        ' Takes every line after the "Legend:" heading and trims it, so the leading spaces of the
        ' labels drop off. The trailing empty entry comes from the report's final line break.
        Dim legend As String() = report.SkipWhile(Function(line) line <> "Legend:").Skip(1).Select(Function(line) line.Trim()).ToArray()
        Assert.Equal({"zones", "POP", "0.00 - 4.00", "4.01 - 34.00", "34.01 - 62.00", "62.01 - 100.00", ""}, legend)

        ' Path.Combine returns its second argument unchanged when that argument is rooted, so this
        ' reads the fixed settings file. Its fourteen lines are compared in order.
        Assert.Equal({"Yellow-Green (YlGn)", "Not", "8", "0.4", "Natural Breaks (Jenks)", "2", "4", "Seq", "POP", "Flip Legend", "false", "none", "none", "none"},
                     File.ReadAllLines(Path.Combine(s.Folder, "C:\ctp_data\prev.ctp")))
    End Sub

    <Fact>
    Public Sub AsksBeforeClassingAPolylineLayerAndCancelLeavesIt()
        Dim s As New Session({"roads", Zones}, "--polyline", "roads.csv")
        s.Dialog(Of frmColorTool)(
            Sub(f)
                Choose(f, 1)
                f.Button1.PerformClick()
                f.Button4.PerformClick()
            End Sub).Answer(DialogResult.Cancel).Run()
        Assert.Single(s.Messages)
        Assert.Contains("only designed to support Polygon geometries", s.Messages(0))
        ' After Cancel the polyline layer still has no renderer at all.
        Assert.Null(s.Layer("roads").Renderer)
    End Sub

    <Fact>
    Public Sub LegendButtonSortsTheClassesDescendingWithTheLabelsReversed()
        Dim s As New Session({"zones", Zones}, "zones.csv")
        s.Dialog(Of frmColorTool)(
            Sub(f)
                Choose(f, 1)
                ' No Apply click happens in this test, yet the layer ends up with a class breaks
                ' renderer.
                f.Button5.PerformClick()
                f.Button10.PerformClick()
            End Sub).Run()
        Dim r As ClassBreaksRenderer = s.Layer("zones").Renderer
        Assert.False(r.SortClassesAscending)
        ' The classes are listed from highest to lowest, while each label still reads from its low
        ' bound to its high bound.
        Assert.Equal({" 75.01 - 100.00", " 50.01 - 75.00", " 25.01 - 50.00", " 0.00 - 25.00"}, Labels(r))
    End Sub

    <Fact>
    Public Sub ClassingALayerKeepsTheRampsOfLayersInOtherDataFrames()
        ' "--map" puts south in a second data frame, which is why it is looked up with frame index
        ' 1 below.
        Dim s As New Session({"north", Zones, "south", Zones}, "north.csv", "--map", "south.csv")
        s.Dialog(Of frmColorTool)(
            Sub(f)
                Choose(f, 1)
                f.Button1.PerformClick()
                f.ListBox1.SelectedIndex = 1
                Choose(f, 1)
                f.ComboBox3.Text = "Light Blue-Dark Blue (Blues)"
                f.Button10.PerformClick()
            End Sub).Run()
        Dim ramps As String() = {CType(s.Layer("north").Renderer, ClassBreaksRenderer).ColorRamp, CType(s.Layer("south", 1).Renderer, ClassBreaksRenderer).ColorRamp}
        ' Each layer keeps the ramp it was classed with, even though south was classed after
        ' north.
        Assert.Equal({"CTP Custom Ramp-42fSeqY_Yellow-Green (YlGn)", "CTP Custom Ramp-42fSeqY_Light Blue-Dark Blue (Blues)"}, ramps)
        Dim report As String() = s.Report().Split({vbLf}, StringSplitOptions.None)
        ' The report section between the ramp heading and "Legend:" holds exactly the two ramps,
        ' in this order.
        Assert.Equal(ramps, report.SkipWhile(Function(line) line <> "Style gallery colour ramps:").Skip(1).TakeWhile(Function(line) line <> "Legend:").Select(Function(line) line.Trim()))
    End Sub

    <Fact>
    Public Sub LabelsRoundNegativeValuesAwayFromZero()
        Dim s As New Session({"depths", "POP:Double" & vbLf & "-2.96" & vbLf & "0" & vbLf & "10"}, "depths.csv")
        s.Dialog(Of frmColorTool)(
            Sub(f)
                Choose(f, 1)
                Pick(f.ComboBox5, "3")
                Pick(f.ComboBox6, "1")
                f.Button10.PerformClick()
            End Sub).Run()
        ' The range -2.96 … 10 split into 3 classes gives a width of 4.32, so the breaks are 1.36,
        ' 5.68 and 10. At 1 decimal these read -3.0 - 1.4, then 1.46 as 1.5 up to 5.7, then 5.78
        ' as 5.8 up to 10.0.
        Assert.Equal({"-3.0 - 1.4", " 1.5 - 5.7", " 5.8 - 10.0"}, Labels(s.Layer("depths").Renderer))
    End Sub

End Class
