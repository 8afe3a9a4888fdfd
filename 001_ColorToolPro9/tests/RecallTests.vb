''' <summary>Recalling settings, Cancel, and a table of contents that changed.</summary>
Public Class RecallTests

    ''' <summary>
    ''' Twelve values spread over 0 … 100.
    ''' </summary>
    Private Const Values As String = "VAL:Double" & vbLf & "0" & vbLf & "5" & vbLf & "10" & vbLf & "20" & vbLf & "30" & vbLf &
        "45" & vbLf & "50" & vbLf & "60" & vbLf & "70" & vbLf & "85" & vbLf & "90" & vbLf & "100"
    Private Const Prev As String = "C:\ctp_data\prev.ctp"

    ''' <summary>Method, class count, scheme, decimals and ramp direction as the dialog shows them.</summary>
    Private Shared Function Shown(ByVal f As frmColorTool) As String
        ' Button3's Tag holds the text of the ramp direction button, which reads "Un-Flip Ramp"
        ' once the ramp is flipped.
        Return String.Join("|", f.ComboBox2.Text, f.ComboBox5.Text, f.ComboBox3.Text, f.ComboBox6.Text, f.Button3.Tag)
    End Function

    <Fact>
    Public Sub ChoosingALayerAgainRestoresItsSettingsFromItsRendererAndAnUnclassedOneFromTheFile()
        Dim s As New Session({"alpha", Values, "beta", Values}, "alpha.csv", "beta.csv")
        ' Eleven lines in the order the dialog reads them. Their method, class count, scheme and
        ' decimals show up in the opened dialog.
        File.WriteAllLines(Prev, {"Red-Blue (RdBu)", "Flipped", "1", "0.4", "Equal Interval", "1", "7", "Div", "VAL", "Flip Legend", "false"})
        Dim opened, again As String
        s.Dialog(Of frmColorTool)(
            Sub(f)
                ' Alpha is unclassed when the dialog opens, so these values come from the file.
                opened = Shown(f)
                Pick(f.ComboBox2, "Natural Breaks (Jenks)")
                f.RadioButton5.Checked = True
                Pick(f.ComboBox3, "Light Green-Dark Green (Greens)")
                Pick(f.ComboBox5, "6")
                Pick(f.ComboBox6, "3")
                f.Button1.PerformClick()
                f.ListBox1.SelectedIndex = 1
                Pick(f.ComboBox2, "Quantiles")
                f.RadioButton6.Checked = True
                Pick(f.ComboBox3, "(Pastel1)")
                Pick(f.ComboBox5, "4")
                Pick(f.ComboBox6, "0")
                ' Beta is changed and its ramp flipped but it is never applied, so going back must
                ' not carry these form values over to alpha.
                f.Button3.PerformClick()
                f.ListBox1.SelectedIndex = 0
                again = Shown(f)
                f.Button4.PerformClick()
            End Sub).Run()
        Assert.Equal("Equal Interval|7|Red-Blue (RdBu)|1|Un-Flip Ramp", opened)
        ' Alpha's method, classes, scheme and decimals come back from the renderer it got at
        ' Apply.
        Assert.Equal("Natural Breaks (Jenks)|6|Light Green-Dark Green (Greens)|3|Un-Flip Ramp", again)
    End Sub

    <Fact>
    Public Sub AMissingOrCutShortSettingsFileIsWrittenAgainWithTheDefaults()
        ' The first pass has no settings file at all. The second has only the first five of its
        ' eleven lines.
        For Each content As String() In {Nothing, New String() {"Red-Blue (RdBu)", "Flipped", "1", "0.4", "Equal Interval"}}
            Dim s As New Session({"alpha", Values}, "alpha.csv")
            If content IsNot Nothing Then File.WriteAllLines(Prev, content)
            Dim opened As String
            s.Dialog(Of frmColorTool)(
                Sub(f)
                    opened = Shown(f)
                    f.Button4.PerformClick()
                End Sub).Run()
            ' Both cases open with the same defaults.
            Assert.Equal("Quantiles|5|Light Blue-Dark Blue (Blues)|2|Flip Ramp", opened)
            ' The file is rewritten with eleven default lines, whichever case started it.
            Assert.Equal({"Accent", "Not", "1", "0.4", "Quantiles", "2", "5", "Seq", " ", "Flip Legend", "false"}, File.ReadAllLines(Prev))
        Next
    End Sub

    <Fact>
    Public Sub CancelTakesTheTemporarySpacesOffLayersOfTheSameName()
        ' The same layer is loaded twice, giving two layers with the same name.
        Dim s As New Session({"roads", Values}, "roads.csv", "roads.csv")
        Dim listed As String()
        s.Dialog(Of frmColorTool)(
            Sub(f)
                listed = f.ListBox1.Items.Cast(Of String).ToArray()
                f.Button4.PerformClick()
            End Sub).Run()
        ' While the dialog is open, the second name carries a trailing space so the list entries
        ' differ.
        Assert.Equal({"roads", "roads "}, listed)
        Dim map As IMap = s.App.MxDocument.Maps(0)
        ' Cancel restores both names to exactly "roads".
        Assert.Equal({"roads", "roads"}, {map.Layer(0).Name, map.Layer(1).Name})
    End Sub

    <Fact>
    Public Sub ALayerAddedOrRemovedWhileTheDialogIsOpenIsNoticedOnApplyWithAWarning()
        ' Beta's data is supplied, but only alpha is loaded at the start.
        Dim s As New Session({"alpha", Values, "beta", Values}, "alpha.csv")
        Dim added, removed As String()
        s.Dialog(Of frmColorTool)(
            Sub(f)
                Dim map As IMap = s.App.MxDocument.Maps(0)
                map.AddLayer(ArcMap.Program.LoadLayer("beta.csv", ESRI.ArcGIS.Geometry.esriGeometryType.esriGeometryPolygon))
                ' Apply finds the layer list changed, warns, and lists beta.
                f.Button1.PerformClick()
                added = f.ListBox1.Items.Cast(Of String).ToArray()
                ' Removing beta is noticed by the next Apply in the same way.
                map.DeleteLayer(map.Layer(1))
                f.Button1.PerformClick()
                removed = f.ListBox1.Items.Cast(Of String).ToArray()
                f.Button4.PerformClick()
            End Sub).Answer(DialogResult.OK).Answer(DialogResult.OK).Run()
        Assert.Equal({"alpha", "beta"}, added)
        Assert.Equal({"alpha"}, removed)
        Assert.Equal(2, s.Messages.Where(Function(m) m.Contains("The Table of Contents has changed")).Count())
    End Sub

    <Fact>
    Public Sub ASettingsFileThatCanNeitherBeReadNorWrittenLeavesTheDialogWorking()
        Dim s As New Session({"alpha", Values, "beta", Values}, "alpha.csv", "beta.csv")
        ' A directory at the settings path means the file can neither be read nor written.
        Directory.CreateDirectory(Prev)
        Dim again As String
        s.Dialog(Of frmColorTool)(
            Sub(f)
                Pick(f.ComboBox2, "Natural Breaks (Jenks)")
                f.RadioButton5.Checked = True
                Pick(f.ComboBox3, "Light Green-Dark Green (Greens)")
                Pick(f.ComboBox5, "6")
                f.Button1.PerformClick()
                f.ListBox1.SelectedIndex = 1
                Pick(f.ComboBox2, "Quantiles")
                Pick(f.ComboBox5, "4")
                f.ListBox1.SelectedIndex = 0
                again = f.ComboBox2.Text & "|" & f.ComboBox5.Text
                f.Button4.PerformClick()
            End Sub).Run()
        ' Alpha's settings still come back from its renderer, with no settings file involved.
        Assert.Equal("Natural Breaks (Jenks)|6", again)
    End Sub

End Class
