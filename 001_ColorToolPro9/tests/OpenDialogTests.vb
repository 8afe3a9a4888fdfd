''' <summary>Opening the dialog on the host's document.</summary>
Public Class OpenDialogTests

    <Fact>
    Public Sub ListsEveryLayerUniquelyPreselectsTheSelectionAndListsItsClassableFields()
        ' Only the String and Double fields are listed. The Date, Geometry and Blob fields are
        ' left out.
        Dim roads As String = "NAME:String,LEN:Double,BUILT:Date,SHAPE:Geometry,PHOTO:Blob" & vbLf & "Main,2.5,2001-01-01,,"
        ' The first data frame has no layers; the second also holds a layer that is no feature layer.
        Dim s As New Session({"roads", roads, "rivers", "NAME:String,FLOW:Integer" & vbLf & "Elm,3"},
                             "--map", "roads.csv", "rivers.csv", "--map", "roads.csv", "--select", "roads")
        ' Adds the raster layer to the second data frame, after rivers.
        s.App.MxDocument.Maps(1).AddLayer(New RasterLayer With {.Name = "photo"})
        Dim layers, fields, firstFields As String()
        Dim selected As Integer
        s.Dialog(Of frmColorTool)(
            Sub(f)
                layers = f.ListBox1.Items.Cast(Of String).ToArray()
                selected = f.ListBox1.SelectedIndex
                fields = f.ComboBox1.Items.Cast(Of String).ToArray()
                f.ListBox1.SelectedIndex = 0
                firstFields = f.ComboBox1.Items.Cast(Of String).ToArray()
                f.Button4.PerformClick()
            End Sub).Run()
        ' The raster layer is listed too. The second roads gets a trailing space so every entry is
        ' unique.
        Assert.Equal({"roads", "rivers", "photo", "roads "}, layers)
        ' Index 3 is the roads layer in the second frame, the one selected in the document.
        Assert.Equal(3, selected)
        Assert.Equal({"NAME", "LEN"}, fields)
        ' Switching to the first roads lists the same classable fields.
        Assert.Equal({"NAME", "LEN"}, firstFields)
    End Sub

    <Fact>
    Public Sub WithNoLayersRunsAddDataAndClosesWhenThereAreStillNone()
        ' "--add" starts with an empty map and answers Add Data with beta, so the dialog opens
        ' with that one layer.
        Dim s As New Session({"beta", "VAL:Double" & vbLf & "1"}, "--add", "beta.csv")
        Dim layers As String()
        s.Dialog(Of frmColorTool)(
            Sub(f)
                layers = f.ListBox1.Items.Cast(Of String).ToArray()
                f.Button4.PerformClick()
            End Sub).Run()
        Assert.Equal({"beta"}, layers)

        ' With no data to add, the dialog closes by itself and the map stays empty.
        Dim empty As Session = New Session({}).Run()
        Assert.Equal(0, empty.App.MxDocument.Maps(0).LayerCount)
    End Sub

    ''' <summary>A layer of the host that is no feature layer, as a raster layer is.</summary>
    Private Class RasterLayer
        Implements ILayer
        ''' <summary>
        ''' Only the two ILayer members are needed for the dialog to list it.
        ''' </summary>
        Public Property Name As String Implements ILayer.Name
        Public Property Cached As Boolean Implements ILayer.Cached
    End Class

End Class
