Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.esriSystem
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.DataSourcesFile
Imports ESRI.ArcGIS.DataSourcesRaster
Imports ESRI.ArcGIS.Carto
Public Class AddValuesfrm

    ''' <summary>
    ''' Stores the main ColorTool form, which supplies the fields and values and receives the chosen
    ''' count, and the hosting ArcGIS application.
    ''' </summary>
    Public Sub New(ByRef ColorTl As frmColorTool, ByRef app As ESRI.ArcGIS.Framework.IApplication)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        ColorTool = ColorTl
        m_app = app
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Dim ColorTool As frmColorTool
    Dim m_app As ESRI.ArcGIS.Framework.IApplication

    ''' <summary>
    ''' Original positions of the rows still in ListBox3, in the same order, followed by one extra
    ''' entry larger than any position; Button3_Click relies on that last entry to find an insert
    ''' point even for the largest position.
    ''' </summary>
    Dim Open As Array = New Array
    ''' <summary>
    ''' Original positions of the chosen values, parallel to ListBox1 and ListBox2; moves, removals
    ''' and reorders must change it at the same index.
    ''' </summary>
    Dim Used As Array = New Array
    ''' <summary>
    ''' True until the first Load finishes, so later showings of the same instance keep their lists
    ''' instead of rebuilding them.
    ''' </summary>
    Dim create As Boolean = True

    Friend Sub getfields()

        Try
            ComboBox1.Items.Clear()
            For i = 0 To ColorTool.ComboBox1.Items.Count - 1
                ComboBox1.Items.Add(ColorTool.ComboBox1.Items.Item(i))
            Next
            ' Mirrors the main form's selection; because the indexes then match,
            ' ComboBox1_SelectedIndexChanged leaves the lists alone.
            ComboBox1.SelectedIndex = ColorTool.ComboBox1.SelectedIndex
        Catch ex As Exception
            Debug.WriteLine("ERR-AV_getfields " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the available values and sets Open to 0..n-1 plus the extra entry n. Used is emptied,
    ''' as its positions belong to the old list; every caller then clears or refills the chosen lists.
    ''' </summary>
    Friend Sub getlist()

        Try
            Open = New ESRI.ArcGIS.esriSystem.Array
            Used = New ESRI.ArcGIS.esriSystem.Array
            ListBox3.Items.Clear()
            Dim temp As Array
            temp = ColorTool.GetTableValues()
            For i = 0 To temp.Count - 1
                ListBox3.Items.Add(temp.Element(i))
                Open.Add(i)
            Next
            ' Example: four values give Open 0,1,2,3 followed by the extra entry 4.
            Open.Add(Open.Element(Open.Count - 1) + 1)
        Catch ex As Exception
            Debug.WriteLine("ERR-AV_getlist " & ex.Message)
        End Try

    End Sub

    Private Sub ListBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox2.SelectedIndexChanged
        Try
            If ListBox2.SelectedItem = Nothing Then Button3.Enabled = False Else Button3.Enabled = True
            ' The item count sets the final state; Button3_Click itself checks for a selected row
            ' before removing anything.
            Button3.Enabled = ListBox2.Items.Count > 0
            Button7.Enabled = ListBox2.Items.Count > 0
        Catch ex As Exception
            Debug.WriteLine("ERR-AV_list2 " & ex.Message)
        End Try
    End Sub

    Private Sub ListBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox3.SelectedIndexChanged
        Try
            If ListBox3.SelectedItem = Nothing Then Button1.Enabled = False Else Button1.Enabled = True
            ' Adding stays enabled while any value is available; addValues only moves selected
            ' rows, so with none selected it adds nothing.
            Button1.Enabled = ListBox3.Items.Count > 0
            Button2.Enabled = ListBox3.Items.Count > 0
        Catch ex As Exception
            Debug.WriteLine("ERR-AV_list3 " & ex.Message)
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            addValues()
            UpdateRichTextBox()
            ' After the move ListBox3 may be empty, so both add buttons turn off.
            If ListBox3.Items.Count <= 0 Then
                Button2.Enabled = False
                Button1.Enabled = False
            Else : Button2.Enabled = True : Button1.Enabled = True
            End If
        Catch ex As Exception
            Debug.WriteLine("ERR-AV_button1 " & ex.Message)
        End Try
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Button2.Enabled = False
        Button1.Enabled = False
        Try
            For i = 0 To ListBox3.Items.Count - 1
                ListBox3.SetSelected(i, True)
            Next
            ' Selecting scrolled the list to its end; back at the top, removing its rows leaves
            ' no top row past them, which Mono would paint and throw on.
            ListBox3.TopIndex = 0
            addValues()
            UpdateRichTextBox()
        Catch ex As Exception
            Debug.WriteLine("ERR-AV_button2 " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the selected chosen value to ListBox3 at the place its original position gives among
    ''' the remaining values.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Try
            Button2.Enabled = True
            Button1.Enabled = True
            If ListBox2.Items.Count > 0 And Not (ListBox2.SelectedItem Is Nothing) Then
                Dim index1 As Integer = ListBox2.SelectedIndex
                Dim strtemp As String = ListBox1.Items(index1)
                ListBox1.Items.RemoveAt(index1)
                ListBox2.Items.RemoveAt(index1)
                Label4.Text = ListBox1.Items.Count
                ' Finds the first available entry with a larger original position and inserts
                ' before it. Example: with Open 0,2,4, a value at position 1 stops at i = 1 and
                ' lands between positions 0 and 2; position 3 stops at the extra entry 4 and lands
                ' at the end.
                For i = 0 To Open.Count - 1
                    If Used.Element(index1) < Open.Element(i) Then
                        ListBox3.Items.Insert(i, strtemp)
                        Open.Insert(i, Used.Element(index1))
                        Used.Remove(index1)
                        Exit For
                    End If
                Next
                ' Keeps the selection on the same row, which now holds the next value; when the
                ' last row was removed, that index is past the end and throws, so the new last row
                ' is chosen instead.
                Try
                    ListBox2.SelectedIndex = index1
                Catch ex As Exception
                    ListBox2.SelectedIndex = ListBox2.Items.Count - 1
                End Try
                UpdateRichTextBox()
            End If
        Catch ex As Exception
            Debug.WriteLine("ERR-AV_button3 " & ex.Message)
        End Try
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        writeToFile()
        ' Hands the number of chosen values to the main form.
        ColorTool.ComboBox5.Text = ListBox1.Items.Count
        ' Ends the modal showing; the instance and its lists survive for the next showing. A plain
        ' Hide leaves the main form disabled under Mono, which re-enables it only on FormClosed.
        Me.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Discards this showing's edits: rebuilds the available values and replays the last saved
    ''' file, so the lists match what OK last wrote.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Me.DialogResult = DialogResult.Cancel
        getlist()
        RecallFromFile()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Try
            Dim index1 As Integer = ListBox2.SelectedIndex
            ' Row 0 cannot move up, and -1 (no selection) fails the same test.
            If index1 > 0 Then
                Dim temp, temp2 As String
                temp = ListBox1.Items.Item(index1)
                temp2 = ListBox2.Items.Item(index1)
                ListBox1.Items.RemoveAt(index1)
                ListBox2.Items.RemoveAt(index1)
                ListBox1.Items.Insert(index1 - 1, temp)
                ListBox2.Items.Insert(index1 - 1, temp2)
                ListBox2.SelectedIndex = index1 - 1
                ' Inserting the copy above the row pushes the original down to index1 + 1, where
                ' it is removed. Example: Used 5,7 with index1 = 1 becomes 5,7,7 and then 7,5.
                Used.Insert(index1 - 1, Used.Element(index1))
                Used.Remove(index1 + 1)
                UpdateRichTextBox()
            End If
        Catch ex As Exception
            Debug.WriteLine("ERR-AV_button5 " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected chosen row one place down in both lists and in Used.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Try
            Dim index1 As Integer = ListBox2.SelectedIndex
            If index1 < ListBox1.Items.Count - 1 Then
                Dim temp, temp2 As String
                temp = ListBox1.Items.Item(index1)
                temp2 = ListBox2.Items.Item(index1)
                ListBox1.Items.RemoveAt(index1)
                ListBox2.Items.RemoveAt(index1)
                ListBox1.Items.Insert(index1 + 1, temp)
                ListBox2.Items.Insert(index1 + 1, temp2)
                ListBox2.SelectedIndex = index1 + 1
                ' Inserting at index1 + 2 puts the copy after the following row before the
                ' original at index1 is removed. Example: Used 1,3,0 with index1 = 0 becomes
                ' 1,3,1,0 and then 3,1,0.
                Used.Insert(index1 + 2, Used.Element(index1))
                Used.Remove(index1)
                UpdateRichTextBox()
            End If
        Catch ex As Exception
            Debug.WriteLine("ERR-AV_button6 " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Empties the chosen lists and, only when there was something to clear, rebuilds the available
    ''' values so Open again covers every value.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Try
            Button1.Enabled = True
            Button2.Enabled = True
            Button3.Enabled = False
            If ListBox2.Items.Count > 0 Then
                ListBox1.Items.Clear()
                ListBox2.Items.Clear()
                Label4.Text = ListBox1.Items.Count
                Used = New ESRI.ArcGIS.esriSystem.Array
                getlist()
            End If
            UpdateRichTextBox()
        Catch ex As Exception
            Debug.WriteLine("ERR-AV_button7 " & ex.Message)
        End Try
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Try
            If ListBox2.SelectedItem Is Nothing Then MsgBox("Please select an entry to edit.") : Exit Sub
            Dim new_text As String = InputBox("New text to display:", "Edit", ListBox2.Items.Item(ListBox2.SelectedIndex))
            ' InputBox returns an empty string on Cancel, so an empty answer keeps the old name.
            If new_text.Length > 0 Then ListBox2.Items.Item(ListBox2.SelectedIndex) = new_text
        Catch ex As Exception
            Debug.WriteLine("ERR-AV_button9 " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Edits names one after another: each accepted name moves the selection down and opens the
    ''' next prompt.
    ''' </summary>
    Private Sub ListBox2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox2.DoubleClick

        Try
            If ListBox2.SelectedItem Is Nothing Then MsgBox("Please select an entry to edit.") : Exit Sub
            Dim new_text As String = InputBox("New text to display:", "Edit", ListBox2.Items.Item(ListBox2.SelectedIndex))
            If new_text.Length > 0 Then
                ListBox2.Items.Item(ListBox2.SelectedIndex) = new_text
                Try
                    ' Past the last row, setting SelectedIndex throws and the empty Catch ends the
                    ' chain; Cancel or an empty answer ends it as well.
                    ListBox2.SelectedIndex += 1
                    ListBox2_DoubleClick(sender, e)
                Catch : End Try
            End If
        Catch ex As Exception
            Debug.WriteLine("ERR-AV_list2 " & ex.Message)
        End Try
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        Try
            ' Clears the selection in the list of available values.
            ListBox3.SelectedItem = Nothing
        Catch ex As Exception
            Debug.WriteLine("ERR-AV_button10 " & ex.Message)
        End Try
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Try
            ' The guard skips the echo when getfields sets the same index as the main form. A real
            ' change pushes the field to the main form and drops the chosen values, whose
            ' positions belonged to the old value list.
            If ColorTool.ComboBox1.SelectedIndex <> ComboBox1.SelectedIndex Then
                ColorTool.ComboBox1.SelectedIndex = ComboBox1.SelectedIndex
                getlist()
                ListBox1.Items.Clear()
                ListBox2.Items.Clear()
                RichTextBox1.Clear()
            End If
        Catch ex As Exception
            Debug.WriteLine("ERR-AV_combo1 " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected rows of ListBox3 into the chosen lists in selection order, records their
    ''' original positions in Used, then takes those positions out of Open. When description is
    ''' given, its n-th element becomes the display name of the n-th selected row, so it needs at
    ''' least as many elements as there are selected rows.
    ''' </summary>
    Friend Sub addValues(Optional ByVal description As Array = Nothing)
        Try
            Dim temp As New Array
            Dim strtemp As String
            Dim index As System.Collections.ICollection = ListBox3.SelectedIndices
            Dim myEnumerator As System.Collections.IEnumerator = index.GetEnumerator
            Dim description_index As Integer
            myEnumerator.Reset()
            'add selected values to wich values are going to be remove to the LEFT-tempList
            While myEnumerator.MoveNext()
                strtemp = ListBox3.Items.Item(myEnumerator.Current)
                ListBox1.Items.Add(strtemp)
                If description Is Nothing Then
                    ListBox2.Items.Add(strtemp)
                Else
                    ListBox2.Items.Add(description.Element(description_index))
                End If
                temp.Add(strtemp)
                ' IndexOf looks the row up by its text, so when texts repeat, the first match
                ' supplies the position.
                Used.Add(Open.Element(ListBox3.Items.IndexOf(strtemp)))
                description_index += 1
            End While
            'Remove Values from LEFT-templist
            For i = 0 To temp.Count - 1
                ListBox3.Items.Remove(temp.Element(i))
                ' ListBox3 has already lost the row, so j starts at the last real entry and never
                ' reaches Open's extra entry. Used is read from its end backwards, yet each
                ' position just added is removed once. Example: values A,B,C,D with B and D
                ' selected give Used 1,3 and leave Open 0,2,4.
                For j = ListBox3.Items.Count To 0 Step -1
                    If Open.Element(j) = Used.Element(Used.Count - 1 - i) Then
                        Open.Remove(j)
                        Exit For
                    End If
                Next
            Next
        Catch ex As Exception
            Debug.WriteLine("ERR-AV_AddValues " & ex.Message)
        End Try

        ' Runs after the Try, so the count shown is refreshed even when a step above failed.
        Label4.Text = ListBox2.Items.Count
        ListBox3.SelectedItem = Nothing
    End Sub

    ''' <summary>
    ''' Single-value form of addValues used when replaying the file: appends the value with the
    ''' given display name and drops its position from Open.
    ''' </summary>
    Private Sub addvalue(ByVal value As String, ByVal name As String)
        Try
            Used.Add(Open.Element(ListBox3.Items.IndexOf(value)))

            ListBox1.Items.Add(value)
            ListBox2.Items.Add(name)
            ListBox3.Items.Remove(value)
            ' Same search as in addValues: j starts at ListBox3's new count, which is the index of
            ' the last real entry in Open.
            For j = ListBox3.Items.Count To 0 Step -1
                If Open.Element(j) = Used.Element(Used.Count - 1) Then
                    Open.Remove(j)
                    Exit For
                End If
            Next

        Catch ex As Exception
            Debug.WriteLine("ERR-AV_addvalue: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the chosen rows as line pairs, value first and display name second; RecallFromFile
    ''' reads the same layout.
    ''' </summary>
    Friend Sub writeToFile()
        Try

            Dim fso, path
            fso = CreateObject("Scripting.FileSystemObject")
            path = "C:\ctp_data"
            If Not fso.FolderExists(path) Then
                fso.CreateFolder(path)
            End If
            fso = Nothing
            ' This StreamWriter constructor replaces any earlier file; failures are only written
            ' to debug output.
            Dim objWriter As New System.IO.StreamWriter("C:\ctp_data\unique.ctp")
            'The code that writes the values and names to the unique.ctp file
            For i = 0 To ListBox1.Items.Count - 1
                objWriter.WriteLine(ListBox1.Items(i))
                objWriter.WriteLine(ListBox2.Items(i))
            Next i
            objWriter.Close()
        Catch ex As Exception
            Debug.WriteLine("ERR-AV_WriteToFile " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Replaces the chosen lists with the pairs saved by writeToFile, moving each saved value out
    ''' of the available list. It needs a fresh getlist first, as Load and Button8_Click provide.
    ''' </summary>
    Private Sub RecallFromFile()
        ListBox1.Items.Clear()
        ListBox2.Items.Clear()
        RichTextBox1.Clear()
        Try
            Dim temp1 As New Array
            Dim temp2 As New Array
            Dim input As String = "hi"
            Dim objReader As New System.IO.StreamReader("C:\ctp_data\unique.ctp")
            While 1 > 0
                input = objReader.ReadLine
                ' At end of file ReadLine returns Nothing, which compares equal to an empty
                ' string, so reading stops there or at the first empty value line.
                If input = "" Then Exit While
                temp1.Add(input)
                input = objReader.ReadLine
                temp2.Add(input)
            End While
            objReader.Close()
            For i = 0 To (temp1.Count - 1)
                ' Pairs are replayed in saved order, so the chosen order and names come back as
                ' written.
                addvalue(temp1.Element(i), temp2.Element(i))
            Next
            UpdateRichTextBox()
        Catch ex As Exception
            ' When the file cannot be opened, for example before anything was saved, the main
            ' form's loadPrevious runs instead.
            ColorTool.loadPrevious()
            Debug.WriteLine("ERR-AV_recall from file (handled) " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Adds one value to the current ListBox3 selection; False means the text is not in the list,
    ''' since SetSelected rejects index -1.
    ''' </summary>
    Friend Function selectThisValue(ByVal myvalue As String) As Boolean
        Try
            ListBox3.SetSelected(ListBox3.Items.IndexOf(myvalue), True)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Mirrors the chosen values, one per line, into RichTextBox1, which scrolls together with
    ''' ListBox2 through objScrollSync.
    ''' </summary>
    Friend Sub UpdateRichTextBox()
        Try
            RichTextBox1.Text = ""
            For i = 0 To ListBox1.Items.Count - 1
                RichTextBox1.Text += ListBox1.Items.Item(i) + vbNewLine
            Next
        Catch ex As Exception
            Debug.WriteLine("ERR-AV_updaterichtextbox " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Debug dump of an array, running over as many elements as Open has.
    ''' </summary>
    Private Sub displaycontents(ByVal Current As Array)
        Try
            For i = 0 To Open.Count - 1
                Debug.WriteLine(Current.Element(i))
            Next
        Catch ex As Exception
            Debug.WriteLine(ex.Message & " ERR-AV_displaycontents(1)")
        End Try
    End Sub

    ''' <summary>
    ''' Debug dump of two arrays side by side, for as many rows as the longer one has.
    ''' </summary>
    Private Sub displaycontents(ByVal leftside As Array, ByVal rightside As Array)
        Try
            Dim count As Integer
            count = leftside.Count
            If rightside.Count > count Then count = rightside.Count
            For i = 0 To count - 1
                Debug.WriteLine(leftside.Element(i) & " l-r " & rightside.Element(i))
            Next
        Catch ex As Exception
            Debug.WriteLine(ex.Message & " ERR-AV_displaycontents(2)")
        End Try
    End Sub

    Private Sub AddValues_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Runs only on the first Load. The order matters, since RecallFromFile needs the values
        ' and Open that getlist builds.
        If create Then
            Try
                getfields()
                getlist()
                RecallFromFile()
                ' Keeps the value text and the display names scrolling together horizontally.
                objScrollSync.ScrollBarToSync = System.Windows.Forms.ScrollBars.Horizontal
                objScrollSync.AddControl(Me.RichTextBox1)
                objScrollSync.AddControl(Me.ListBox2)
            Catch ex As Exception
                Debug.WriteLine("ERR-addValuesLoad " & ex.Message)
            End Try
            create = False
        End If

    End Sub
    ''' <summary>
    ''' Registered with RichTextBox1 and ListBox2 once, during the first Load.
    ''' </summary>
    Private objScrollSync As New clsRTFScrollSync

End Class
