''' <summary>Copy Settings From... classes the current layer like an already classed one.</summary>
Public Class CopyFromTests

    <Fact>
    Public Sub ClassesTheCurrentLayerWithTheMethodClassesFieldAndRampOfTheChosenLayer()
        ' Eight values in four loose pairs, so Jenks with 4 classes has clear gaps to split on.
        Dim data As String = "NAME:String,POP:Double" & vbLf & "a,1" & vbLf & "b,2" & vbLf & "c,5" & vbLf & "d,9" & vbLf & "e,20" & vbLf & "f,21" & vbLf & "g,40" & vbLf & "h,41"
        ' "--select A" preselects A, so the first settings applied classify A.
        Dim s As New Session({"A", data, "B", data}, "A.csv", "B.csv", "--select", "A")
        Dim others As String()
        s.Dialog(Of frmColorTool)(
            Sub(f)
                f.ComboBox2.Text = "Natural Breaks (Jenks)"
                f.ComboBox1.Text = "POP"
                f.ComboBox5.Text = "4"
                f.ComboBox3.SelectedIndex = 1
                f.Button1.PerformClick()
                ' B, unclassed, gets other settings in the form before copying.
                f.ListBox1.SelectedIndex = 1
                ' These form values differ from A's on purpose. If B matched them, the copy would
                ' have taken the form's settings instead of A's.
                f.ComboBox2.Text = "Quantiles"
                f.ComboBox5.Text = "6"
                f.ComboBox3.SelectedIndex = 2
                ' Button2 opens the CopyFrom dialog, which is handled in the next Dialog step.
                f.Button2.PerformClick()
            End Sub).Dialog(Of CopyFrom)(
            Sub(c)
                ' Only A is offered. B, the current layer, and any unclassed layer are not in the
                ' list.
                others = c.ListBox1.Items.Cast(Of String).ToArray()
                c.ListBox1.SelectedIndex = 0
                c.Button1.PerformClick()
            End Sub).Run()
        Assert.Equal({"A"}, others)
        Dim a As ClassBreaksRenderer = s.Layer("A").Renderer
        Dim b As ClassBreaksRenderer = Assert.IsType(Of ClassBreaksRenderer)(s.Layer("B").Renderer)
        Assert.Equal(4, b.BreakCount)
        ' B takes A's method, class count, field and ramp rather than Quantiles with 6 classes.
        Assert.Equal(a.Method.Value, b.Method.Value)
        Assert.Equal("POP", b.Field)
        Assert.Equal(a.ColorRamp, b.ColorRamp)
    End Sub

End Class
