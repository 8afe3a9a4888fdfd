' Builds ArcMap renderers for a feature layer from this form's settings and provides the helpers
' around them. UniqueValuesRender reads value and label pairs from a text file at a fixed path. It
' colours each value from ten swatch labels, cycled by the class count, and can pick a grey
' outline per class. It also registers a matching multipart colour ramp in the style gallery and
' attaches a unique-value renderer to the layer. GetTableValues collects the sorted distinct
' values of the ComboBox1 field from the current layer's table, and StandardDeviation prepares a
' standard deviation classification from a histogram of one field.
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.esriSystem
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.DataSourcesRaster
Imports ESRI.ArcGIS.DataSourcesFile
Imports ESRI.ArcGIS.Display
Imports ESRI.ArcGIS.DataSourcesOleDB
Imports ESRI.ArcGIS.CartoUI


Partial Public Class frmColorTool
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Renders pLyr with one fill symbol per value listed in the unique-values file. classes sets
    ''' how many swatch colours are cycled and the size of the custom ramp. Failures in reading,
    ''' colouring or renderer setup are caught inside and end the method without rethrowing.
    ''' </summary>
    Private Sub UniqueValuesRender(ByVal classes As Integer, ByVal pLyr As IGeoFeatureLayer, ByVal HeadingName As String)
        Try
            Dim pDoc As IMxDocument = m_app.Document
            Dim mapIndex As Integer
            Dim layerIndex As Integer
            ' GetMyFrame supplies the map index used to pick the map from the document.
            GetMyFrame(mapIndex, layerIndex)

            Dim pMap As IMap = pDoc.Maps.Item(mapIndex)
            Dim pUnqVal As IUniqueValueRenderer = New UniqueValueRenderer
            Dim arrValues As ESRI.ArcGIS.esriSystem.Array
            Dim arrLabels As ESRI.ArcGIS.esriSystem.Array
            arrValues = New ESRI.ArcGIS.esriSystem.Array
            arrLabels = New ESRI.ArcGIS.esriSystem.Array
            Dim myreader As System.IO.StreamReader
            Dim myline As String = "hi"
            Try
                ' The file holds alternating lines, a value and then its label. Reading stops at
                ' the first empty value line. At end of file ReadLine returns Nothing, which VB
                ' also treats as equal to an empty string, so a file without a blank line ends the
                ' loop too.
                myreader = New System.IO.StreamReader("C:\ctp_data\unique.ctp")
                ''Read a line of text
                Do
                    myline = myreader.ReadLine()
                    If myline = "" Then Exit Do
                    arrValues.Add(myline)
                    ' A value with no following line gets Nothing as its label, so both arrays
                    ' stay the same length and index i in one matches index i in the other.
                    myline = myreader.ReadLine()
                    arrLabels.Add(myline)
                Loop
                ''Close the file
                myreader.Close()
            Catch ex As Exception
                ' If the file can't be opened or read, the value entry form is shown so values can
                ' be entered and written out, and no renderer is built on this call.
                myvalfrm.ShowDialog()
                myvalfrm.writeToFile()
                Exit Sub
            End Try

            Dim pClrRmp As IMultiPartColorRamp

            '''''''''''''''''''''
            ' DEFINE THE COLORS
            '''''''''''''''''''''
            Try
                Dim outlineColor As IColor = New RgbColor
                ' Label16's colour is the starting outline; in grey mode it is overwritten per
                ' class inside the loop.
                outlineColor.RGB = RGB(Me.Label16.BackColor.R, Me.Label16.BackColor.G, Me.Label16.BackColor.B)

                Dim spl As ISimpleLineSymbol = New SimpleLineSymbol
                spl.Color = outlineColor
                ' The width text is converted implicitly, so non-numeric text throws and lands in
                ' the colour-creation handler below.
                spl.Width = Me.TextBox1.Text

                Dim rgb1 As IRgbColor = New RgbColor
                Dim rgb2 As IRgbColor = New RgbColor
                Dim rgb3 As IRgbColor = New RgbColor
                Dim rgb4 As IRgbColor = New RgbColor
                Dim rgb5 As IRgbColor = New RgbColor
                Dim rgb6 As IRgbColor = New RgbColor
                Dim rgb7 As IRgbColor = New RgbColor
                Dim rgb8 As IRgbColor = New RgbColor
                Dim rgb9 As IRgbColor = New RgbColor
                Dim rgb0 As IRgbColor = New RgbColor


                ' Label1 to Label10 act as swatches: their background colours are the ten class
                ' colours, with Label10 mapped to rgb0.
                rgb1.RGB = RGB(Me.Label1.BackColor.R, Me.Label1.BackColor.G, Me.Label1.BackColor.B)
                rgb2.RGB = RGB(Me.Label2.BackColor.R, Me.Label2.BackColor.G, Me.Label2.BackColor.B)
                rgb3.RGB = RGB(Me.Label3.BackColor.R, Me.Label3.BackColor.G, Me.Label3.BackColor.B)
                rgb4.RGB = RGB(Me.Label4.BackColor.R, Me.Label4.BackColor.G, Me.Label4.BackColor.B)
                rgb5.RGB = RGB(Me.Label5.BackColor.R, Me.Label5.BackColor.G, Me.Label5.BackColor.B)
                rgb6.RGB = RGB(Me.Label6.BackColor.R, Me.Label6.BackColor.G, Me.Label6.BackColor.B)
                rgb7.RGB = RGB(Me.Label7.BackColor.R, Me.Label7.BackColor.G, Me.Label7.BackColor.B)
                rgb8.RGB = RGB(Me.Label8.BackColor.R, Me.Label8.BackColor.G, Me.Label8.BackColor.B)
                rgb9.RGB = RGB(Me.Label9.BackColor.R, Me.Label9.BackColor.G, Me.Label9.BackColor.B)
                rgb0.RGB = RGB(Me.Label10.BackColor.R, Me.Label10.BackColor.G, Me.Label10.BackColor.B)


                ''''''''''''''''''''''''''''''''''''''''''
                'Set up variables to build ramp
                '''''''''''''''''''''''''''''''''''''''''
                Dim flipFlag As String = "f"
                ' flipFlag, rampType and greysFlag only feed the ramp name, so each combination of
                ' settings gets its own gallery entry.
                If Me.Button3.Tag = "Un-Flip Ramp" Then
                    flipFlag = "t"
                End If
                pClrRmp = New MultiPartColorRamp

                Dim rampType As String
                If RadioButton5.Checked = True Then
                    rampType = "Seq"
                Else
                    If RadioButton6.Checked = True Then
                        rampType = "Qua"
                    Else
                        rampType = "Div"
                    End If
                End If

                Dim greysFlag As String = "N"
                If RadioButton8.Checked = True Then greysFlag = "Y"

                ' The name joins ComboBox5, ComboBox6, the flip, ramp type and grey flags, and
                ' ComboBox3; the same string is rebuilt below to find an existing gallery item to
                ' replace.
                pClrRmp.Name = "CTP Custom Ramp" & "-" & Me.ComboBox5.Text & ComboBox6.Text & flipFlag & rampType & greysFlag & "_" & Me.ComboBox3.Text
                pClrRmp.Size = classes
                Dim classColor As IRgbColor = New RgbColor

                Dim j As Integer = 0
                Dim i As Integer

                Dim myMod As Integer
                'Loop through field info and attach color to it
                For i = 1 To arrValues.Count
                    ' j counts from 1 to classes and wraps, so values beyond the class count reuse
                    ' colours. With classes = 3 and seven values, j runs 1,2,3,1,2,3,1.
                    j = j + 1
                    If j > classes Then j = 1

                    ' j Mod 10 maps j = 10 to rgb0 (Label10), and j = 11 comes back to rgb1, so at
                    ' most ten distinct colours are used however many classes there are.
                    myMod = j Mod 10
                    Select Case myMod
                        Case 1
                            classColor = rgb1
                        Case 2
                            classColor = rgb2
                        Case 3
                            classColor = rgb3
                        Case 4
                            classColor = rgb4
                        Case 5
                            classColor = rgb5
                        Case 6
                            classColor = rgb6
                        Case 7
                            classColor = rgb7
                        Case 8
                            classColor = rgb8
                        Case 9
                            classColor = rgb9
                        Case 0
                            classColor = rgb0
                    End Select

                    ' In grey mode the outline colour is chosen per class by writing a grey into
                    ' Label16 and reading it back after the branches, so Label16 keeps the last
                    ' class's grey when the loop ends.
                    If RadioButton8.Checked = True Then 'Automatic color selection
                        Dim position As Integer
                        If Me.Button3.Tag = "Flip Ramp" Then
                            ' With the flip tag, positions run backwards. For classes = 5, i = 1
                            ' to 5 gives 5,4,3,2 and then 6, which is clamped to 1.
                            position = classes - (i Mod classes) + 1  'Reverse sequence if ramp is flipped
                            If position > classes Then position = 1
                        Else
                            ' Unflipped, positions run from 1 to classes; i Mod classes gives 0 on
                            ' the last class, which is mapped to classes. With classes = 5, i = 5
                            ' gives 5 and i = 6 starts again at 1.
                            position = i Mod classes
                            If position = 0 Then position = classes

                        End If

                        If rampType = "Seq" Then 'Sequential colors
                            Try
                                ' Sequential: the lower half gets light grey 204, and the middle
                                ' and upper half get dark grey 102. For classes = 5, positions 1
                                ' and 2 are light and 3 to 5 dark. For classes = 4, positions 1
                                ' and 2 are light and 3 and 4 dark.
                                If position * 2 = classes + 1 Then
                                    Me.Label16.BackColor = Color.FromArgb(102, 102, 102)
                                ElseIf position * 2 < classes + 1 Then
                                    Me.Label16.BackColor = Color.FromArgb(204, 204, 204)
                                Else
                                    Me.Label16.BackColor = Color.FromArgb(102, 102, 102)
                                End If
                            Catch ex As Exception
                                Debug.WriteLine(ex.Message)
                            End Try
                        ElseIf rampType = "Qua" Then 'Qualitative colors

                            ' Qualitative: the grey depends on the palette named in ComboBox3. An
                            ' unlisted name leaves Label16, and so the outline, at its previous
                            ' colour.
                            Select Case Me.ComboBox3.Text
                                Case "Dark Variety (Set1)"
                                    Me.Label16.BackColor = Color.FromArgb(204, 204, 204)

                                Case "Medium Variety (Set2)"
                                    Me.Label16.BackColor = Color.FromArgb(102, 102, 102)

                                Case "Light Variety (Set3)"
                                    Me.Label16.BackColor = Color.FromArgb(102, 102, 102)
                                Case "(Pastel1)"
                                    Me.Label16.BackColor = Color.FromArgb(102, 102, 102)

                                Case "(Pastel2)"
                                    Me.Label16.BackColor = Color.FromArgb(102, 102, 102)

                                Case "Various Dark (Dark2)"
                                    Me.Label16.BackColor = Color.FromArgb(204, 204, 204)

                                Case "Blues-Greens-Reds-Oranges (Paired)"
                                    ' Paired palettes alternate dark and light. With an odd class
                                    ' count the position is shifted by one, so the alternation
                                    ' starts on the other grey. For classes = 5, position 1
                                    ' becomes 2 and gets light grey.
                                    If classes Mod 2 = 1 Then position = position + 1
                                    If position Mod 2 = 1 Then
                                        Me.Label16.BackColor = Color.FromArgb(102, 102, 102)
                                    Else
                                        Me.Label16.BackColor = Color.FromArgb(204, 204, 204)
                                    End If

                                Case "(Accent)"
                                    ' Whatever the flip tag, positions up to classes - 5 get light
                                    ' grey and the rest get dark grey. For classes = 8, positions
                                    ' 1 to 3 are light.
                                    If position <= classes - 5 And Not Me.Button3.Tag = "Flip Ramp" Then
                                        Me.Label16.BackColor = Color.FromArgb(204, 204, 204)
                                    ElseIf Me.Button3.Tag = "Flip Ramp" And position <= classes - 5 Then
                                        Me.Label16.BackColor = Color.FromArgb(204, 204, 204)
                                    Else
                                        Me.Label16.BackColor = Color.FromArgb(102, 102, 102)
                                    End If
                                Case Else
                                    Debug.WriteLine("nothing matched")

                            End Select

                        ElseIf rampType = "Div" Then 'Diverging colors
                            ' Above seven classes the two lowest and the two highest positions get
                            ' the light outline. Otherwise only the ends do. Positions run from 1 to
                            ' classes.
                            If classes > 7 Then
                                If position = 1 Or position = 2 Or position = classes - 1 Or position = classes Then
                                    Me.Label16.BackColor = Color.FromArgb(204, 204, 204)
                                Else
                                    Me.Label16.BackColor = Color.FromArgb(102, 102, 102)
                                End If
                            Else
                                If position = 1 Or position = classes Then
                                    Me.Label16.BackColor = Color.FromArgb(204, 204, 204)
                                Else
                                    Me.Label16.BackColor = Color.FromArgb(102, 102, 102)
                                End If
                            End If

                        End If
                        ' spl is one symbol object reused for every value; its colour is updated
                        ' here before this value's fill symbol takes it as outline.
                        outlineColor.RGB = RGB(Me.Label16.BackColor.R, Me.Label16.BackColor.G, Me.Label16.BackColor.B)
                        spl.Color = outlineColor

                    End If


                    ''''''''''''''''''
                    ' Add the value
                    ''''''''''''''''''
                    Dim objSFS As ISimpleFillSymbol = New SimpleFillSymbol
                    objSFS.Color = classColor
                    objSFS.Outline = spl
                    ' i starts at 1 while the arrays are zero-based, hence i - 1. The heading
                    ' argument is empty.
                    pUnqVal.AddValue(arrValues.Element(i - 1), "", objSFS)


                    pUnqVal.Label(arrValues.Element(i - 1)) = arrLabels.Element(i - 1)


                    ' Create rgb color ramp
                    Dim ramp2 As IAlgorithmicColorRamp = New AlgorithmicColorRamp
                    ' A two-stop ramp from the class colour to itself gives a solid part, so the
                    ' multipart ramp ends with one part per value, in the order the values were
                    ' added.
                    ramp2.Size = 2
                    ramp2.FromColor = classColor
                    ramp2.ToColor = classColor
                    '
                    Dim ok2 As Boolean
                    ramp2.CreateRamp(ok2)
                    'add to the multipart color ramp
                    pClrRmp.AddRamp(ramp2)
                Next
                Dim okclr As Boolean
                ' The combined ramp is built only after all parts are added. The renderer's
                ' ColorScheme refers to it by name.
                pClrRmp.CreateRamp(okclr)

                'assign the renderer the created color ramp
                pUnqVal.ColorScheme = pClrRmp.Name

                ''''''''''''''''''''''''''''''''
                'Put the ramp in stylegallery
                ''''''''''''''''''''''''''''''''
                Dim sgItem As IStyleGalleryItem = New StyleGalleryItem
                Dim sg As IStyleGallery = New StyleGallery
                Dim found As Boolean = False
                ' Searches the gallery's Color Ramps for an item with the same name and removes
                ' the first match. Re-running with unchanged settings therefore replaces the entry
                ' instead of adding a duplicate.
                Dim sgenum As IEnumStyleGalleryItem = sg.Items("Color Ramps", "", "")
                sgenum.Reset()
                sgItem = sgenum.Next
                While found = False And Not sgItem Is Nothing
                    Dim testclrs As String = sgItem.Name
                    If testclrs = "CTP Custom Ramp" & "-" & Me.ComboBox5.Text & ComboBox6.Text & flipFlag & rampType & greysFlag & "_" & Me.ComboBox3.Text Then
                        found = True
                        sg.RemoveItem(sgItem)
                    End If
                    sgItem = sgenum.Next
                End While

                sgItem = New StyleGalleryItem
                sgItem.Name = pClrRmp.Name
                sgItem.Item = pClrRmp
                sg.AddItem(sgItem)

                ' The renderer is attached here, and its field is set afterwards in the next
                ' block.
                pLyr.Renderer = pUnqVal

            Catch ex As Exception
                ' On any colour or gallery error the message is shown, the form is brought back
                ' and the value entry form is opened again. If the failure comes before the
                ' assignment above, the layer keeps its previous renderer.
                MsgBox("There was an issue in the color creation" & vbNewLine & _
                       "Please ensure the specified values are appropriate" & vbNewLine & _
                       ex.Message)
                Me.Show()
                myvalfrm.ShowDialog()
                myvalfrm.writeToFile()

                Exit Sub
            End Try


            Try
                pLyr.Cached = True
                pUnqVal.FieldCount = 1
                ' The renderer field comes from ComboBox1, not from HeadingName.
                pUnqVal.Field(0) = ComboBox1.Text
            Catch ex As Exception
                System.Diagnostics.Debug.WriteLine("There was an issue in the renderer " & vbNewLine & ex.Message)
                Exit Sub
            End Try

        Catch ex As Exception
            System.Diagnostics.Debug.WriteLine("ERR-uniqueValuesRendered " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sets up a standard deviation classification on the HeadingName field of pLyr. A table
    ''' histogram of the field supplies the data, the same histogram is read as statistics for the
    ''' mean and standard deviation, and Classify(5) runs with a one-standard-deviation interval.
    ''' Exceptions are not caught here.
    ''' </summary>
    Private Sub StandardDeviation(ByVal classes As Integer, ByVal pLyr As IGeoFeatureLayer, ByVal HeadingName As String)
        Dim pClassify As IClassify
        Dim pClassBreaksRend As IClassBreaksRenderer = New ClassBreaksRenderer
        pClassBreaksRend.Field = HeadingName

        ' The UI properties are fetched through late binding on the renderer object.
        Dim pCBUIProps As IClassBreaksUIProperties = CObj(pClassBreaksRend).classbreaksuiproperties
        pClassify = New StandardDeviation

        Dim pTableHisto As ITableHistogram = New TableHistogram
        pTableHisto.Table = pLyr
        'Set the name of the field to calculate the histogram on
        Dim pHisto As IHistogram = pTableHisto
        pTableHisto.Field = HeadingName

        'Call the method to calculate the histogram
        Dim item As VariantType
        Dim item2 As VariantType

        ' GetHistogram fills item and item2, which are passed unchanged to SetHistogramData below.
        pHisto.GetHistogram(item, item2)

        ' The histogram object is also queried as IStatisticsResults, and the classifier as
        ' IDeviationInterval, so the mean and spread come from the same histogrammed field.
        Dim pStat As IStatisticsResults = pHisto
        Dim pDeviation As IDeviationInterval = pClassify


        pClassify.SetHistogramData(item, item2)
        pDeviation.Mean = pStat.Mean
        pDeviation.StandardDev = pStat.StandardDeviation
        pDeviation.DeviationInterval = 1

        'The method to classify is called
        pClassify.Classify(5)


    End Sub
    ''' <summary>
    ''' Opens the shared value entry form. If showing it throws, a new form bound to this form and
    ''' the application is created and shown. After it closes, its window handle and the
    ''' application's window handle are passed to SetWindowLong, and its values are written out.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Try
            myvalfrm.ShowDialog()
        Catch ex As Exception
            Debug.WriteLine("new valfrm")
            myvalfrm = New AddValuesfrm(Me, m_app)
            myvalfrm.ShowDialog()
            SetWindowLong(myvalfrm.Handle.ToInt32, -8, m_app.hWnd)
            myvalfrm.writeToFile()

        End Try
    End Sub
    ''' <summary>
    ''' Returns the distinct non-null values of the ComboBox1 field for the current layer, as
    ''' strings in sorted order. On any error the message is logged and Nothing is returned, because
    ''' the function ends without a Return.
    ''' </summary>
    Function GetTableValues() As ESRI.ArcGIS.esriSystem.Array
        Try
            Dim pDoc As IMxDocument = m_app.Document

            Dim mapIndex As Integer
            Dim layerIndex As Integer

            GetMyFrame(mapIndex, layerIndex)

            Dim pMap As IMap = pDoc.Maps.Item(mapIndex)
            Dim pFeatLayer As IFeatureLayer
            pFeatLayer = pMap.Layer(layerIndex)
            Dim pRow As IRow
            Dim pDisplayTable As IDisplayTable
            pDisplayTable = pFeatLayer


            Dim pTable As ITable = pDisplayTable.DisplayTable
            ' A non-recycling cursor over every row, with no filter.
            Dim pCurs As ICursor = pTable.Search(Nothing, False)
            pRow = pCurs.NextRow

            Dim ValArray As ESRI.ArcGIS.esriSystem.Array
            Dim lastVal As String
            Dim strVal As String
            Dim i As Integer
            lastVal = ""

            ValArray = New ESRI.ArcGIS.esriSystem.Array
            While Not pRow Is Nothing
                ' FindField looks up the ComboBox1 field by name, and the lookup is repeated for
                ' each row.
                Dim fieldVal As Object = pRow.Value(pRow.Fields.FindField(Me.ComboBox1.Text))

                If Not fieldVal Is DBNull.Value Then
                    ' Assigning to a String turns numbers and other values into text, so the
                    ' sorting and de-duplication below work on text: "10" sorts before "9".
                    strVal = fieldVal

                    Try
                        ValArray.Add(strVal)
                    Catch ex As Exception
                        Debug.WriteLine("ERR-Index of array failed:" & ex.Message)

                    End Try
                End If

                pRow = pCurs.NextRow
            End While

            Dim myArray As System.Array
            ' The values are copied into a .NET string array so System.Array.Sort can order them.
            ' ValArray is then emptied and refilled.
            myArray = System.Array.CreateInstance(GetType(String), ValArray.Count)
            i = 0
            For i = 0 To ValArray.Count - 1
                myArray.SetValue(ValArray.Element(i), i)
            Next

            System.Array.Sort(myArray)
            ValArray.RemoveAll()

            For i = 0 To myArray.Length - 1

                ' After sorting, equal values sit together, so comparing each one with the last
                ' kept value drops repeats. The sorted list a, b, b gives a, b.
                If myArray(i) <> lastVal Then
                    lastVal = myArray(i)
                    ValArray.Add(myArray(i))

                End If

            Next
            Return ValArray
        Catch ex As Exception
            Debug.WriteLine(ex.Message & " general error: colortool get table values")
        End Try
    End Function
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' Button7's background changes only when the dialog is confirmed; cancelling keeps the old
        ' colour.
        If ColorDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            Button7.BackColor = ColorDialog1.Color
        End If
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' GroupBox13 is usable only while CheckBox1 is ticked.
        Me.GroupBox13.Enabled = Me.CheckBox1.Checked
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Me.TextBox2.Clear()
    End Sub
#Region "Windows Form Designer generated code"
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox


#End Region

End Class
