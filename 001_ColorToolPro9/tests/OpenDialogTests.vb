''' <summary>Job 2: opening the dialog on the host's document.</summary>
Public Class OpenDialogTests

    <Fact>
    Public Sub ListsEveryLayerUniquelyPreselectsTheSelectionAndListsItsClassableFields()
        Dim roads As String = "NAME:String,LEN:Double,BUILT:Date,SHAPE:Geometry,PHOTO:Blob" & vbLf & "Main,2.5,2001-01-01,,"
        Dim s As New Session({"roads", roads, "rivers", "NAME:String,FLOW:Integer" & vbLf & "Elm,3"},
                             "roads.csv", "rivers.csv", "--map", "roads.csv", "--select", "roads")
        Dim layers, fields As String()
        Dim selected As Integer
        s.Dialog(Of frmColorTool)(
            Sub(f)
                layers = f.ListBox1.Items.Cast(Of String).ToArray()
                selected = f.ListBox1.SelectedIndex
                fields = f.ComboBox1.Items.Cast(Of String).ToArray()
                f.Button4.PerformClick()
            End Sub).Run()
        Assert.Equal({"roads", "rivers", "roads "}, layers)
        Assert.Equal(2, selected)
        Assert.Equal({"NAME", "LEN"}, fields)
    End Sub

    <Fact>
    Public Sub WithNoLayersRunsAddDataAndClosesWhenThereAreStillNone()
        Dim s As New Session({"beta", "VAL:Double" & vbLf & "1"}, "--add", "beta.csv")
        Dim layers As String()
        s.Dialog(Of frmColorTool)(
            Sub(f)
                layers = f.ListBox1.Items.Cast(Of String).ToArray()
                f.Button4.PerformClick()
            End Sub).Run()
        Assert.Equal({"beta"}, layers)

        Dim empty As Session = New Session({}).Run()
        Assert.Equal(0, empty.App.MxDocument.Maps(0).LayerCount)
    End Sub

End Class
