''' <summary>Job 7: unique values through the values dialog.</summary>
Public Class UniqueValuesTests

    <Fact>
    Public Sub ChosenValuesLabelsAndOrderBecomeTheUniqueValueRenderer()
        Dim s As New Session({"parcels", "USE:String,AREA:Double" & vbLf & "farm,1" & vbLf & "park,2" & vbLf & "home,3" & vbLf & "farm,4" & vbLf & "shop,5" & vbLf & "home,6"},
                             "parcels.csv")
        Dim available As String()
        Dim swatches As Color()
        Dim count As String
        s.Dialog(Of frmColorTool)(
            Sub(f)
                f.ComboBox1.Text = "USE"
                f.ComboBox2.SelectedIndex = 3
                count = f.ComboBox5.Text
                swatches = {f.Label1.BackColor, f.Label2.BackColor, f.Label3.BackColor}
                f.Button1.PerformClick()
                f.Button4.PerformClick()
            End Sub).Dialog(Of AddValuesfrm)(
            Sub(v)
                available = v.ListBox3.Items.Cast(Of String).ToArray()
                v.ListBox3.SetSelected(0, True)
                v.ListBox3.SetSelected(2, True)
                v.ListBox3.SetSelected(3, True)
                v.Button1.PerformClick()
                v.ListBox2.SelectedIndex = 2
                v.Button9.PerformClick()
                v.Button5.PerformClick()
                v.Button4.PerformClick()
            End Sub).Type("Shops").Run()
        Assert.Equal({"farm", "home", "park", "shop"}, available)
        Assert.Equal("3", count)
        Assert.Equal({"farm", "farm", "shop", "Shops", "park", "park"}, File.ReadAllLines(Path.Combine(s.Folder, "C:\ctp_data\unique.ctp")))
        Dim r As UniqueValueRenderer = s.Layer("parcels").Renderer
        Dim values = Enumerable.Range(0, r.ValueCount).Select(Function(i) r.Value(i)).ToArray()
        Assert.Equal({"farm", "shop", "park"}, values)
        Assert.Equal({"farm", "Shops", "park"}, values.Select(Function(v) r.Label(v)))
        Assert.Equal(swatches.Select(Function(c) RGB(c.R, c.G, c.B)),
                     values.Select(Function(v) CType(r.Symbol(v), IFillSymbol).Color.RGB))
    End Sub

End Class
