' Holds event handlers for the options part of the ColorTool form: building an exclusion
' expression, choosing a colour scheme family, picking a background colour and opening help. The
' exclusion builder joins field, operator and value into TextBox2 and adds each later clause with
' OR. It quotes the value only when the chosen field is a string field. The scheme radio buttons
' each pass a scheme code to addcolors, and the background choices all write to Label16's
' BackColor.
Imports ESRI.ArcGIS.Geodatabase
Partial Public Class frmColorTool
    Inherits System.Windows.Forms.Form


    Private Sub Button8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button8.Click
        Try
            If TextBox2.Text <> "" Then
                ' fieldtype is looked up by ComboBox7's selected index, so its entries must follow
                ' the combo's item order. For example, field NAME, operator = and value Smith give
                ' NAME = 'Smith'. A numeric POP with > and 100 then extends this to NAME = 'Smith'
                ' OR POP > 100.
                If fieldtype.Element(ComboBox7.SelectedIndex) = esriFieldType.esriFieldTypeString Then
                    ' String values are wrapped in single quotes, and embedded quotes are doubled
                    ' to keep one literal, e.g. it's becomes 'it''s'.
                    TextBox2.Text = TextBox2.Text & " OR " & ComboBox7.Text & " " & ComboBox8.Text & " '" & Exclusion.Text.Replace("'", "''") & "'"
                Else
                    ' Numeric values are appended unquoted, exactly as typed.
                    TextBox2.Text = TextBox2.Text & " OR " & ComboBox7.Text & " " & ComboBox8.Text & " " & Exclusion.Text & ""
                End If
            Else
                If fieldtype.Element(ComboBox7.SelectedIndex) = esriFieldType.esriFieldTypeString Then
                    TextBox2.Text = ComboBox7.Text & " " & ComboBox8.Text & " '" & Exclusion.Text.Replace("'", "''") & "'"
                Else
                    TextBox2.Text = ComboBox7.Text & " " & ComboBox8.Text & " " & Exclusion.Text & ""
                End If
            End If
            ' Clearing the value and resetting both combos to their first item prepares the inputs
            ' for the next clause. Any exception during building is only written to debug output.
            Exclusion.Clear()
            ComboBox7.SelectedIndex = 0
            ComboBox8.SelectedIndex = 0
        Catch SErr As System.Exception
            Debug.WriteLine(SErr.Message)
        End Try
    End Sub

    Private Sub RadioButton6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton6.CheckedChanged
        ' No Checked test here, so addcolors runs both when this button is selected and when it
        ' loses its selection.
        addcolors("qual")
    End Sub

    Private Sub RadioButton5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton5.CheckedChanged
        addcolors("seq")
    End Sub

    Private Sub RadioButton7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton7.CheckedChanged
        addcolors("div")
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        ' Testing Checked means only selecting this button changes the colour, not deselecting it.
        If RadioButton1.Checked = True Then
            Label16.BackColor = Color.Black
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton2.Checked = True Then
            Label16.BackColor = Color.LightGray
        End If
    End Sub

    ''' <summary>
    ''' Handling Click instead of CheckedChanged lets a click on the already-selected custom button
    ''' reopen the colour dialog.
    ''' </summary>
    Private Sub RadioButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.Click
        If RadioButton3.Checked = True Then
            If ColorDialog1.ShowDialog() = DialogResult.OK Then
                Label16.BackColor = ColorDialog1.Color
            End If
        End If
    End Sub

    Private Sub RadioButton8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton8.CheckedChanged
        ' Sets RGB(102,102,102). With no Checked test, this also runs when the button is
        ' deselected.
        Label16.BackColor = Color.FromArgb(&H66, &H66, &H66)

    End Sub

    Private Sub Label17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label17.Click
        ' Gives the label next to the custom option the same behaviour, but only while the custom
        ' button is selected.
        If RadioButton3.Checked = True Then
            If ColorDialog1.ShowDialog() = DialogResult.OK Then
                Label16.BackColor = ColorDialog1.Color
            End If
        End If
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked

        Try
            ' The help file is expected in the same folder as the loaded assembly, whose path
            ' Location supplies.
            Dim AsmPath As String = System.Reflection.Assembly.GetExecutingAssembly().Location
            AsmPath = System.IO.Path.GetDirectoryName(AsmPath)
            Debug.WriteLine(AsmPath & "\ColorToolHelp.chm")
            ' Process.Start opens the .chm with its associated viewer. If the file is missing, an
            ' exception is raised that is only logged.
            System.Diagnostics.Process.Start(AsmPath & "\ColorToolHelp.chm")
        Catch s As Exception
            Debug.WriteLine("help file missing: " & s.Message)
        End Try

    End Sub

    Private Sub LinkLabel4_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked

        Try
            ' Process.Start passes the address to the shell, which opens it in the default
            ' browser.
            System.Diagnostics.Process.Start("http://www.colortool.example")
        Catch s As Exception
            Debug.WriteLine(s.Message & " link4 click")
        End Try
    End Sub


End Class
