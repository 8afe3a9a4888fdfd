Imports ESRI.ArcGIS.ArcMapUI

Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.System
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.Catalog
Imports ESRI.ArcGIS.Display

Partial Public Class frmColorTool
    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "

    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
#End Region


    Sub flipRamp()
        'flips a color ramp for multi color theme layers
        Try
            Dim tempColor As Drawing.Color
            ' A Tag of "Un-Flip Ramp" means the ramp is currently reversed. The tag and image are
            ' toggled before the swap, so callers that want to keep the reversed state must set
            ' the tag back afterwards.
            If Button3.Tag = "Un-Flip Ramp" Then
                Button3.Tag = "Flip Ramp"
                Button3.ImageIndex = 1
            Else
                Button3.Tag = "Un-Flip Ramp"
                Button3.ImageIndex = 0
            End If
            ' Swaps label k with label n+1-k for the shown class count n. For an odd n the middle
            ' label stays put, and running the swap twice restores the order. A count outside 3 to
            ' 10 only toggles the tag.
            Select Case ComboBox5.Text
                Case "3"
                    tempColor = Label1.BackColor
                    Label1.BackColor = Label3.BackColor
                    Label3.BackColor = tempColor

                Case "4"
                    tempColor = Label1.BackColor
                    Label1.BackColor = Label4.BackColor
                    Label4.BackColor = tempColor

                    tempColor = Label2.BackColor
                    Label2.BackColor = Label3.BackColor
                    Label3.BackColor = tempColor

                Case "5"
                    tempColor = Label1.BackColor
                    Label1.BackColor = Label5.BackColor
                    Label5.BackColor = tempColor

                    tempColor = Label2.BackColor
                    Label2.BackColor = Label4.BackColor
                    Label4.BackColor = tempColor

                Case "6"
                    tempColor = Label1.BackColor
                    Label1.BackColor = Label6.BackColor
                    Label6.BackColor = tempColor

                    tempColor = Label2.BackColor
                    Label2.BackColor = Label5.BackColor
                    Label5.BackColor = tempColor

                    tempColor = Label3.BackColor
                    Label3.BackColor = Label4.BackColor
                    Label4.BackColor = tempColor

                Case "7"
                    tempColor = Label1.BackColor
                    Label1.BackColor = Label7.BackColor
                    Label7.BackColor = tempColor

                    tempColor = Label2.BackColor
                    Label2.BackColor = Label6.BackColor
                    Label6.BackColor = tempColor

                    tempColor = Label3.BackColor
                    Label3.BackColor = Label5.BackColor
                    Label5.BackColor = tempColor

                Case "8"
                    tempColor = Label1.BackColor
                    Label1.BackColor = Label8.BackColor
                    Label8.BackColor = tempColor

                    tempColor = Label2.BackColor
                    Label2.BackColor = Label7.BackColor
                    Label7.BackColor = tempColor

                    tempColor = Label3.BackColor
                    Label3.BackColor = Label6.BackColor
                    Label6.BackColor = tempColor

                    tempColor = Label4.BackColor
                    Label4.BackColor = Label5.BackColor
                    Label5.BackColor = tempColor
                Case "9"
                    tempColor = Label1.BackColor
                    Label1.BackColor = Label9.BackColor
                    Label9.BackColor = tempColor

                    tempColor = Label2.BackColor
                    Label2.BackColor = Label8.BackColor
                    Label8.BackColor = tempColor

                    tempColor = Label3.BackColor
                    Label3.BackColor = Label7.BackColor
                    Label7.BackColor = tempColor

                    tempColor = Label4.BackColor
                    Label4.BackColor = Label6.BackColor
                    Label6.BackColor = tempColor

                Case "10"
                    tempColor = Label1.BackColor
                    Label1.BackColor = Label10.BackColor
                    Label10.BackColor = tempColor

                    tempColor = Label2.BackColor
                    Label2.BackColor = Label9.BackColor
                    Label9.BackColor = tempColor

                    tempColor = Label3.BackColor
                    Label3.BackColor = Label8.BackColor
                    Label8.BackColor = tempColor

                    tempColor = Label4.BackColor
                    Label4.BackColor = Label7.BackColor
                    Label7.BackColor = tempColor

                    tempColor = Label5.BackColor
                    Label5.BackColor = Label6.BackColor
                    Label6.BackColor = tempColor

            End Select
        Catch ex As Exception
            Debug.WriteLine("ERR-flipRamp " & ex.Message)
        End Try
    End Sub

    Public Function RoundAdv(ByVal dVal As Double, _
    Optional ByVal iPrecision As Integer = 0) As Double 'rounds a number to a given precision

        Const SEP As String = "."
        Dim lPointPos As Integer
        Dim sDecimPart As String
        Dim fTemp As Double
        Dim sVal As String
        Dim sWhole As String
        Try
            ' Written with the invariant culture, so the separator is "." whatever the current
            ' culture writes, as Val reads it.
            sVal = dVal.ToString(System.Globalization.CultureInfo.InvariantCulture)

            lPointPos = InStr(1, sVal, SEP)

            ' Errors caught below make the function return 0.
            If lPointPos < 1 Then
                ' No Decimal
                RoundAdv = dVal
                Exit Function
            End If

            ' the whole number part
            sWhole = Mid(sVal, 1, InStr(1, sVal, SEP) - 1)

            ' the decimal part
            sDecimPart = Mid(sVal, InStr(1, sVal, SEP))

            ' Take only what we need
            If Len(sDecimPart) > iPrecision Then

                ' Round the decimal number to 'iPrecision' places

                Dim strNumberAfterPrecision As String
                Dim R As Integer

                ' Storing Just One Number After The Desired Precision.
                strNumberAfterPrecision = Mid(sDecimPart, iPrecision + 2, 1)

                ' Checking For The Numbers From "0" To "4".
                If strNumberAfterPrecision = "0" Or strNumberAfterPrecision = "1" Or _
                strNumberAfterPrecision = "2" Or strNumberAfterPrecision = "3" Or _
                strNumberAfterPrecision = "4" Then
                    ' Truncates The Number By Returning The Portion The Precision. 
                    sDecimPart = Mid(sDecimPart, 1, iPrecision + 1)

                    ' Checking For The Numbers From "5" To "9".
                ElseIf strNumberAfterPrecision = "5" Or strNumberAfterPrecision = "6" Or _
                        strNumberAfterPrecision = "7" Or strNumberAfterPrecision = "8" Or _
                        strNumberAfterPrecision = "9" Then
                    ' Rounds The Number by Adding Back The Desired Value. 
                    fTemp = 1
                    For R = 0 To iPrecision - 1
                        fTemp = fTemp * 0.1
                    Next R
                    ' With ".34" + 0.01 the result is "0.35". The leading "0" is then stripped
                    ' below, leaving ".35", so the result is 2.35.
                    sDecimPart = (Val(Mid(sDecimPart, 1, iPrecision + 1)) + fTemp).ToString(System.Globalization.CultureInfo.InvariantCulture)

                    ' Now we rounded, we need to check for a carry like
                    ' "0.96" to "1.0" so we first get rid of the leading digit. The carry moves
                    ' the whole part away from zero, so -2.96 gives -3.
                    If Mid(sDecimPart, 1, 1) <> "1" Then
                        sDecimPart = Mid(sDecimPart, 2)
                    Else
                        sWhole = CStr(Val(sWhole) + Math.Sign(dVal))
                        sDecimPart = ""
                    End If
                End If
            End If
            ' Putting both halves back together
            RoundAdv = Val(sWhole & sDecimPart)
        Catch ex As Exception
            Debug.WriteLine("ERR-RoundAdv " & ex.Message)
        End Try
    End Function


    Private hascolors As Boolean
    Public Function validateLayers() As Boolean
        'used to verify that the listbox contains all of the layers in the 2 frames.  to be used after each symbology window opens
        'cases when call is not necessary
        ' the user selects single symbology
        ' the user just finished the rule window
        Dim pMxDoc As MxDocument
        pMxDoc = m_app.Document
        Dim pMap As IMap
        Dim i As Integer, j As Integer
        Dim isgood As Boolean = True
        Dim count As Integer = 0
        Try
            'This error checking code is resource intensive
            'only use it if you really have to
            For j = 0 To pMxDoc.Maps.Count - 1
                pMap = pMxDoc.Maps(j)
                For i = 0 To pMap.LayerCount - 1
                    ' Layers of all maps are compared in order against the list, using a running
                    ' index across frames. The first mismatch stops the scan, and so does a layer
                    ' beyond the end of the list.
                    If count >= ListBox1.Items.Count OrElse pMap.Layer(i).Name <> ListBox1.Items.Item(count) Then
                        'allows initial conditions to be handled
                        isgood = False
                        GoTo skip
                    End If
                    count = count + 1
                Next
            Next
            ' Fewer layers than the list means a layer was removed.
            If count < ListBox1.Items.Count Then isgood = False
