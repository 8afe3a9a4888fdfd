' Restores and saves the color tool dialog's settings. loadPrevious reads the current layer's
' renderer, trying class breaks first and unique values second, and fills the dialog's controls
' from it. It also decodes settings packed into custom ramp names, then writes the resulting
' dialog state to the settings file through saveCurrent. When the renderer can't be read,
' recallLastClassify fills the dialog from that file instead, and makeDefault rewrites the file
' when it is missing or unreadable. saveCurrent, recallLastClassify and makeDefault share one
' line-by-line file layout, so a change to the order in one must be matched in the others.
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Display
Imports ESRI.ArcGIS.Output
Imports ESRI.ArcGIS.SystemUI
Imports System.IO
Imports ESRI.ArcGIS.Framework
Imports System.Drawing.Drawing2D
Partial Public Class frmColorTool
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton

#End Region
    ''' <summary>
    ''' Set to False only while this code itself assigns ComboBox2, and set back to True straight
    ''' afterwards, both in loadPrevious and in recallLastClassify.
    ''' </summary>
    Private displayUVRform As Boolean

    ''' <summary>
    ''' Pads a decimal string with trailing zeros up to roundval fractional digits. For example,
    ''' "3.1" with roundval 3 has one digit after the point, so countme is 2 and the result is
    ''' "3.100". A longer fraction is returned unchanged, with no rounding. If an exception is
    ''' caught, the function falls through and returns Nothing.
    ''' </summary>
    Public Function addzeros(ByVal number As String, ByVal roundval As Integer) As String
        Try
            If InStr(number, ".") <> 0 Then
                Dim countme As Integer = (roundval - (number.Length - InStr(number, ".")))
                If countme > 0 Then
                    Do While countme > 0
                        number = number + "0"
                        countme = countme - 1
                    Loop
                End If
                Return number
            Else
                ' With no point and a positive roundval, a point is appended and the call
                ' recurses. For example, "7" with roundval 2 becomes "7." and then "7.00". With
                ' roundval 0 or less, the string is returned as it is.
                If roundval > 0 Then
                    number = number + "."
                    Return addzeros(number, roundval)
                Else
                    Return number
                End If

            End If
        Catch ex As Exception
            Debug.WriteLine("ERR-addzeros " + ex.Message)
        End Try

    End Function
    ''' <summary>
    ''' Removes every "Color Ramps" gallery item whose name starts with "CTP Custom Ramp-" and does
    ''' not appear in master. Other ramps are left alone. The inner loop runs to
    ''' ListBox1.Items.Count, so master needs at least that many entries.
    ''' </summary>
    Public Sub removeOldRamps(ByVal master() As String)
        Dim deleteMe As Boolean = False
        Try


            Dim pStyleGallery As IStyleGallery
            Dim pEStyleGallery As IEnumStyleGalleryItem
            Dim pStyleGalleryMenuItem As IStyleGalleryItem
            pStyleGallery = New StyleGallery


            pEStyleGallery = pStyleGallery.Items("Color Ramps", "", "")
            pEStyleGallery.Reset()
            pStyleGalleryMenuItem = pEStyleGallery.Next

            While Not pStyleGalleryMenuItem Is Nothing
                ' The Mid call takes the name up to and including its first hyphen. A name with no
                ' hyphen gives an empty prefix, so it never matches.
                If StrComp(Mid(pStyleGalleryMenuItem.Name, 1, InStr(1, pStyleGalleryMenuItem.Name, "-")), "CTP Custom Ramp-") = 0 Then
                    Dim i As Integer
                    For i = 0 To ListBox1.Items.Count - 1
                        ' deleteMe becomes True when the name is found in master, and only items
                        ' left at False are removed. It is reset after each item at the bottom of
                        ' the loop.
                        If StrComp(pStyleGalleryMenuItem.Name, master(i)) = 0 Then
                            deleteMe = True
                        End If
                    Next i

                    If deleteMe = False Then
                        pStyleGallery.RemoveItem(pStyleGalleryMenuItem)

                    End If

                End If
                pStyleGalleryMenuItem = pEStyleGallery.Next
                deleteMe = False
            End While
        Catch ex As Exception
            Debug.WriteLine("ERR-removeOldRamps " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the dialog from the renderer of the layer chosen by the frame and layer indices from
    ''' GetMyFrame. On any failure it falls back to recallLastClassify. At the end it calls showpink
    ''' and saves the restored state.
    ''' </summary>
    Public Sub loadPrevious()
        Dim pMxDoc As IMxDocument = m_app.Document
        Dim myframe As Integer
        Dim mylayer As Integer
        GetMyFrame(myframe, mylayer)
        Dim pMap As IMap = pMxDoc.Maps.Item(myframe)
        Dim pLayer As IGeoFeatureLayer = pMap.Layer(mylayer)

        Dim rampName As String
        Dim namePart As String
        Dim pSimFill As ISimpleFillSymbol
        Dim pUVR As IUniqueValueRenderer
        Dim pVal As ESRI.ArcGIS.esriSystem.Array
        Dim classCount As Integer
        Dim rampSettings As String
        Dim rampType As String
        Dim flipFlag As String
        Dim myclassBreaks As IClassBreaksRenderer
        Dim digits As String
        Dim outlineColor As IRgbColor
        Dim pLineSym As ILineSymbol
        Dim greysFlag As String
        Dim pLegendGroup As ILegendInfo
        Dim myUIClassBreaks As IClassBreaksUIProperties
        Try
            Try
                ' The assignment to IClassBreaksRenderer fails for any other kind of renderer,
                ' which moves control to the unique value branch in the Catch below.
                myclassBreaks = pLayer.Renderer
                myUIClassBreaks = pLayer.Renderer
                ' The classification method's class ID chooses the text for ComboBox2. Any ID not
                ' listed here selects index 0 and marks the box pink.
                Select Case CStr(myUIClassBreaks.Method.Value)
                    Case "{62144BE9-E05E-11D1-AAAE-00C04FA334B3}"
                        ComboBox2.Text = "Quantiles"
                        ComboBox2.BackColor = Color.White
                    Case "{62144BE1-E05E-11D1-AAAE-00C04FA334B3}"
                        ComboBox2.Text = "Equal Interval"
                        ComboBox2.BackColor = Color.White
                    Case "{62144BEA-E05E-11D1-AAAE-00C04FA334B3}"
                        ComboBox2.Text = "Natural Breaks (Jenks)"
                        ComboBox2.BackColor = Color.White
                    Case Else
                        ComboBox2.SelectedIndex = 0
                        ComboBox2.BackColor = Color.Pink
                End Select
                rampName = myUIClassBreaks.ColorRamp
                pSimFill = myclassBreaks.Symbol(0)
                classCount = myclassBreaks.BreakCount

                Try
                    ' If the exclusion can't be read, or its symbol is not a simple fill, the
                    ' exclusion checkbox is cleared instead.
                    Dim myExclusion As IDataExclusion = myclassBreaks
                    TextBox2.Text = myExclusion.ExclusionClause
                    Dim mySimpleFillSymbol As ISimpleFillSymbol = myExclusion.ExclusionSymbol
                    Dim rgb As IRgbColor = mySimpleFillSymbol.Color
                    Button7.BackColor = Color.FromArgb(rgb.Red, rgb.Green, rgb.Blue)
                    CheckBox1.Checked = True
                Catch ex As Exception
                    CheckBox1.Checked = False
                End Try

                pLegendGroup = pLayer.Renderer
                ' The sort order sets the legend button's tag, image and the Low/High labels,
                ' using the same pairing as the end of recallLastClassify.
                If myclassBreaks.SortClassesAscending Then
                    Button5.Tag = "Flip Legend"
                    Label11.Text = "Low"
                    Label12.Text = "High"
                    Button5.ImageIndex = 1
                Else
                    Button5.Tag = "Un-Flip Legend"
                    Label11.Text = "High"
                    Label12.Text = "Low"
                    Button5.ImageIndex = 0
                End If
                ComboBox1.Text = pLegendGroup.LegendGroup(0).Heading
                ' Reading the text back shows whether the combo accepted the heading. If it
                ' didn't, the first item is selected and the box is marked pink. ComboBox1,
                ' ComboBox3 and ComboBox5 all use this same pattern.
                If StrComp(ComboBox1.Text, pLegendGroup.LegendGroup(0).Heading) <> 0 Then
                    ComboBox1.SelectedIndex = 0
                    ComboBox1.BackColor = Color.Pink
                Else
                    ComboBox1.BackColor = Color.White
                End If
            Catch ex As Exception
                ' Unique value renderer branch. ComboBox2 index 3 stands for it, and the field
                ' name, ramp name and the first value's symbol come from this renderer. classCount
                ' is never assigned here, so it stays 0.
                Try
                    pUVR = pLayer.Renderer
                    rampName = pUVR.ColorScheme
                    ' This symbol's outline is read later to choose the outline option and its
                    ' width.
                    pSimFill = pUVR.Symbol(pUVR.Value(0))
                    displayUVRform = False
                    ComboBox2.SelectedIndex = 3
                    displayUVRform = True
                    ComboBox1.Text = pUVR.Field(0)
                    If StrComp(ComboBox1.Text, pUVR.Field(0)) <> 0 Then
                        ComboBox1.SelectedIndex = 0
                        ComboBox1.BackColor = Color.Pink
                    Else
                        ComboBox1.BackColor = Color.White
                    End If
                    If Button5.Tag <> "Flip Legend" Then
                        flipRamp()
                    End If
                    ' Each value is selected in myvalfrm as it is met. Its label is collected into
                    ' pVal, which is handed over in one addValues call after the loop.
                    pVal = New ESRI.ArcGIS.esriSystem.Array
                    For i As Integer = 0 To pUVR.ValueCount - 1
                        myvalfrm.selectThisValue(pUVR.Value(i))
                        pVal.Add(pUVR.Label(pUVR.Value(i)))

                    Next i
                    myvalfrm.addValues(pVal)
                Catch ex2 As Exception
                    ' Neither renderer type could be read, so the dialog is filled from the
                    ' settings file. Exit Sub skips the ramp-name parsing and the saveCurrent call
                    ' below.
                    recallLastClassify()
                    Exit Sub
                End Try

            End Try
            Try
                ' Splits the ramp name at its first hyphen. A name with no hyphen gives Mid a
                ' length of -1, which throws, and the Catch below applies the same pink defaults
                ' as for a non-custom ramp.
                namePart = Mid(rampName, 1, InStr(1, rampName, "-") - 1)
                rampSettings = Mid(rampName, InStr(1, rampName, "-") + 1)
                If StrComp(namePart, "CTP Custom Ramp") = 0 Then
                    ' Custom ramp names encode their settings by character position after "CTP
                    ' Custom Ramp-". A leading "1" is read as 10 classes, and every later field
                    ' shifts right by one. For example, "52tSeqN-Blues" gives 5 classes, digits
                    ' "2", flip flag "t", type "Seq", greys flag "N" and the name "Blues".
                    If StrComp(Mid(rampSettings, 1, 1), "1") = 0 Then
                        digits = Mid(rampSettings, 3, 1)
                        flipFlag = Mid(rampSettings, 4, 1)
                        rampType = Mid(rampSettings, 5, 3)
                        greysFlag = Mid(rampSettings, 8, 1)
                        namePart = Mid(rampSettings, 10)
                        classCount = 10

                    Else
                        digits = Mid(rampSettings, 2, 1)
                        flipFlag = Mid(rampSettings, 3, 1)
                        rampType = Mid(rampSettings, 4, 3)
                        greysFlag = Mid(rampSettings, 7, 1)
                        namePart = Mid(rampSettings, 9)
                        ' A leading character that isn't a digit makes CInt throw, which also
                        ' lands in the Catch defaults.
                        classCount = CInt(Mid(rampSettings, 1, 1))
                    End If
                    ' The ramp name carries a three-letter type, so "Qua" is matched here, whereas
                    ' the settings file uses "Qual". Any type other than "Seq" or "Qua" selects
                    ' RadioButton7.
                    If StrComp(rampType, "Seq") = 0 Then
                        RadioButton5.Checked = True
                    ElseIf StrComp(rampType, "Qua") = 0 Then
                        RadioButton6.Checked = True
                    Else ' is "Div" 
                        RadioButton7.Checked = True
                    End If
                    ComboBox3.Text = namePart
                    If StrComp(ComboBox3.Text, namePart) <> 0 Then
                        ComboBox3.SelectedIndex = 0
                        ComboBox3.BackColor = Color.Pink
                    Else
                        ComboBox3.BackColor = Color.White
                    End If
                    ComboBox6.Text = digits
                    ComboBox6.BackColor = Color.White
                    Dim rampFlipped As Boolean = False
                    If StrComp(flipFlag, "t") = 0 Then
                        rampFlipped = True
                    End If
                    ' flipRamp is called only when Button3's tag disagrees with the flag. For
                    ' example, flag "t" with the tag still "Flip Ramp" means the ramp isn't
                    ' flipped yet, so it is flipped once.
                    If rampFlipped Then
                        If Button3.Tag = "Flip Ramp" Then
                            flipRamp()
                        End If
                    ElseIf Not rampFlipped Then
                        If Button3.Tag = "Un-Flip Ramp" Then
                            flipRamp()
                        End If
                    End If
                Else
                    ' A ramp that isn't a custom one can't be decoded. Digits index 2, the
                    ' sequential type and the first ramp are chosen, and the boxes are marked
                    ' pink.
                    ComboBox6.SelectedIndex = 2
                    ComboBox6.BackColor = Color.Pink
                    RadioButton5.Checked = True
                    ComboBox3.SelectedIndex = 0
                    ComboBox3.BackColor = Color.Pink

                End If
            Catch ex As Exception
                ComboBox6.SelectedIndex = 2
                ComboBox6.BackColor = Color.Pink
                RadioButton5.Checked = True
                ComboBox3.SelectedIndex = 0
                ComboBox3.BackColor = Color.Pink

            End Try

            ' For custom ramps, classCount comes from the name and overrides BreakCount. A count
            ' that the combo doesn't accept falls back to "5" and is marked pink.
            ComboBox5.Text = CStr(classCount)
            If StrComp(ComboBox5.Text, CStr(classCount)) <> 0 Then
                ComboBox5.Text = "5"
                ComboBox5.BackColor = Color.Pink
            Else
                ComboBox5.BackColor = Color.White
            End If
            pLineSym = pSimFill.Outline
            outlineColor = pLineSym.Color
            Debug.WriteLine(outlineColor.RGB)
            ' Specific outline RGB values select the preset outline buttons, and two different
            ' values both select RadioButton4. Any other color shows in the Label16 swatch and
            ' selects RadioButton3, or RadioButton8 when the ramp name's greys flag is "Y". For
            ' non-custom ramps that flag is never set, so RadioButton3 is chosen.
            Select Case outlineColor.RGB
                Case 0
                    RadioButton1.Checked = True
                Case 13882323
                    RadioButton2.Checked = True
                Case 33554432
                    RadioButton4.Checked = True
                Case 13160660
                    RadioButton4.Checked = True
                Case Else

                    If StrComp(greysFlag, "Y") = 0 Then
                        RadioButton8.Checked = True
                    Else
                        RadioButton3.Checked = True
                    End If
                    Label16.BackColor = Color.FromArgb(outlineColor.Red, outlineColor.Green, outlineColor.Blue)
            End Select
            ' After the outline button, so the width that RadioButton4's handler writes is replaced.
            TextBox1.Text = pLineSym.Width
        Catch ex As Exception
            ' Any failure after the renderer branches falls back to the settings file.
            recallLastClassify()
        End Try

        showpink()
        ' Writes the state just restored, so a later fallback recall starts from this layer's
        ' settings.
        saveCurrent()
    End Sub

    ''' <summary>
    ''' Reads the settings file line by line in the order that saveCurrent writes it. If opening,
    ''' parsing or the length check fails, the file is rebuilt by makeDefault. The optional retry
    ''' argument limits this to one further recursive attempt, made with retry False.
    ''' </summary>
    Private Sub recallLastClassify(Optional ByVal retry As Boolean = True)
        Dim rampName As String = ""
        Dim SymbologyType As String
        Dim outlineOption As String = "hi"
        Dim readfile As String
        Dim red As Integer
        Dim blue As Integer
        Dim green As Integer
        Dim DidIReverse As Boolean = False
        Dim Direction As String = ""
        Dim methodName As String
        Dim fieldName As String
        Dim digitsIndex As Integer
        Dim classCount As Integer
        Dim reader As StreamReader
        Try
            Try
                ' A missing file is created with defaults and opened again. A second failure goes
                ' to the outer Catch.
                reader = New System.IO.StreamReader("C:\ctp_data\prev.ctp")
            Catch ex As Exception
                makeDefault()
                reader = New System.IO.StreamReader("C:\ctp_data\prev.ctp")
            End Try
            rampName = reader.ReadLine()
            Direction = reader.ReadLine()
            ' Only the exact text "Flipped" counts as reversed. "Not" or any other text means
            ' unflipped.
            If StrComp(Direction, "Flipped") = 0 Then DidIReverse = True
            outlineOption = reader.ReadLine()
            ' The outline codes match the ones saveCurrent writes. Only code "3" is followed by
            ' three RGB lines, so every later line position depends on this value.
            If StrComp(outlineOption, "1") = 0 Then
                RadioButton1.Checked = True
            ElseIf StrComp(outlineOption, "2") = 0 Then
                RadioButton2.Checked = True
            ElseIf StrComp(outlineOption, "4") = 0 Then
                RadioButton4.Checked = True
            ElseIf StrComp(outlineOption, "8") = 0 Then
                RadioButton8.Checked = True
            ElseIf StrComp(outlineOption, "3") = 0 Then
                RadioButton3.Checked = True
                red = CInt(reader.ReadLine())
                green = CInt(reader.ReadLine())
                blue = CInt(reader.ReadLine())
                Label16.BackColor = Color.FromArgb(red, green, blue)

            End If
            readfile = reader.ReadLine()
            TextBox1.Text = readfile
            methodName = reader.ReadLine()
            digitsIndex = CInt(reader.ReadLine())
            classCount = CInt(reader.ReadLine())
            SymbologyType = reader.ReadLine()
            fieldName = reader.ReadLine()
            Button5.Tag = reader.ReadLine()
            readfile = reader.ReadLine()
            ' A file cut short ends before this line. The reads above then gave Nothing, which CInt
            ' takes as 0 without failing.
            If readfile Is Nothing Then Throw New EndOfStreamException("C:\ctp_data\prev.ctp")
            ' Any text other than "false" is taken as the exclusion clause and must be followed by
            ' three color lines. After "false", saveCurrent's three "none" lines are never read.
            If StrComp(readfile, "false") <> 0 Then
                CheckBox1.Checked = True
                TextBox2.Text = readfile
                Button7.BackColor = Color.FromArgb(CInt(reader.ReadLine()), CInt(reader.ReadLine()), CInt(reader.ReadLine()))
            End If
            reader.Close()
        Catch ex As Exception
            Debug.WriteLine("ERR-recalllastclassify_ Previous Classification File Invalid" & vbCrLf & "Creating Default Recall Error")
            If Not reader Is Nothing Then reader.Close()
            ' An unreadable or short file is replaced with defaults, and the read is retried once;
            ' a file that can't be written again leaves the dialog as it is.
            makeDefault()
            If retry Then recallLastClassify(False)
            Exit Sub
        End Try

        ' "Qual" matches the token that saveCurrent writes. An unknown type calls addcolors("all")
        ' instead of choosing a ramp type.
        If StrComp(SymbologyType, "Seq") = 0 Then
            RadioButton5.Checked = True
        ElseIf StrComp(SymbologyType, "Qual") = 0 Then
            RadioButton6.Checked = True
        ElseIf StrComp(SymbologyType, "Div") = 0 Then
            RadioButton7.Checked = True
        Else
            addcolors("all")
        End If
        ComboBox3.Text = rampName
        If StrComp(ComboBox3.Text, rampName) <> 0 Then
            ComboBox3.SelectedIndex = 0
            ComboBox3.BackColor = Color.Pink
        End If

        ' The class count line is turned into a list position by subtracting 3. For example, 5
        ' classes selects index 2.
        ComboBox5.SelectedIndex = classCount - 3
        displayUVRform = False
        ComboBox2.Text = methodName
        If StrComp(ComboBox2.Text, methodName) <> 0 Then
            ComboBox2.SelectedIndex = 0
            ComboBox2.BackColor = Color.Pink
        End If
        displayUVRform = True
        ' With no fields to choose from, the field combo is left alone and Button1 and Button10
        ' are disabled.
        If ComboBox1.Items.Count > 0 Then

            ComboBox1.Text = fieldName
            If StrComp(ComboBox1.Text, fieldName) <> 0 Then
                ComboBox1.SelectedIndex = 0
                ComboBox1.BackColor = Color.Pink
            Else
                ComboBox1.BackColor = Color.White
            End If
        Else
            Button1.Enabled = False
            Button10.Enabled = False
        End If
        ' The digits line is used as a list index here. If the index read back differs, the first
        ' item is chosen and the box is marked pink.
        ComboBox6.SelectedIndex = digitsIndex
        If ComboBox6.SelectedIndex <> digitsIndex Then
            ComboBox6.SelectedIndex = 0
            ComboBox6.BackColor = Color.Pink
        End If
        ' Same flip reconciliation as in loadPrevious: flipRamp runs only when Button3's tag
        ' disagrees with the stored direction.
        If DidIReverse Then
            If Button3.Tag = "Flip Ramp" Then
                flipRamp()
            End If
        Else
            If Not DidIReverse Then
                If Button3.Tag = "Un-Flip Ramp" Then
                    flipRamp()
                End If

            End If
        End If
        ' Only the exact tag "Flip Legend" gives the Low-to-High labels. Any other tag read from
        ' the file gives High-to-Low.
        If Button5.Tag = "Flip Legend" Then
            Label11.Text = "Low"
            Label12.Text = "High"
            Button5.ImageIndex = 1
        Else
            Label11.Text = "High"
            Label12.Text = "Low"
            Button5.ImageIndex = 0

        End If

        showpink()
    End Sub

    ''' <summary>
    ''' Creates the folder if needed and writes a default settings file. The defaults are ramp
    ''' "Accent", not flipped, outline option 1, width 0.4, Quantiles, digits index 2, five classes,
    ''' sequential, a blank field, "Flip Legend" and no exclusion. Errors are only logged.
    ''' </summary>
    Private Sub makeDefault()

        Try
            Dim fsObj As Object
            Dim Flder As Object
            ' The folder is checked and created through the late-bound FileSystemObject COM
            ' object.
            fsObj = CreateObject("Scripting.FileSystemObject")
            Flder = "C:\ctp_data"
            If Not fsObj.FolderExists(Flder) Then
                fsObj.CreateFolder(Flder)
            End If
            fsObj = Nothing
            ' Opening the StreamWriter on this path replaces any existing file. The default ends
            ' at "false" with no placeholder lines, because recallLastClassify stops reading
            ' there.
            Dim writer As New StreamWriter("C:\ctp_data\prev.ctp")

            writer.WriteLine("Accent")
            writer.WriteLine("Not")
            writer.WriteLine("1")
            writer.WriteLine("0.4")
            writer.WriteLine("Quantiles")
            writer.WriteLine("2")
            writer.WriteLine("5")
            writer.WriteLine("Seq")
            writer.WriteLine(" ")
            writer.WriteLine("Flip Legend")
            writer.WriteLine("false")

            writer.Close()
        Catch ex As Exception
            Debug.WriteLine("ERR-makedefault " + ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Writes the dialog state in the order recallLastClassify reads it. Any failure, such as a
    ''' missing folder, is only logged, and the previous file may then be left truncated.
    ''' </summary>
    Private Sub saveCurrent()
        Dim errmsg As String = ""
        Dim red As Integer
        Dim blue As Integer
        Dim green As Integer
        Try

            Dim writer As New StreamWriter("C:\ctp_data\prev.ctp")
            writer.WriteLine(ComboBox3.Text)
            ' A direction line is written only when Button3's tag is one of these two values. The
            ' reader expects exactly one line here.
            If Button3.Tag = "Un-Flip Ramp" Then
                writer.WriteLine("Flipped")
            ElseIf Button3.Tag = "Flip Ramp" Then
                writer.WriteLine("Not")
            End If

            Dim outlineOption As String = "hi"
            If RadioButton1.Checked Then
                outlineOption = "1"
            ElseIf RadioButton2.Checked Then
                outlineOption = "2"
            ElseIf RadioButton4.Checked Then
                outlineOption = "4"
            ElseIf RadioButton8.Checked Then
                outlineOption = "8"
            ElseIf RadioButton3.Checked Then
                outlineOption = "3"
                ' Only the custom outline option saves its swatch color, as three lines after the
                ' option code.
                red = Label16.BackColor.R
                green = Label16.BackColor.G
                blue = Label16.BackColor.B
            End If
            writer.WriteLine(outlineOption)
            If StrComp(outlineOption, "3") = 0 Then
                writer.WriteLine(CStr(red))
                writer.WriteLine(CStr(green))
                writer.WriteLine(CStr(blue))
            End If
            writer.WriteLine(TextBox1.Text)
            writer.WriteLine(ComboBox2.Text)
            writer.WriteLine(ComboBox6.Text)
            writer.WriteLine(ComboBox5.Text)
            ' With neither RadioButton5 nor RadioButton6 checked, "Div" is written.
            If RadioButton5.Checked Then
                writer.WriteLine("Seq")
            ElseIf RadioButton6.Checked Then
                writer.WriteLine("Qual")
            Else
                writer.WriteLine("Div")
            End If

            writer.WriteLine(ComboBox1.Text)
            writer.WriteLine(Button5.Tag)
            ' With an exclusion, its clause and the button color's RGB values are written.
            ' Otherwise "false" and three placeholder lines are written, so the file has the same
            ' number of lines either way.
            If CheckBox1.Checked Then
                writer.WriteLine(TextBox2.Text)
                writer.WriteLine(CStr(Button7.BackColor.R))
                writer.WriteLine(CStr(Button7.BackColor.G))
                writer.WriteLine(CStr(Button7.BackColor.B))
            Else
                writer.WriteLine("false")
                writer.WriteLine("none")
                writer.WriteLine("none")
                writer.WriteLine("none")


            End If
            writer.Close()
        Catch ex As Exception
            errmsg = ex.Message
            Debug.WriteLine("ERR_saveCurrent" & errmsg)
        End Try
    End Sub
    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        Try
            ' Checking this option sets the outline width to "0.0" and resets the swatch's
            ' background to its default. Unchecking it, which happens whenever another outline
            ' option is chosen, sets the width back to "0.4".
            If RadioButton4.Checked Then
                TextBox1.Text = "0.0"
                Label16.BackColor = Nothing
            Else
                TextBox1.Text = "0.4"
            End If
        Catch ex As Exception
            Debug.WriteLine("ERR-radio4 " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Opens a web page in the default browser. A failure to start it is only logged.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Try
            Process.Start("http://www.colorbrewer.org")
        Catch ex As Exception
            Debug.WriteLine("ERR-link2 " + ex.Message)
        End Try
    End Sub
End Class
