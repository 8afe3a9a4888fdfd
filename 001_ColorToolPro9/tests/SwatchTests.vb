''' <summary>Colour schemes and their swatches.</summary>
Public Class SwatchTests

    ''' <summary>
    ''' Reads the back colours of the first count swatch labels, from Label1 onward, as R, G, B
    ''' triples, so a whole scheme compares in one Assert.Equal; with count 5, Label6 to Label10 are
    ''' ignored.
    ''' </summary>
    Private Shared Function Colours(ByVal f As frmColorTool, ByVal count As Integer) As Integer()()
        Dim labels As Label() = {f.Label1, f.Label2, f.Label3, f.Label4, f.Label5, f.Label6, f.Label7, f.Label8, f.Label9, f.Label10}
        Return labels.Take(count).Select(Function(l) New Integer() {l.BackColor.R, l.BackColor.G, l.BackColor.B}).ToArray()
    End Function

    <Fact>
    Public Sub FilterSchemeSwatchesFlipAndClassCountLimit()
        ' One layer, counties, is written as counties.csv with a header and a single row, and that
        ' file name is passed to the host as its argument.
        Dim s As New Session({"counties", "NAME:String,POP:Integer" & vbLf & "Adams,3"}, "counties.csv")
        Dim blues As Integer()() = {New Integer() {239, 243, 255}, New Integer() {189, 215, 231}, New Integer() {107, 174, 214}, New Integer() {49, 130, 189}, New Integer() {8, 81, 156}}
        s.Dialog(Of frmColorTool)(
            Sub(f)
                f.RadioButton6.Checked = True
                f.RadioButton5.Checked = True
                ' After these two checks the test expects 18 scheme names, with the Blues scheme
                ' listed and both (Accent) and Red-Blue (RdBu) left out.
                Dim schemes As String() = f.ComboBox3.Items.Cast(Of String).ToArray()
                Assert.Equal(18, schemes.Length)
                Assert.Contains("Light Blue-Dark Blue (Blues)", schemes)
                Assert.DoesNotContain("(Accent)", schemes)
                Assert.DoesNotContain("Red-Blue (RdBu)", schemes)

                f.ComboBox3.Text = "Light Blue-Dark Blue (Blues)"
                f.ComboBox5.Text = "5"
                Assert.Equal(blues, Colours(f, 5))
                Assert.Equal({True, True, True, True, True, False, False, False, False, False},
                             {f.Label1, f.Label2, f.Label3, f.Label4, f.Label5, f.Label6, f.Label7, f.Label8, f.Label9, f.Label10}.Select(Function(l) l.Visible).ToArray())
                ' The test expects Button3 to reverse the five swatches, and the second click to
                ' restore their order before the class count changes.
                f.Button3.PerformClick()
                Assert.Equal(blues.Reverse().ToArray(), Colours(f, 5))
                f.Button3.PerformClick()

                ' Nine classes are set before RadioButton6 is checked; the test then expects
                ' (Accent), count choices 3 to 8 only, the count cut to 8 and the box turned pink.
                f.ComboBox5.Text = "9"
                f.RadioButton6.Checked = True
                Assert.Equal("(Accent)", f.ComboBox3.Text)
                Assert.Equal({"3", "4", "5", "6", "7", "8"}, f.ComboBox5.Items.Cast(Of String).ToArray())
                Assert.Equal("8", f.ComboBox5.Text)
                Assert.Equal(Color.Pink.ToArgb(), f.ComboBox5.BackColor.ToArgb())
                f.Button4.PerformClick()
            End Sub).Run()
    End Sub

End Class