skip:
            ' The dialog is hidden while CheckLayers runs. If that check fails, the dialog closes
            ' instead of being rebuilt.
            If Not (isgood) Then
                Me.Hide()
                If CheckLayers(True) Then
                    ' setup stays True while the list is rebuilt and the message is shown. This
                    ' stops ListBox1_SelectedIndexChanged from saving or loading per-layer choices
                    ' against a half-built list.
                    setup = True
                    LayerBoxSetup()
                    Me.Show()
                    MsgBox("The Table of Contents has changed." & vbCrLf & "Please verify that your choices are still valid.", MsgBoxStyle.Exclamation, "TOC Changed")
                    setup = False
                Else
                    Me.Close()
                End If
            End If
            Return isgood
        Catch ex As Exception
            Debug.WriteLine("ERR_validateLayers " & ex.Message)
        End Try
    End Function

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        Try
            GetFields()
            ' During setup only the fields are reloaded, so no stored choices are overwritten.
            If Not (setup) Then
                saveCurrent()
                loadPrevious()
            End If
        Catch ex As Exception
            Debug.WriteLine("ERR-listbox1 " & ex.Message)
        End Try

    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        'select the number of color boxes to show
        Try
            ComboBox5.BackColor = Color.White
            If hascolors Then
                ' The ramp colors are spread over the new class count before the unused boxes are
                ' hidden.
                splitcolors(ComboBox5.Text)
            End If
            hideColors(ComboBox5.Text)

            'this section allows the button image to be switched when the number of classes changes.
            If Button3.Tag = "Un-Flip Ramp" Then
                ' New colors arrive in forward order, so the reversal is applied again. flipRamp
                ' toggled the tag and image, so both are set back to keep the reversed state.
                flipRamp()
                Button3.Tag = "Un-Flip Ramp"
                Button3.ImageIndex = 0
            End If
            showpink()
        Catch ex As Exception
            Debug.WriteLine("ERR-combo5 " & ex.Message)
        End Try

    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        'This sub calls the sub getRamp() when the box is selected
        'it then splits and positions the combobox slider
        Try
            ComboBox3.BackColor = Color.White
            If ComboBox3.Items.Count > 0 Then
                'Function now handles color ramps within the default color ramps

                Dim previousIndex As Integer = ComboBox5.SelectedIndex
                hascolors = True
                ' Takes the text between the first "(" and the final character. For "Ab(Cd)", with
                ' length 6 and "(" at 3, Mid starts at 4 and takes 2 characters, giving "Cd".
                ' Without a "(", this drops only the last character.
                getRamp(Mid(ComboBox3.Text, InStr(ComboBox3.Text, "(") + 1, ComboBox3.Text.Length - InStr(ComboBox3.Text, "(") - 1))
                ' The earlier count is kept if it still exists. Otherwise the largest count is
                ' chosen and the box turns pink. For example, an old index of 7 with only 5 items
                ' gives index 4.
                If ComboBox5.Items.Count >= previousIndex + 1 Then
                    ComboBox5.SelectedIndex = previousIndex
                Else
                    ComboBox5.SelectedIndex = ComboBox5.Items.Count - 1
                    ComboBox5.BackColor = Color.Pink
                End If
                splitcolors(ComboBox5.Text)
                'this section allows the button image to be switched when the color ramp changes.
                If Button3.Tag = "Un-Flip Ramp" Then
                    flipRamp()
                    Button3.Tag = "Un-Flip Ramp"
                    Button3.ImageIndex = 0
                End If
            End If
            showpink()
        Catch ex As Exception
            Debug.WriteLine("ERR-combobox3 " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' The ten swatch labels in class order.
    ''' </summary>
    Private Function swatches() As Label()
        Return New Label() {Label1, Label2, Label3, Label4, Label5, Label6, Label7, Label8, Label9, Label10}
    End Function

    ''' <summary>
    ''' Colours Label1 to LabelN from the colour table of the class count N that getRamp filled:
    ''' entry k, "class,red,green,blue", goes to Label k+1. A count outside 3 to 10 changes nothing.
    ''' </summary>
    Sub splitcolors(ByVal count As String)
        Try
            Dim table As String()
            Select Case count
                Case "3" : table = color3
                Case "4" : table = color4
                Case "5" : table = color5
                Case "6" : table = color6
                Case "7" : table = color7
                Case "8" : table = color8
                Case "9" : table = color9
                Case "10" : table = color10
                Case Else : Exit Sub
            End Select
            Dim labels As Label() = swatches()
            Dim parts As String()
            For k As Integer = 0 To table.Length - 1
                parts = Split(table(k), ",")
                labels(k).BackColor = Color.FromArgb(CInt(parts(1)), CInt(parts(2)), CInt(parts(3)))
            Next
        Catch ex As Exception
            Debug.WriteLine("ERR-splitcolors " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shows Label1 to LabelN for the class count N and hides the others. A count outside 3 to 10
    ''' changes nothing.
    ''' </summary>
    Sub hideColors(ByVal count As String)
        Try
            Select Case count
                Case "3", "4", "5", "6", "7", "8", "9", "10"
                    Dim labels As Label() = swatches()
                    For k As Integer = 0 To labels.Length - 1
                        labels(k).Visible = k < CInt(count)
                    Next
            End Select
        Catch ex As Exception
            Debug.WriteLine("ERR-hideColors " & ex.Message)
        End Try
    End Sub

    Private Sub showpink()
        Try
            ' Colors are compared by ARGB because Color equality also compares how the color was
            ' named. A pink set elsewhere might otherwise not match Color.Pink.
            If ComboBox1.BackColor.ToArgb = Color.Pink.ToArgb Or ComboBox3.BackColor.ToArgb = Color.Pink.ToArgb Or ComboBox5.BackColor.ToArgb = Color.Pink.ToArgb Or ComboBox6.BackColor.ToArgb = Color.Pink.ToArgb Then
                ' Label14 is shown while any of the four boxes is pink.
                Label14.Show()
            Else
                Label14.Hide()
            End If
        Catch ex As Exception
            Debug.WriteLine("ERR-showPink " & ex.Message)
        End Try
    End Sub

    Public Sub multiCB(ByVal classes As Integer, ByVal HeaderName As String, ByVal ExclusionValue As String, ByVal ExclusionText As String, ByVal pcolor As IRgbColor)
        Dim pMxDoc As MxDocument
        pMxDoc = m_app.Document
        Dim iFrame As Integer, iLayer As Integer
        GetMyFrame(iFrame, iLayer)
        Dim pMap As IMap = pMxDoc.Maps(iFrame)

        ' The VB bound gives Items.Count + 1 slots.
        Dim arr(ListBox1.Items.Count) As String
        Try
            Dim fLayer As IGeoFeatureLayer
            fLayer = pMap.Layer(iLayer)
            ' Styling is applied first, so the ramp names gathered below already include the new
            ' one before removeOldRamps runs.
            CB(classes, fLayer, HeaderName, ExclusionValue, ExclusionText, pcolor)
            ' One slot per list entry, counted across all maps as the list is.
            Dim n As Integer = 0
            For s = 0 To pMxDoc.Maps.Count - 1
                pMap = pMxDoc.Maps(s)
                For t = 0 To pMap.LayerCount - 1
                    Try
                        ' Non-feature layers, layers without a renderer, and renderers that are
                        ' not class breaks all fail here or on the cast below. Each of them is
                        ' recorded as "none".
                        fLayer = pMap.Layer(t)
                        If Not (fLayer.Renderer Is Nothing) Then
                            Dim cbProps As IClassBreaksUIProperties
                            cbProps = fLayer.Renderer
                            arr(n) = cbProps.ColorRamp
                        Else
                            Throw New System.SystemException("The layer has no renderer")
                        End If
                    Catch ex As Exception
                        arr(n) = "none"
                    End Try
                    n = n + 1
                Next
            Next
            removeOldRamps(arr)
            ' The table of contents and the view are both updated so that the new symbology shows.
            pMxDoc.UpdateContents()
            pMxDoc.ActiveView.Refresh()
        Catch ex As Exception
            Debug.WriteLine("ERR- MultiCB " & ex.Message)
        End Try
    End Sub



End Class
