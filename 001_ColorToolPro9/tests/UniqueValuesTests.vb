''' <summary>Unique values through the values dialog.</summary>
Public Class UniqueValuesTests

    <Fact>
    Public Sub ChosenValuesLabelsAndOrderBecomeTheUniqueValueRenderer()
        ' More values than the lists show: ">>" moves the rest across after the chosen three.
        Dim others As String() = Enumerable.Range(10, 40).Select(Function(i) "v" & i).ToArray()
        ' Fifty rows give 44 distinct USE values: farm, park, home and shop, with farm and home
        ' each appearing twice, plus v10 to v49.
        Dim s As New Session({"parcels", "USE:String,AREA:Double" & vbLf & "farm,1" & vbLf & "park,2" & vbLf & "home,3" & vbLf & "farm,4" & vbLf & "shop,5" & vbLf & "home,6" &
                             String.Concat(others.Select(Function(v) vbLf & v & ",7"))},
                             "parcels.csv")
        Dim available As String()
        Dim swatches As Color()
        s.Dialog(Of frmColorTool)(
            Sub(f)
                f.ComboBox1.Text = "USE"
                f.ComboBox2.SelectedIndex = 3
                ' The first three swatches are kept so they can be compared with the fill colours
                ' of the first three rendered values.
                swatches = {f.Label1.BackColor, f.Label2.BackColor, f.Label3.BackColor}
                ' Button4 opens the values dialog modally, so this step stays blocked and a fresh
                ' timer takes the next step.
                f.Button1.PerformClick()
                f.Button4.PerformClick()
            End Sub).Dialog(Of AddValuesfrm)(
            Sub(v)
                available = v.ListBox3.Items.Cast(Of String).ToArray()
                ' In the sorted list, indexes 0, 2 and 3 are farm, park and shop; Button9 on index
                ' 2 is then expected to move shop up, giving farm, shop, park before the rest
                ' follow.
                v.ListBox3.SetSelected(0, True)
                v.ListBox3.SetSelected(2, True)
                v.ListBox3.SetSelected(3, True)
                v.Button1.PerformClick()
                v.ListBox2.SelectedIndex = 2
                v.Button9.PerformClick()
                v.Button5.PerformClick()
                ' Button2 opens the input box that Type answers, so shop gets the label Shops.
                v.Button2.PerformClick()
                v.Button4.PerformClick()
            End Sub).Type("Shops").Run()
        Assert.Equal({"farm", "home", "park", "shop"}.Concat(others), available)
        Dim chosen As String() = {"farm", "shop", "park", "home"}.Concat(others).ToArray()
        Dim labels As String() = {"farm", "Shops", "park", "home"}.Concat(others).ToArray()
        ' unique.ctp alternates value and label lines. Path.Combine returns the rooted Windows
        ' path unchanged, while elsewhere that string is a plain file name inside Folder, the
        ' working folder.
        Assert.Equal(chosen.Zip(labels, Function(v, l) {v, l}).SelectMany(Function(p) p),
                     File.ReadAllLines(Path.Combine(s.Folder, "C:\ctp_data\unique.ctp")))
        Dim r As UniqueValueRenderer = s.Layer("parcels").Renderer
        Dim values = Enumerable.Range(0, r.ValueCount).Select(Function(i) r.Value(i)).ToArray()
        Assert.Equal(chosen, values)
        Assert.Equal(labels, values.Select(Function(v) r.Label(v)))
        ' RGB packs each kept swatch the same way as the symbol colours, so the first three values
        ' must carry the first three swatches in order.
        Assert.Equal(swatches.Select(Function(c) RGB(c.R, c.G, c.B)),
                     values.Take(3).Select(Function(v) CType(r.Symbol(v), IFillSymbol).Color.RGB))
    End Sub

    <Fact>
    Public Sub ARemovedValueGoesBackInPlaceAfterCancelAndAfterAnotherField()
        Dim s As New Session({"parcels", "USE:String,AREA:Double" & vbLf & "farm,1" & vbLf & "park,2" & vbLf & "home,3" & vbLf & "shop,4"}, "parcels.csv")
        ' One value and label pair, shop labelled shop, is written to the same relative path that
        ' the first test reads back.
        File.WriteAllLines("C:\ctp_data\unique.ctp", {"shop", "shop"})
        Dim afterCancel, afterField As String()
        s.Dialog(Of frmColorTool)(
            Sub(f)
                f.ComboBox1.Text = "USE"
                f.ComboBox2.SelectedIndex = 3
                f.Button6.PerformClick()
                f.Button4.PerformClick()
            End Sub).Dialog(Of AddValuesfrm)(
            Sub(v)
                ' "shop" comes from the file; it goes back, "farm" is chosen, and Cancel recalls the file.
                v.ListBox2.SelectedIndex = 0
                v.Button3.PerformClick()
                v.ListBox3.SetSelected(0, True)
                v.Button1.PerformClick()
                ' Button8 is expected to cancel, and the next step needs the values dialog to be
                ' shown again.
                v.Button8.PerformClick()
            End Sub).Dialog(Of AddValuesfrm)(
            Sub(v)
                v.ListBox2.SelectedIndex = 0
                v.Button3.PerformClick()
                ' afterCancel must hold all four USE values in sorted order once shop is removed
                ' again.
                afterCancel = v.ListBox3.Items.Cast(Of String).ToArray()
                v.ListBox3.SetSelected(0, True)
                v.ListBox3.SetSelected(2, True)
                v.Button1.PerformClick()
                ' Switching to AREA lists the values 1 to 4; "3" is chosen and then removed, and
                ' afterField expects all four back in order.
                Pick(v.ComboBox1, "AREA")
                v.ListBox3.SetSelected(2, True)
                v.Button1.PerformClick()
                v.ListBox2.SelectedIndex = 0
                v.Button3.PerformClick()
                afterField = v.ListBox3.Items.Cast(Of String).ToArray()
                v.Button8.PerformClick()
            End Sub).Run()
        Assert.Equal({"farm", "home", "park", "shop"}, afterCancel)
        Assert.Equal({"1", "2", "3", "4"}, afterField)
    End Sub

End Class
