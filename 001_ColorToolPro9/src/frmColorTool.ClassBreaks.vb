' Builds a class-breaks renderer for a feature layer from the settings on the colour tool form,
' then applies it to the layer. CB picks a classification method from ComboBox2 and reads the
' field's histogram, with an exclusion clause if one is given. It turns the breaks into formatted
' range labels and gives each class a solid fill from the ten colour labels. The same colours go
' into a multi-part ramp, which is stored in the style gallery under a name built from the current
' settings. The form's controls hold the shared state, and Label16's back colour is both read and
' rewritten.
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.esriSystem
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.DataSourcesFile
Imports ESRI.ArcGIS.DataSourcesRaster
Imports ESRI.ArcGIS.Catalog
Imports ESRI.ArcGIS.Display
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.CartoUI
Imports System.Data.OleDb


Partial Public Class frmColorTool
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the outline width that CB assigns to the line symbol; the text converts implicitly to
    ''' a number.
    ''' </summary>
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The button's Tag records the legend flip state; CB reverses the legend when the Tag reads
    ''' "Un-Flip Legend".
    ''' </summary>
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Exclusion As System.Windows.Forms.TextBox
    ''' <summary>
    ''' When checked, a failed classification offers a retry through multiCB without the exclusion.
    ''' </summary>
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' When checked, CB uses the "Seq" ramp type; RadioButton6 gives "Qua", and if neither is
    ''' checked the type is "Div".
    ''' </summary>
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' When checked, each class gets a grey outline chosen by its position instead of one outline
    ''' colour for all.
    ''' </summary>
    Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Its back colour is the starting outline colour, and in grey mode CB overwrites it for each
    ''' class, so after a run it shows the last class's outline.
    ''' </summary>
    Friend WithEvents Label16 As System.Windows.Forms.Label

    ''' <summary>
    ''' Applies the chosen classification to pLyr with the given class count. It builds one fill
    ''' symbol and label per class, and attaches an optional exclusion class drawn in pcolor. On
    ''' most failures it reports to the user and returns, leaving the layer's renderer unchanged,
    ''' because the renderer is assigned only near the end.
    ''' </summary>
    Sub CB(ByVal classes As Integer, ByVal pLyr As IGeoFeatureLayer, ByVal HeadingName As String, ByVal ExclusionValue As String, ByVal ExclusionText As String, ByVal pcolor As IRgbColor)
        Dim pClassify As IClassifyGEN
        Dim pMxDoc As IMxDocument = m_app.Document
        Try
            ' Index 3 hands off to the unique-values renderer, and index 4 returns without any
            ' change.
            Select Case ComboBox2.SelectedIndex
                Case 0
                    pClassify = New QuantileClass

                Case 1
                    pClassify = New EqualIntervalClass

                Case 2
                    pClassify = New NaturalBreaksClass
                Case 3
                    UniqueValuesRender(classes, pLyr, HeadingName)
                    Exit Sub
                Case 4
                    Exit Sub
                Case 5
                    pClassify = New DefinedIntervalClass


            End Select

            Dim pClassBreaksRenderer As IClassBreaksRenderer
            pClassBreaksRenderer = New ClassBreaksRenderer
            ' BreakCount must match classes, because Break, Label, Symbol and LowBreak are all
            ' indexed from 0 to classes - 1 below.
            pClassBreaksRenderer.BreakCount = classes

            Dim outlineColor As IColor
            outlineColor = New RgbColor
            outlineColor.RGB = RGB(Label16.BackColor.R, Label16.BackColor.G, Label16.BackColor.B)
            Dim pLineSym As ILineSymbol
            pLineSym = New SimpleLineSymbol
            pLineSym.Color = outlineColor
            ' The text converts implicitly to a number. A non-numeric width throws to the outer
            ' Catch, which tells the user, and the layer keeps its old renderer.
            pLineSym.Width = TextBox1.Text
            Dim pDataExclusion As IDataExclusion
            Try
                ' An empty ExclusionValue skips the exclusion class entirely, so pDataExclusion
                ' stays unset and the histogram below ignores it too.
                If ExclusionValue <> "" Then
                    pDataExclusion = pClassBreaksRenderer

                    Dim pExclusionSymbol As ISimpleFillSymbol
                    pExclusionSymbol = New SimpleFillSymbol
                    pExclusionSymbol.Color = pcolor
                    pExclusionSymbol.Style = esriSimpleFillStyle.esriSFSSolid
                    ' The exclusion fill uses the same line symbol object that the class symbols
                    ' use later.
                    pExclusionSymbol.Outline = pLineSym

                    pDataExclusion.ExclusionClause = ExclusionValue
                    pDataExclusion.ExclusionLabel = ExclusionText
                    pDataExclusion.ExclusionSymbol = pExclusionSymbol
                    pDataExclusion.ShowExclusionClass = True

                End If
            Catch ex As Exception
                MsgBox("Data exclusion unsuccessful!", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "Exclusion Error")
                Debug.WriteLine("ERR-CB-Dataexclusion " & ex.Message)
            End Try

            Dim pTable As ITable
            ' The layer is cast to ITable so the histogram can read the attribute values of the
            ' field named in ComboBox1.
            pTable = pLyr
            Dim pTableHisto As ITableHistogram
            pTableHisto = New TableHistogram
            pTableHisto.Table = pTable
            pTableHisto.Field = ComboBox1.Text
            Try
                If ExclusionValue <> "" Then
                    pTableHisto.Exclusion = pDataExclusion
                End If
            Catch ex As Exception
                Debug.WriteLine("ERR-CB-ClassBreaks " & ex.Message)
            End Try


            Dim pHistogram As IHistogram
            pHistogram = pTableHisto
            Dim values, FreqArr As Object

            Try
                ' GetHistogram returns the distinct values and their frequencies. Classify then
                ' fills ClassBreaks with classes + 1 entries, where entry 0 is the minimum and
                ' entries 1 to classes are the upper bounds.
                pHistogram.GetHistogram(values, FreqArr)
                pClassify.Classify(values, FreqArr, classes)
                pClassBreaksRenderer.MinimumBreak = pClassify.ClassBreaks(0)
            Catch ex As Exception
                'the follow error stems from having an invalid exclusion selection
                If CheckBox1.Checked = True Then
                    If MsgBox("Unable to classify layer with selected settings," & vbCrLf & _
                    "this can result from an invalid exclusion selection." & vbCrLf & _
                    "Would you like to try again without the exclusion selection?", _
                    vbOKCancel, "Class Breaks (CB) - Unable to classify") = vbOK Then
                        CheckBox1.Checked = False
                        ' The retry unchecks the exclusion option and reruns through multiCB with
                        ' empty exclusion arguments; this call then ends, whichever choice the
                        ' user makes.
                        If validateLayers() Then
                            multiCB(ComboBox5.Text, ComboBox1.Text, "", "", Nothing)
                        End If
                        Exit Sub
                    Else
                        Exit Sub
                    End If
                End If
                MsgBox("The field '" & ComboBox1.Text & "' created an exception with the layer '" & pLyr.Name & "'." & vbCrLf & _
                "Please check the data values and join fields.", vbOKOnly, "Class Breaks (CB) - Unable to classify")
                LayerBoxSetup()
                Exit Sub
            End Try

            Dim pClassBreaksUIProps As IClassBreaksUIProperties
            pClassBreaksUIProps = pClassBreaksRenderer
            pClassBreaksUIProps.ShowClassGaps = True
            ' Storing the classifier's ClassID lets the layer properties dialog show which method
            ' produced the breaks.
            pClassBreaksUIProps.Method = pClassify.ClassID

            pClassBreaksUIProps.LowBreak(0) = pClassBreaksRenderer.MinimumBreak

            Dim pLegendItem As ILegendInfo
            pLegendItem = pClassBreaksRenderer
            pLegendItem.SymbolsAreGraduated = True
            With pClassBreaksRenderer
                ' dig is the number of decimal places for labels, taken from ComboBox6; a
                ' non-numeric entry throws to the outer Catch.
                Dim dig As Integer = Convert.ToInt32(ComboBox6.Text)
                Dim i As Integer
                For i = 0 To classes - 1
                    ' ClassBreaks is offset by one because its entry 0 is the minimum, already
                    ' stored as MinimumBreak.
                    .Break(i) = pClassify.ClassBreaks(i + 1)
                Next
                .Field = ComboBox1.Text

                Dim bstring, topstring As String
                Dim tempbottom, temptop As Double
                Dim i2 As Integer
                tempbottom = RoundAdv(.MinimumBreak, dig)
                temptop = RoundAdv(.Break(0), dig)
                ' Str puts a leading space before a non-negative number and drops the zero before
                ' the point, so 0.5 becomes " .5". Inserting "0" at index 1 gives " 0.5".
                If InStr(Str(tempbottom), " .") > 0 Then
                    bstring = addzeros(Str(tempbottom).Insert(1, "0"), dig)
                Else
                    bstring = addzeros(Str(tempbottom), dig)
                End If

                If InStr(Str(temptop), " .") > 0 Then
                    topstring = addzeros(Str(temptop).Insert(1, "0"), dig)
                Else
                    topstring = addzeros(Str(temptop), dig)
                End If
                .Label(0) = bstring & " -" & topstring
                pClassBreaksUIProps.LowBreak(0) = pClassify.ClassBreaks(0)

                ' counter becomes 10 to the power -dig. It is added to each lower bound after the
                ' first so that adjacent labels do not share a value.
                Dim counter As Double = 1
                For i = 0 To classes - 2
                    tempbottom = RoundAdv(.Break(i), dig)
                    temptop = RoundAdv(.Break(i + 1), dig)
                    ' With dig = 2 the loop runs twice, so counter = 0.01; a previous break of
                    ' 10.25 gives a label starting at 10.26. With dig = 0 the loop does not run,
                    ' and the step is 1.
                    For i2 = 0 To ((dig - 1))
                        counter = counter * 0.1
                    Next
                    tempbottom = tempbottom + counter
                    If InStr(Str(tempbottom), " .") > 0 Then

                        bstring = addzeros(Str(tempbottom).Insert(1, "0"), dig)
                    Else
                        bstring = addzeros(Str(tempbottom), dig)
                    End If
                    If InStr(Str(temptop), " .") > 0 Then

                        topstring = addzeros(Str(temptop).Insert(1, "0"), dig)
                    Else
                        topstring = addzeros(Str(temptop), dig)
                    End If
                    .Label(i + 1) = bstring & " -" & topstring
                    ' LowBreak for class i + 1 is the previous class's upper break, the exact
                    ' unrounded value, unlike the label.
                    pClassBreaksUIProps.LowBreak(i + 1) = .Break(i)
                    ' The reset is needed because the next pass multiplies counter again from 1.
                    counter = 1
                Next

                ' The Tag reads "Un-Flip Legend" while the legend is flipped. In that state the
                ' class order is descending, and low breaks and labels are reversed to match.
                If Button5.Tag = "Un-Flip Legend" Then
                    .SortClassesAscending = False

                    Dim classarray, lbarray As ESRI.ArcGIS.esriSystem.Array
                    classarray = New ESRI.ArcGIS.esriSystem.Array
                    lbarray = New ESRI.ArcGIS.esriSystem.Array

                    ' Both arrays are copied first because reversing in place would overwrite
                    ' entries before they are read; the breaks and symbols keep their order.
                    For i = 0 To classes - 1
                        classarray.Add(pClassBreaksUIProps.LowBreak(i))
                        lbarray.Add(.Label(i))
                    Next

                    For i = 0 To classes - 1
                        pClassBreaksUIProps.LowBreak(i) = classarray.Element(classarray.Count - i - 1)
                        .Label(i) = lbarray.Element(lbarray.Count - i - 1)
                    Next
                End If

            End With

            Dim pColor1, pColor2, pColor3, pColor4, pColor5 As IRgbColor
            Dim pColor6, pColor7, pColor8, pColor9, pColor10 As IRgbColor

            pColor1 = New RgbColor
            pColor2 = New RgbColor
            pColor3 = New RgbColor
            pColor4 = New RgbColor
            pColor5 = New RgbColor
            pColor6 = New RgbColor
            pColor7 = New RgbColor
            pColor8 = New RgbColor
            pColor9 = New RgbColor
            pColor10 = New RgbColor


            ' Each class colour comes from the back colour of one of the ten colour labels, in
            ' order.
            pColor1.RGB = RGB(Label1.BackColor.R, Label1.BackColor.G, Label1.BackColor.B)
            pColor2.RGB = RGB(Label2.BackColor.R, Label2.BackColor.G, Label2.BackColor.B)
            pColor3.RGB = RGB(Label3.BackColor.R, Label3.BackColor.G, Label3.BackColor.B)
            pColor4.RGB = RGB(Label4.BackColor.R, Label4.BackColor.G, Label4.BackColor.B)
            pColor5.RGB = RGB(Label5.BackColor.R, Label5.BackColor.G, Label5.BackColor.B)
            pColor6.RGB = RGB(Label6.BackColor.R, Label6.BackColor.G, Label6.BackColor.B)
            pColor7.RGB = RGB(Label7.BackColor.R, Label7.BackColor.G, Label7.BackColor.B)
            pColor8.RGB = RGB(Label8.BackColor.R, Label8.BackColor.G, Label8.BackColor.B)
            pColor9.RGB = RGB(Label9.BackColor.R, Label9.BackColor.G, Label9.BackColor.B)
            pColor10.RGB = RGB(Label10.BackColor.R, Label10.BackColor.G, Label10.BackColor.B)

            Dim pMultiPartRamp As IMultiPartColorRamp
            pMultiPartRamp = New MultiPartColorRamp
            Dim flipFlag As String
            Dim pToRampColor As IRgbColor

            Dim pAlgoColorRamp As IAlgorithmicColorRamp
            pAlgoColorRamp = New AlgorithmicColorRamp
            ' Each class adds a two-colour ramp whose start and end are the same colour, so the
            ' multi-part ramp is a sequence of flat bands, one per class.
            pAlgoColorRamp.Size = 2
            flipFlag = "f"
            ' flipFlag is "t" only while the ramp is flipped, which is when Button3's Tag reads
            ' "Un-Flip Ramp".
            If Button3.Tag = "Un-Flip Ramp" Then flipFlag = "t"

            Dim greysFlag As String
            Dim rampType As String
            If RadioButton5.Checked = True Then
                rampType = "Seq"
            ElseIf RadioButton6.Checked = True Then
                rampType = "Qua"
            Else : rampType = "Div"
            End If
            If RadioButton8.Checked = False Then
                greysFlag = "N"
            Else : greysFlag = "Y"
            End If

            ' The name encodes class count, digits, flip flag, ramp type, grey flag and colour
            ' scheme, so each combination gets its own style gallery entry. The same string is
            ' rebuilt for the gallery search and the ColorRamp property below.
            pMultiPartRamp.Name = "CTP Custom Ramp" & "-" & ComboBox5.Text & ComboBox6.Text & flipFlag & rampType & greysFlag & "_" & ComboBox3.Text
            pMultiPartRamp.Size = classes
            Dim symb As ISimpleFillSymbol
            ' Class colour j is taken from label j; the Select handles class numbers from 1 to 10.
            For j As Integer = 1 To classes
                Select Case j
                    Case 1
                        pToRampColor = pColor1
                    Case 2
                        pToRampColor = pColor2
                    Case 3
                        pToRampColor = pColor3
                    Case 4
                        pToRampColor = pColor4
                    Case 5
                        pToRampColor = pColor5
                    Case 6
                        pToRampColor = pColor6
                    Case 7
                        pToRampColor = pColor7
                    Case 8
                        pToRampColor = pColor8
                    Case 9
                        pToRampColor = pColor9
                    Case 10
                        pToRampColor = pColor10

                End Select

                pAlgoColorRamp.FromColor = pToRampColor
                pAlgoColorRamp.ToColor = pToRampColor
                pAlgoColorRamp.CreateRamp(rampCreated)
                pMultiPartRamp.AddRamp(pAlgoColorRamp)

                symb = New SimpleFillSymbolClass
                symb.Color = pToRampColor
                If RadioButton8.Checked = True Then
                    Dim userclass As Integer
                    ' userclass is the 0-based position that decides the grey. It counts down from
                    ' classes - 1 when the Tag reads "Flip Ramp", and up from 0 otherwise.
                    If Button3.Tag = "Flip Ramp" Then
                        userclass = classes - j
                    Else : userclass = j - 1
                    End If

                    If rampType = "Seq" Then
                        Try
                            ' For Seq, the lower half gets the light grey and the middle and upper
                            ' classes get the dark grey. With 5 classes, userclass 0 and 1 are
                            ' light, since 0 and 2 are less than 4, and userclass 2, 3 and 4 are
                            ' dark.
                            If userclass * 2 = classes - 1 Then
                                Label16.BackColor = Color.FromArgb(102, 102, 102)
                            ElseIf userclass * 2 < classes - 1 Then
                                Label16.BackColor = Color.FromArgb(204, 204, 204)
                            Else : Label16.BackColor = Color.FromArgb(102, 102, 102)
                            End If
                        Catch ex As Exception
                            Debug.WriteLine(ex.Message & "CB color selection")
                        End Try

                    ElseIf rampType = "Qua" Then
                        Dim ReturnRampStyle As String
                        ReturnRampStyle = ComboBox3.Text
                        ' For qualitative schemes the grey depends on the scheme name in
                        ' ComboBox3. A name not listed here leaves Label16, and so the outline, as
                        ' it was.
                        If ReturnRampStyle = "Dark Variety (Set1)" Then : Label16.BackColor = Color.FromArgb(204, 204, 204)
                        ElseIf ReturnRampStyle = "Medium Variety (Set2)" Then : Label16.BackColor = Color.FromArgb(102, 102, 102)
                        ElseIf ReturnRampStyle = "Light Variety (Set3)" Then : Label16.BackColor = Color.FromArgb(102, 102, 102)
                        ElseIf ReturnRampStyle = "(Pastel1)" Then : Label16.BackColor = Color.FromArgb(102, 102, 102)
                        ElseIf ReturnRampStyle = "(Pastel2)" Then : Label16.BackColor = Color.FromArgb(102, 102, 102)
                        ElseIf ReturnRampStyle = "Various Dark (Dark2)" Then : Label16.BackColor = Color.FromArgb(204, 204, 204)
                        ElseIf ReturnRampStyle = "Blues-Greens-Reds-Oranges (Paired)" Then
                            ' For Paired, an odd class count shifts userclass by one before the
                            ' odd/even test. Odd values get the dark grey and even values the
                            ' light grey.
                            If classes Mod 2 = 1 Then userclass = userclass + 1
                            If userclass Mod 2 = 1 Then : Label16.BackColor = Color.FromArgb(102, 102, 102)
                            Else : Label16.BackColor = Color.FromArgb(204, 204, 204)
                            End If
                        ElseIf ReturnRampStyle = "(Accent)" Then
                            ' Both branches test userclass <= classes - 5, so with 8 classes
                            ' userclass 0 to 3 are light and 4 to 7 are dark.
                            If userclass <= classes - 5 And Button3.Tag <> "Flip Ramp" Then : Label16.BackColor = Color.FromArgb(204, 204, 204)
                            ElseIf Button3.Tag = "Flip Ramp" And userclass <= classes - 5 Then : Label16.BackColor = Color.FromArgb(204, 204, 204)
                            Else : Label16.BackColor = Color.FromArgb(102, 102, 102)
                            End If
                        End If
                    ElseIf rampType = "Div" Then
                        ' For diverging ramps the light grey goes on the outer classes: two at
                        ' each end when there are more than 7 classes, otherwise one at each end.
                        ' With 9 classes, userclass 0, 1, 7 and 8 are light.
                        If classes > 7 Then
                            If userclass = 0 Or userclass = 1 Or userclass = classes - 2 Or userclass = classes - 1 Then
                                Label16.BackColor = Color.FromArgb(204, 204, 204)
                            Else : Label16.BackColor = Color.FromArgb(102, 102, 102)
                            End If
                        Else
                            If userclass = 0 Or userclass = classes - 1 Then
                                Label16.BackColor = Color.FromArgb(204, 204, 204)
                            Else : Label16.BackColor = Color.FromArgb(102, 102, 102)
                            End If
                        End If
                    End If
                    ' The chosen grey is copied from Label16 into the shared line symbol just
                    ' before it is set as this class's outline.
                    outlineColor.RGB = RGB(Label16.BackColor.R, Label16.BackColor.G, Label16.BackColor.B)
                    pLineSym.Color = outlineColor
                End If
                symb.Outline = pLineSym
                pClassBreaksRenderer.Symbol(j - 1) = symb
            Next
            ' NumberOfRamps is compared with the requested count in ComboBox5. On a mismatch the
            ' selection steps down by one and the user is offered a retry; either way this call
            ' returns without applying the renderer.
            If pMultiPartRamp.NumberOfRamps <> ComboBox5.Text Then
                ComboBox5.SelectedIndex -= 1
                If MsgBox("ColorTool was unable to create the number of classes you desired." & vbCrLf & _
                "This normally stems from few distinct values and small precision." & vbCrLf & _
                "Would you like to try again with " & ComboBox5.Text & " groups?", vbOKCancel) = vbOK Then
                    CB(classes, pLyr, HeadingName, ExclusionValue, ExclusionText, pcolor)
                End If

                Exit Sub
            End If
            pMultiPartRamp.CreateRamp(rampCreated)
            Dim pStyleGallery As StyleGallery
            pStyleGallery = New StyleGallery

            Dim found As Boolean
            found = False

            Dim pEnumStyleGalleryItem As IEnumStyleGalleryItem
            Dim pStyleGalleryItem As IStyleGalleryItem

            ' The loop removes the first existing "Color Ramps" item with the same name before
            ' adding the new one, so the gallery holds a single entry per name.
            pEnumStyleGalleryItem = pStyleGallery.Items("Color Ramps", "", "")
            pEnumStyleGalleryItem.Reset()
            pStyleGalleryItem = pEnumStyleGalleryItem.Next()

            While found = False And Not pStyleGalleryItem Is Nothing
                Dim foundname As String = pStyleGalleryItem.Name
                found = (foundname = "CTP Custom Ramp" & "-" & ComboBox5.Text & ComboBox6.Text & flipFlag & rampType & greysFlag & "_" & ComboBox3.Text)
                If found = True Then pStyleGallery.RemoveItem(pStyleGalleryItem)
                pStyleGalleryItem = pEnumStyleGalleryItem.Next()
            End While

            pStyleGalleryItem = New StyleGalleryItem
            pStyleGalleryItem.Name = pMultiPartRamp.Name
            pStyleGalleryItem.Item = pMultiPartRamp
            pStyleGallery.AddItem(pStyleGalleryItem)

            ' ColorRamp is set by name, so it must match the gallery item added just above.
            pClassBreaksUIProps.ColorRamp = "CTP Custom Ramp" & "-" & ComboBox5.Text & ComboBox6.Text & flipFlag & rampType & greysFlag & "_" & ComboBox3.Text
            pLyr.Renderer = pClassBreaksRenderer
            ' The heading applies to the first legend group, which holds all the class entries.
            pLegendItem.LegendGroup(0).Heading = HeadingName
        Catch ex As Exception
            ' Any failure not handled above, such as a non-numeric width or digit count, ends here
            ' with a message, and the layer keeps its previous renderer.
            Debug.WriteLine("ERR-CB whole " & ex.Message)
            MsgBox("Unable to classify layer with selected settings." & vbCrLf & ex.Message, vbOKOnly, "Class Breaks (CB) - Unable to classify")
        End Try

    End Sub

End Class
