' Sets up a color classification form over the layers of an ArcMap document: on load it checks
' that the document has layers, fills the layer list, the method, precision, operator and color
' scheme boxes, then restores earlier choices while setup is True. Layer names are made unique by
' appending spaces, so the flat list can be matched by name, and RevertNames strips those spaces
' again. GetMyFrame turns the flat list position back into a map and layer index, which GetFields
' uses to refill the field boxes for the chosen layer. Color schemes are parsed once into parallel
' arrays, and addcolors filters them by ramp type.
Imports ESRI.ArcGIS.esriSystem
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.Geometry
Partial Public Class frmColorTool
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Host application. Every method that reaches the map document goes through it, so it must be
    ''' set through ApplicationHook before the form loads.
    ''' </summary>
    Private m_app As IApplication
    ''' <summary>
    ''' colornames, colortypes and colornum are parallel arrays filled by getColors: scheme name,
    ''' ramp type ("qual", "div" or "seq") and color count at the same index.
    ''' </summary>
    Private colornames As String()
    Private colortypes As String()
    Private colornum As Integer()
    ''' <summary>
    ''' Number of entries getColors actually stored; addcolors reads only indexes below it.
    ''' </summary>
    Private numcolors As Integer
    ''' <summary>
    ''' One entry per non-blob field, in the same order as ComboBox7, holding the field type as text
    ''' from Str, which puts a leading space before non-negative numbers.
    ''' </summary>
    Private fieldtype As ESRI.ArcGIS.esriSystem.Array
    ''' <summary>
    ''' True only while Load runs its population sequence.
    ''' </summary>
    Friend setup As Boolean
    ''' <summary>
    ''' Created on first use in GetFields when Unique Values is the chosen method, then reused.
    ''' </summary>
    Private myvalfrm As AddValuesfrm

    ''' <summary>
    ''' ANSI user32 entry; GetFields passes it the values form handle and the ArcMap window handle
    ''' as the new value.
    ''' </summary>
    Public Declare Ansi Function SetWindowLong Lib "user32" Alias "SetWindowLongA" (ByVal hwnd As Integer, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer

    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents Button10 As System.Windows.Forms.Button

    ''' <summary>
    ''' Order matters: classifySetup must fill ComboBox2 before anything tests its index for Unique
    ''' Values, and getColors must run before any addcolors call, since numcolors is zero until
    ''' then.
    ''' </summary>
    Private Sub frmColorTool_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            If CheckLayers() Then
                ComboBox8.Items.Clear()
                ' The blank first entry gives the operator box a no-operator choice at index 0.
                ComboBox8.Items.Add("")
                ComboBox8.Items.Add("<")
                ComboBox8.Items.Add("<=")
                ComboBox8.Items.Add("=")
                ComboBox8.Items.Add(">=")
                ComboBox8.Items.Add(">")
                ComboBox8.Items.Add("<>")
                setup = True
                LayerBoxSetup()
                classifySetup()
                precsetup()
                getColors()
                loadPrevious()
                showpink()
                setup = False
            Else
                ' CheckLayers also returns False when it throws, so a document error closes the
                ' form too.
                Me.Close()
            End If
        Catch ex As Exception
            Debug.WriteLine("ERR-BodyOnload" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Get ignores its argument and returns the stored application; Set stores the index argument
    ''' pApp and ignores the assigned value, so the hook is set as frm(app) = anything.
    ''' </summary>
    Default Public Property ApplicationHook(ByVal pApp As IApplication) As Object
        Get
            Return m_app
        End Get
        Set(ByVal value As Object)
            m_app = pApp
        End Set
    End Property

    Private Sub frmColorTool_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        Try
            ' Not finalized here: under Mono, Finalize destroys the window before the close has
            ' hidden it, and the close then never ends.
        Catch ex As Exception
            Debug.WriteLine("ERR-ColorTool_Closed " & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Sums top-level layer counts over all maps, e.g. maps with 0 and 3 layers give 3 and True.
    ''' With none it runs Add Data once and checks again with first = False, so the dialog opens at
    ''' most once; an exception returns False, the function's default.
    ''' </summary>
    Private Function CheckLayers(Optional ByVal first As Boolean = True) As Boolean
        Try
            Dim pMxDoc As ESRI.ArcGIS.ArcMapUI.IMxDocument
            Dim pMap As IMap
            pMxDoc = m_app.Document
            Dim count As Integer = 0
            Dim i As Integer
            For i = 0 To pMxDoc.Maps.Count - 1
                pMap = pMxDoc.Maps.Item(i)
                count += pMap.LayerCount
            Next
            If count = 0 And first = True Then
                AddLayerChooseBox()
                CheckLayers = CheckLayers(False)
                Exit Function
            ElseIf count = 0 Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Debug.WriteLine("ERR-CheckLayers " + ex.Message)
        End Try
    End Function


    ''' <summary>
    ''' Looks up the Add Data command by its UID in the command bars and executes it. The return
    ''' value is never assigned, so it is always False; if Find returns Nothing, Execute throws and
    ''' the Catch logs it.
    ''' </summary>
    Private Function AddLayerChooseBox() As Boolean
        Try
            Dim pUID As UID
            pUID = New UIDClass
            pUID.Value = "esriCore.AddDataCommand"
            Dim pItem As ICommandItem
            pItem = m_app.Document.CommandBars.Find(pUID, False, False)
            pItem.Execute()
        Catch ex As Exception
            Debug.WriteLine("ERR-AddLayerChooseBox " + ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Lists every top-level layer of every map in map order, so a list index is a running count of
    ''' layers across maps, which GetMyFrame inverts.
    ''' </summary>
    Public Sub LayerBoxSetup()
        Try
            Dim pMxDoc As IMxDocument
            pMxDoc = m_app.Document
            Dim pMap As IMap
            Dim pLayer As ILayer
            Dim i, j As Integer
            ListBox1.Items.Clear()
            ' Runs before the list is filled so every entry is unique, which lets
            ' GetSelectedLayers select a layer by setting ListBox1.Text to its name.
            CheckDuplicateNames(pMxDoc)


            For i = 0 To pMxDoc.Maps.Count - 1
                For j = 0 To pMxDoc.Maps.Item(i).LayerCount - 1
                    pLayer = pMxDoc.Maps.Item(i).Layer(j)
                    ListBox1.Items.Add(pLayer.Name)
                Next
            Next
            GetSelectedLayers(pMxDoc)
        Catch ex As Exception
            Debug.WriteLine("ERR-LayerBoxSetup " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Compares each layer with every later layer in its own map (start j + 1) and every layer of
    ''' other maps (start 0), appending a space to the second one on a match. Three layers named
    ''' "Roads" in one map end as "Roads", "Roads " and "Roads  ", because the second comparison
    ''' round sees the first added space.
    ''' </summary>
    Private Sub CheckDuplicateNames(ByVal pMxDoc As IMxDocument)
        Dim jstart As Integer = 1
        Dim i As Integer = 0
        Dim k As Integer = 0
        Dim j As Integer
        Try
            For i = 0 To pMxDoc.Maps.Count - 1
                For j = 0 To pMxDoc.Maps.Item(i).LayerCount - 1
                    For k = 0 To pMxDoc.Maps.Count - 1
                        If k = i Then
                            jstart = (j + 1)
                        Else
                            jstart = 0
                        End If

                        ' jstart serves as the loop variable, so the start value chosen just above
                        ' decides which layers of map k are compared.
                        For jstart = jstart To pMxDoc.Maps.Item(k).LayerCount - 1
                            If pMxDoc.Maps.Item(i).Layer(j).Name = pMxDoc.Maps.Item(k).Layer(jstart).Name Then
                                pMxDoc.Maps.Item(k).Layer(jstart).Name = (pMxDoc.Maps.Item(k).Layer(jstart).Name + " ")

                            End If
                        Next
                    Next
                Next
            Next
        Catch ex As Exception
            Debug.WriteLine("ERR-CheckDuplicate Names " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the table of contents selection: several items arrive as an ISet, one layer as an
    ''' ILayer, and anything else selects the first list entry. Only the first selected layer is
    ''' used, and setting ListBox1.Text to its name selects the matching unique entry.
    ''' </summary>
    Private Sub GetSelectedLayers(ByVal pmxdoc As IMxDocument)
        Try
            Dim pContentsView As IContentsView
            pContentsView = pmxdoc.CurrentContentsView

            Dim pObject As Object
            pObject = pContentsView.SelectedItem

            Dim pLayer As ILayer
            Dim pSelectedLayers As IArray
            pSelectedLayers = New ESRI.ArcGIS.esriSystem.ArrayClass

            If TypeOf pObject Is ISet Then
                Dim pSet As ISet
                pSet = CType(pObject, ISet)
                pSet.Reset()

                Dim j As Integer = 0
                ' The loop makes Count + 1 calls to Next; the Nothing check keeps empty results
                ' out of the array.
                For j = 0 To pSet.Count
                    pLayer = pSet.Next
                    If Not pLayer Is Nothing Then
                        pSelectedLayers.Add(pLayer)
                    End If
                Next
            ElseIf TypeOf pObject Is ILayer Then
                pLayer = pObject
                pSelectedLayers.Add(pLayer)
            Else
                pSelectedLayers = Nothing
                ListBox1.SelectedIndex = 0
                Exit Sub
            End If


            If Not pSelectedLayers Is Nothing Then
                pLayer = pSelectedLayers.Element(0)
                ListBox1.Text = pLayer.Name
            End If
        Catch ex As Exception
            Debug.WriteLine("ERR-GetSelectedLayers " & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Strips every trailing space from each top-level layer name, undoing CheckDuplicateNames. Mid
    ''' needs a start of at least 1, so an empty name, or one made only of spaces, throws and lands
    ''' in the Catch, leaving later layers unchanged. UpdateContents and Activate sit outside the
    ''' Try, so they run either way.
    ''' </summary>
    Private Sub RevertNames()
        Dim pMxDoc As IMxDocument = m_app.Document
        Try
            Dim i, j As Integer
            Dim lName As String
            For i = 0 To pMxDoc.Maps.Count - 1
                For j = 0 To pMxDoc.Maps.Item(i).LayerCount - 1
                    lName = pMxDoc.Maps.Item(i).Layer(j).Name
                    While Mid(lName, lName.Length, 1) = " "
                        lName = Mid(lName, 1, lName.Length - 1)
                    End While
                    pMxDoc.Maps.Item(i).Layer(j).Name = lName
                Next

            Next
        Catch ex As Exception
            MsgBox("Name Revert Unsuccessful, your layer names may be different." & vbCrLf & ex.Message)
            Debug.WriteLine("ERR-RevertNames " & ex.Message)
        End Try
        pMxDoc.UpdateContents()
        Me.Activate()
    End Sub

    ''' <summary>
    ''' Walks the maps, subtracting each one's layer count from the list index. Counts 2, 0, 3 and
    ''' index 3: n becomes 1 at map 1, map 1 is skipped as empty, and the walk stops at map 2,
    ''' giving frame 2, item 1. With no selection (index -1) item comes back -1, and GetFields
    ''' checks the selection before using it.
    ''' </summary>
    Private Sub GetMyFrame(ByRef frame As Integer, ByRef item As Integer)
        Dim j As Integer
        Dim pMxDoc As IMxDocument = m_app.Document
        Dim i, n As Integer
        n = ListBox1.SelectedIndex
        i = 0
        Try
            While n > 0
                j = pMxDoc.Maps(i).LayerCount
                If n > j And j > 0 Then
                    n = n - j
                    i = i + 1
                ElseIf n = j Then
                    n = 0
                    i = i + 1
                    Exit While
                ElseIf j = 0 Then
                    i = i + 1
                Else
                    Exit While
                End If
            End While
            ' A frame without layers has no list entry, so the entry is in the next frame with
            ' layers.
            While pMxDoc.Maps(i).LayerCount = 0
                i = i + 1
            End While
            frame = i
            item = n
        Catch ex As Exception
            Debug.WriteLine("ERR-GetMyFrame " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the field boxes for the selected layer, keeping the previous field when it still
    ''' exists. When the field box is empty a placeholder stands in, and the first field is chosen
    ''' unless some field has that exact name.
    ''' </summary>
    Private Sub GetFields()
        Try
            Dim pMxDoc As IMxDocument
            pMxDoc = m_app.Document
            Dim frame, item As Integer
            GetMyFrame(frame, item)
            Dim map As IMap
            map = pMxDoc.Maps(frame)

            Dim layerSelected As Boolean = False
            Dim index As Integer
            For index = 0 To ListBox1.Items.Count - 1
                If ListBox1.GetSelected(index) Then layerSelected = True
            Next

            If layerSelected = False Then
                ComboBox1.Items.Clear()
                ComboBox7.Items.Clear()
                Button1.Enabled = False
                Button10.Enabled = False
                Exit Sub
            End If

            Dim previousField As String = "changabletext"
            If (ComboBox1.Text.Length > 0) Then
                previousField = ComboBox1.Text
            End If

            Button1.Enabled = True
            Button10.Enabled = True

            ComboBox1.Items.Clear()
            ComboBox7.Items.Clear()
            ' Cleared together with ComboBox7 so its positions keep matching that box.
            fieldtype.RemoveAll()

            ' A layer that does not convert to ITableFields throws at this call; the Catch below
            ' logs it, leaving the field boxes empty.
            addLayerFields(map.Layer(item))

            If ComboBox1.Items.Count > 0 Then
                ComboBox1.Text = previousField
                ' Setting Text and reading it back tests whether the old field is still listed; if
                ' not, the first field is chosen and the box turns pink, otherwise white.
                If ComboBox1.Text <> previousField Then
                    ComboBox1.SelectedIndex = 0
                    ComboBox1.BackColor = Color.Pink
                Else
                    ComboBox1.BackColor = Color.White
                End If
                showpink()
            Else
                Button1.Enabled = False
                Button10.Enabled = False
            End If
        Catch ex As Exception
            Debug.WriteLine("ERR-GetFields part1 " + ex.Message)
        End Try
        ' Kept in a separate Try so a failure with the values form does not undo the field list
        ' built above.
        Try
            If ComboBox2.SelectedIndex = 3 Then
                If myvalfrm Is Nothing Then
                    myvalfrm = New AddValuesfrm(Me, m_app)
                    SetWindowLong(myvalfrm.Handle.ToInt32(), -8, m_app.hWnd)
                End If
                Me.myvalfrm.ComboBox1.Items.Clear()
                Me.myvalfrm.ListBox1.Items.Clear()
                Me.myvalfrm.ListBox2.Items.Clear()
                Dim i As Integer
                For i = 0 To Me.ComboBox1.Items.Count - 1
                    Me.myvalfrm.ComboBox1.Items.Add(Me.ComboBox1.Items.Item(i))
                Next
                Me.myvalfrm.ComboBox1.SelectedIndex = Me.ComboBox1.SelectedIndex
            End If
        Catch ex As Exception
            Debug.WriteLine("(handled)AddValuesFrm DNE3 " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' ComboBox1 gets classification fields: for Unique Values (index above 2) all but blob and
    ''' geometry, otherwise dates are excluded too. ComboBox7 and fieldtype get every non-blob
    ''' field. Fields OID, Shape, Name and Created under Quantiles give ComboBox1 OID and Name, and
    ''' ComboBox7 all four.
    ''' </summary>
    Public Sub addLayerFields(ByVal pTableFields As ITableFields)
        Try
            Dim iField As Integer
            For iField = 0 To pTableFields.FieldCount - 1
                If ComboBox2.SelectedIndex > 2 Then
                    If (pTableFields.Field(iField).Type <> esriFieldType.esriFieldTypeBlob) And _
                        (pTableFields.Field(iField).Type <> esriFieldType.esriFieldTypeGeometry) Then
                        ComboBox1.Items.Add(pTableFields.Field(iField).Name)
                    End If
                ElseIf (pTableFields.Field(iField).Type <> esriFieldType.esriFieldTypeBlob) And _
                  (pTableFields.Field(iField).Type <> esriFieldType.esriFieldTypeGeometry) And _
                  (pTableFields.Field(iField).Type <> esriFieldType.esriFieldTypeDate) Then
                    ComboBox1.Items.Add(pTableFields.Field(iField).Name)
                End If
                If pTableFields.Field(iField).Type <> esriFieldType.esriFieldTypeBlob Then
                    ComboBox7.Items.Add(pTableFields.Field(iField).Name)
                    fieldtype.Add(Str(pTableFields.Field(iField).Type))
                End If
            Next
        Catch ex As Exception
            Debug.WriteLine("ERR-addLayerFields " & ex.Message)
            ' Rethrown so GetFields logs the failure and skips restoring the selection.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Index 3 must stay Unique Values, since GetFields and addLayerFields test that index. Items
    ''' are added without clearing, so a second call would duplicate them.
    ''' </summary>
    Public Sub classifySetup()
        Try
            ComboBox2.Items.Add("Quantiles")
            ComboBox2.Items.Add("Equal Interval")
            ComboBox2.Items.Add("Natural Breaks (Jenks)")
            ComboBox2.Items.Add("Unique Values")
        Catch ex As Exception
            Debug.WriteLine("ERR-ClassifySetup " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Fills class counts 3 through num, e.g. num = 9 gives seven entries "3" to "9"; a num below 3
    ''' leaves the box empty.
    ''' </summary>
    Public Sub groupBoxSetup(ByVal num As Integer)
        Try
            ComboBox5.Items.Clear()
            Dim count As Integer = 0
            For count = 3 To num
                ComboBox5.Items.Add(count.ToString)
            Next
        Catch ex As Exception
            Debug.WriteLine("ERR-groupBoxSetup " & ex.Message)
        End Try
    End Sub

    Public Sub precsetup()
        Try
            ComboBox6.Items.Add("0")
            ComboBox6.Items.Add("1")
            ComboBox6.Items.Add("2")
            ComboBox6.Items.Add("3")
            ComboBox6.Items.Add("4")
            ComboBox6.Items.Add("5")
            ComboBox6.Items.Add("6")
            ComboBox6.Items.Add("7")
            ComboBox6.Items.Add("8")
            ComboBox6.Items.Add("9")

            ' Entries are added without clearing; index 2 selects "2" as the default.
            ComboBox6.SelectedIndex = 2
        Catch ex As Exception
            Debug.WriteLine("ERR-precsetup " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Each scheme string is "name,type,count" split on commas, so names must not contain commas.
    ''' "Brown-Green (BrBG),div,10" gives name "Brown-Green (BrBG)", type "div" and count 10, the
    ''' text converted to Integer on assignment. The array holds 36 slots, but only 0 to 34 are
    ''' filled and read.
    ''' </summary>
    Public Sub getColors()
        Dim i As Integer = 0
        Dim schemes(35) As String
        Dim comma As String = ","
        i = 0
        Try
            schemes(0) = "(Accent),qual,8"
            schemes(1) = "Light Blue-Dark Blue (Blues),seq,9"
            schemes(2) = "Brown-Green (BrBG),div,10"
            schemes(3) = "Blue-Green (BuGn),seq,9"
            schemes(4) = "Blue-Purple (BuPu),seq,9"
            schemes(5) = "Various Dark (Dark2),qual,8"
            schemes(6) = "Green-Blue (GnBu),seq,9"
            schemes(7) = "Light Green-Dark Green (Greens),seq,9"
            schemes(8) = "Light Grey-Dark Grey (Greys),seq,9"
            schemes(9) = "Light Orange-Dark Orange (Oranges),seq,9"
            schemes(10) = "Orange-Red (OrRd),seq,9"
            schemes(11) = "Blues-Greens-Reds-Oranges (Paired),qual,10"
            schemes(12) = "(Pastel1),qual,9"
            schemes(13) = "(Pastel2),qual,8"
            schemes(14) = "Pink-Yellow-Green (PiYG),div,10"
            schemes(15) = "Purple-Green (PRGn),div,10"
            schemes(16) = "Purple-Blue (PuBu),seq,9"
            schemes(17) = "Purple-Blue-Green (PuBuGn),seq,9"
            schemes(18) = "Purple-Orange (PuOr),div,10"
            schemes(19) = "Purple-Red (PuRd),seq,9"
            schemes(20) = "Light Purple-Dark Purple (Purples),seq,9"
            schemes(21) = "Red-Blue (RdBu),div,10"
            schemes(22) = "Red-Grey (RdGy),div,10"
            schemes(23) = "Red-Purple (RdPu),seq,9"
            schemes(24) = "Light Red-Dark Red (Reds),seq,9"
            schemes(25) = "Red-Yellow-Blue (RdYlBu),div,10"
            schemes(26) = "Red-Yellow-Green (RdYlGn),div,10"
            schemes(27) = "Dark Variety (Set1),qual,9"
            schemes(28) = "Medium Variety (Set2),qual,8"
            schemes(29) = "Light Variety (Set3),qual,10"
            schemes(30) = "Red-Yellow-Blue (Spectral),div,10"
            schemes(31) = "Yellow-Green (YlGn),seq,9"
            schemes(32) = "Yellow-Green-Blue (YlGnBu),seq,9"
            schemes(33) = "Yellow-Orange-Brown (YlOrBr),seq,9"
            schemes(34) = "Yellow-Orange-Red (YlOrRd),seq,9"
            Dim parts As Object
            For r As Integer = 0 To 34
                parts = Split(schemes(r), comma, -1)
                colornames(i) = parts(0)
                colortypes(i) = parts(1)
                colornum(i) = parts(2)
                i = i + 1
            Next
        Catch ex As Exception
            Debug.WriteLine("ERR-getColors " & ex.Message)
            Me.Close()
        End Try
        ' Set after the Try, so on failure it holds the number of schemes stored before the error
        ' while the form closes.
        numcolors = i
    End Sub

    ''' <summary>
    ''' Rebuilds the scheme box with all schemes or those of one ramp type; an unknown type leaves
    ''' it empty and logs. With "Light Blue-Dark Blue (Blues)" chosen and type "div", the old name
    ''' is no longer listed, so "Brown-Green (BrBG)", the first div scheme, is chosen and the box
    ''' turns pink.
    ''' </summary>
    Public Sub addcolors(ByVal type As String)
        Dim i As Integer = 0
        ' Captured before Clear, which would otherwise lose the current choice.
        Dim temp As String = Me.ComboBox3.Text
        Me.ComboBox3.Items.Clear()
        Try
            Select Case type
                Case "all"
                    For i = 0 To numcolors - 1
                        Me.ComboBox3.Items.Add(colornames(i))
                    Next
                Case "qual"
                    For i = 0 To numcolors - 1
                        If colortypes(i) = "qual" Then
                            Me.ComboBox3.Items.Add(colornames(i))
                        End If
                    Next
                Case "div"
                    For i = 0 To numcolors - 1
                        If colortypes(i) = "div" Then
                            Me.ComboBox3.Items.Add(colornames(i))
                        End If
                    Next
                Case "seq"
                    For i = 0 To numcolors - 1
                        If colortypes(i) = "seq" Then
                            Me.ComboBox3.Items.Add(colornames(i))
                        End If
                    Next
                Case Else
                    Debug.WriteLine("Ramp Type selection Error")
            End Select
            If Me.ComboBox3.Items.Count <> 0 Then
                Me.ComboBox3.Text = temp
                If (Me.ComboBox3.Text <> temp) Then
                    Me.ComboBox3.SelectedIndex = 0
                    Me.ComboBox3.BackColor = Color.Pink
                End If
            End If
            showpink()
        Catch ex As Exception
            Debug.WriteLine("ERR-addColors " & ex.Message)
        End Try

    End Sub

End Class
