''' <summary>An exclusion built in the dialog leaves its rows out of the classes.</summary>
Public Class ExclusionTests

    ''' <summary>
    ''' The rows -50 and O'Hara's 1000 sit far outside 0 … 80, so removing them changes the breaks
    ''' visibly.
    ''' </summary>
    Private Const Parcels As String = "NAME:String,VAL:Double" & vbLf & "a,-50" & vbLf & "b,0" & vbLf & "c,20" & vbLf &
        "d,40" & vbLf & "e,60" & vbLf & "f,80" & vbLf & "O'Hara,1000"

    <Fact>
    Public Sub AddQuotesTextValuesAndApplyLeavesTheMatchingRowsOutOfTheBreaks()
        ' The layer is chosen after another whose fields come in another order, so the field types
        ' read by Add must follow the chosen layer's fields.
        Dim s As New Session({"towns", "POP:Double,NAME:String" & vbLf & "5,x", "parcels", Parcels},
                             "towns.csv", "parcels.csv")
        Dim clause As String = Nothing
        s.Dialog(Of frmColorTool)(
            Sub(f)
                Pick(f.ListBox1, "parcels")
                Pick(f.ComboBox2, "Equal Interval")
                Pick(f.ComboBox1, "VAL")
                Pick(f.ComboBox5, "4")
                f.CheckBox1.Checked = True
                Pick(f.ComboBox7, "NAME")
                Pick(f.ComboBox8, "=")
                f.Exclusion.Text = "O'Hara"
                ' Button8 appends the built condition to the clause. The second click joins its
                ' condition with OR.
                f.Button8.PerformClick()
                Pick(f.ComboBox7, "VAL")
                Pick(f.ComboBox8, "<")
                f.Exclusion.Text = "0"
                f.Button8.PerformClick()
                clause = f.TextBox2.Text
                ' Button7 opens the colour dialog, which is answered OK in the next step, so this
                ' colour becomes the exclusion colour.
                f.ColorDialog1.Color = Color.FromArgb(10, 20, 30)
                f.Button7.PerformClick()
                f.Button1.PerformClick()
                f.Button4.PerformClick()
            End Sub).Dialog(Of Form)(Sub(colours) colours.DialogResult = DialogResult.OK).Run()
        ' The single quote in O'Hara is doubled inside the quoted text value, while the number 0
        ' stays unquoted.
        Assert.Equal("NAME = 'O''Hara' OR VAL < 0", clause)
        Dim report As String = s.Report()
        ' Without the excluded rows the range is 0 … 80, and 4 equal classes of 20 give 0 - 20 up
        ' to 60 - 80.
        Assert.Contains("  0 - 20  ' 0.00 - 20.00'", report)
        Assert.Contains("  60 - 80  ' 60.01 - 80.00'", report)
        Assert.Contains("  exclusion 'NAME = 'O''Hara' OR VAL < 0' label 'Exclusion' colour 10,20,30", report)
    End Sub

    <Fact>
    Public Sub AClauseThatCannotBeReadOffersToClassifyWithoutIt()
        Dim s As New Session({"parcels", Parcels}, "parcels.csv")
        Dim excluding As Boolean = True
        s.Dialog(Of frmColorTool)(
            Sub(f)
                Pick(f.ComboBox2, "Equal Interval")
                Pick(f.ComboBox1, "VAL")
                Pick(f.ComboBox5, "4")
                f.CheckBox1.Checked = True
                ' This clause ends after the operator and cannot be read, which triggers the offer
                ' to classify without it.
                f.TextBox2.Text = "VAL <"
                f.Button1.PerformClick()
                ' Accepting the offer clears the exclusion checkbox.
                excluding = f.CheckBox1.Checked
                f.Button4.PerformClick()
            End Sub).Answer(DialogResult.OK).Run()
        Assert.Contains("try again without the exclusion", s.Messages.Single())
        Assert.False(excluding)
        Dim report As String = s.Report()
        ' With no rows excluded the range is -50 … 1000, so each class is 1050 / 4 = 262.5 wide
        ' and the first break is 212.5.
        Assert.Contains("  -50 - 212.5  '-50.00 - 212.50'", report)
        Assert.DoesNotContain("exclusion", report)
    End Sub

End Class
