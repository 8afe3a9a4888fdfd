Option Strict Off
Option Explicit On 
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.Display
Imports System.Windows.Forms
Imports Microsoft.Win32

Partial Public Class frmColorTool
    Inherits System.Windows.Forms.Form

    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Button6 As System.Windows.Forms.Button

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        Try

            If Me.ComboBox2.SelectedIndex = 3 Then 'ie if its a User value Range method
                Try
                    ' With no ranges entered yet, the user is asked for them first. They are
                    ' written before initiate applies the symbology.
                    If myvalfrm.ListBox1.Items.Count < 1 Then
                        myvalfrm.ShowDialog()
                    End If
                    myvalfrm.writeToFile()
                Catch ex As Exception
                End Try
            End If

            Try
                initiate()
                RevertNames()
            Catch ex As Exception
            End Try
            ' This form is closed before the values form. The values form's Close is guarded
            ' because it may never have been created.
            Me.Close()

            Try
                myvalfrm.Close()
            Catch ex As Exception
            End Try

        Catch ex As Exception
            Debug.WriteLine("ERR-button10_ok " & ex.Message)
        End Try

    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        If Me.ComboBox2.SelectedIndex = 3 Then 'ie if its a User value Range method
            Try
                If myvalfrm.ListBox1.Items.Count < 1 Then
                    myvalfrm.ShowDialog()
                End If
                myvalfrm.writeToFile()
            Catch ex As Exception

            End Try
        End If

        Try
            initiate()
        Catch ex As Exception
            Debug.WriteLine("ERR-button1_apply " & ex.Message)
        End Try

    End Sub
    Public Sub apply(ByVal displayField As String, Optional ByVal exception As String = Nothing)

        Try
            Me.ComboBox1.Text = displayField
            ' A mismatch means the combo box did not accept the field. Processing still goes on
            ' with whatever is selected.
            If Me.ComboBox1.Text <> displayField Then
                MsgBox("Display Field Not Selected")
            End If
            ' VB compares a Nothing string as empty, so an empty exception value also leaves the
            ' exclusion settings alone.
            If exception <> Nothing Then
                Me.TextBox2.Text = exception
                Me.CheckBox1.Checked = True
            End If

            If Me.ComboBox2.SelectedIndex = 3 Then 'ie if its a User value Range method
                Try
                    myvalfrm.writeToFile()
                Catch ex As Exception

                End Try
            End If

            Try
                initiate()
            Catch ex As Exception
            End Try

            Me.Close()
        Catch ex As Exception
            Debug.WriteLine("ERR-apply " & ex.Message)
        End Try

    End Sub


    Private Sub initiate()
        'Called when the OK or Apply button is clicked
        Dim pMxDoc As IMxDocument
        Dim i, j As Integer
        Dim featLayer As IGeoFeatureLayer
        Dim pMap As IMap
        Try
            pMxDoc = m_app.Document
            ' Fills i with the map index and j with the layer index used below.
            GetMyFrame(i, j)

            pMap = pMxDoc.Maps(i)
            featLayer = pMap.Layer(j)
            If featLayer.DisplayFeatureClass.ShapeType.ToString <> "esriGeometryPolygon" Then
                If MsgBox("ColorTool is currently only designed to support Polygon geometries." & vbCrLf & _
                            "The currently selected layer is an '" & featLayer.DisplayFeatureClass.ShapeType.ToString & "' type." & vbCrLf & _
                            "The results may be unexpected if you proceed.", MsgBoxStyle.OkCancel, "Warning") = MsgBoxResult.Cancel Then
                    ' Cancel is the only way out before applying. Any exception in this block is
                    ' just logged, and the second block still runs.
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            Debug.WriteLine("ERR-initiate " & ex.Message)
        End Try

        Try


            ' When checked, TextBox2 holds the value to exclude, and it is drawn in Button7's back
            ' colour.
            If Me.CheckBox1.Checked = True Then

                Dim exclusionColor As IRgbColor
                exclusionColor = New RgbColor
                ' RGB packs the channels as R + G*256 + B*65536, so pure red (255,0,0) gives 255
                ' and pure blue gives 16711680.
                exclusionColor.RGB = RGB(Me.Button7.BackColor.R, Me.Button7.BackColor.G, Me.Button7.BackColor.B)
                If validateLayers() Then

                    'actually apply the symbology to layer...
                    multiCB(CInt(ComboBox5.Text), ComboBox1.Text, Me.TextBox2.Text, "Exclusion", exclusionColor)

                End If


            Else

                ' A non-numeric ComboBox5 makes CInt throw. The outer Catch then logs it, and
                ' saveCurrent and LegendRefresh are skipped.
                If validateLayers() Then

                    'actually apply the symbology to layer...
                    multiCB(CInt(ComboBox5.Text), ComboBox1.Text, "", "", Nothing)

                End If


            End If

            ' Saved only after symbology was attempted. A failure above skips the save.
            Me.saveCurrent() 'save the current rules

            Try
                Me.LegendRefresh()
            Catch ex As Exception
            End Try

        Catch ex As Exception
            Debug.WriteLine("ERR-initiate2 " & ex.Message)
        End Try

    End Sub
    Private Sub LegendRefresh()
        'This Sub is called everytime the symbology is applied
        'Added 10/27/05
        Dim layerIndex As Integer, pMap As IMap
        Dim pMxDoc As IMxDocument
        Dim mapIndex As Integer

        Try
            pMxDoc = m_app.Document
            GetMyFrame(mapIndex, layerIndex)

            pMap = pMxDoc.Maps(mapIndex)

            'get the legend
            Dim pGc As IGraphicsContainer
            Dim legend As ILegend
            Dim pView As IActiveView
            Dim pDisp As IDisplay
            pView = pMxDoc.PageLayout
            Dim pEnv As IEnvelope

            pGc = pView.GraphicsContainer
            ' Reset makes Next start from the first page layout element rather than where an
            ' earlier enumeration stopped.
            pGc.Reset()
            Dim pelem As IElement
            pelem = pGc.Next

            Try
                legend = FindLegend(pGc, pelem)
            Catch ex As Exception
                Debug.WriteLine("'Find legend' has failed")
                Exit Sub
            End Try


            ' A Nothing legend throws here, and the outer Catch only logs it, so a layout without
            ' a legend is skipped silently.
            legend.Refresh()

            pEnv = New EnvelopeClass
            pDisp = pView.ScreenDisplay
            ' QueryBounds fits the legend's bounds to its current contents, anchored at the
            ' frame's old envelope. Assigning the result back makes the frame match the refreshed
            ' legend.
            legend.QueryBounds(pDisp, pelem.Geometry.Envelope, pEnv)
            pelem.Geometry = pEnv
            pMxDoc.ActiveView.PartialRefresh(esriViewDrawPhase.esriViewGraphics, Nothing, Nothing)
        Catch ex As Exception
            Debug.WriteLine("(handled)legend object DNE1 " & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Searches forward from the element passed in. pelem is ByRef, so on return it is the frame
    ''' holding the legend, and LegendRefresh resizes that frame. If an element throws, the search
    ''' skips it by moving to the next element and recursing. If there is no legend, the result is
    ''' Nothing.
    ''' </summary>
    Private Function FindLegend(ByRef pGc As IGraphicsContainer, ByRef pelem As IElement) As ILegend
        'This recursive function searches the page layout graphics for the map legend element
        'Added 10/27/05
        Try
            Do Until pelem Is Nothing
                If TypeOf pelem Is MapSurroundFrame Then
                    Dim pMapsurroundfram As IMapSurroundFrame
                    pMapsurroundfram = pelem
                    If TypeOf pMapsurroundfram.MapSurround Is Legend Then
                        Dim pMapSurround As IMapSurround
                        pMapSurround = pMapsurroundfram.MapSurround
                        FindLegend = pMapSurround
                        Exit Function
                    End If
                End If
                pelem = pGc.Next
            Loop
            FindLegend = Nothing
        Catch ex As Exception
            pelem = pGc.Next
            FindLegend = FindLegend(pGc, pelem)
        End Try
    End Function
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        'This sub handles the 'Copy From' button
        Try
            Dim f As CopyFrom
            f = New CopyFrom(Me)

            'called to make sure our main arcmap win stays behind window...
            SetWindowLong(f.Handle.ToInt32(), -8, m_app.hWnd)
            f.ShowDialog()
        Catch ex As Exception
            Debug.WriteLine("ERR-button2 " & ex.Message)
        End Try

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Try
            flipRamp()
        Catch ex As Exception
            Debug.WriteLine("ERR-button3 " & ex.Message)
        End Try
    End Sub
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        Try
            ' Hidden first so the dialog disappears even if RevertNames or closing the values form
            ' fails.
            Me.Hide()
            RevertNames()
            Try
                myvalfrm.Close()
            Catch ex As Exception
                'secondary form, probably not even called yet, ie error is expected...
            End Try
            Me.Close()

        Catch ex As Exception
            Debug.WriteLine("ERR-button4 " & ex.Message)
        End Try

    End Sub
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        '*** This sub Handles the Flip LEGEND button ***
        Try
            ' The Tag records the current state. Any value other than "Flip Legend" is treated as
            ' flipped and resets to "Flip Legend".
            If Me.Button5.Tag = "Flip Legend" Then

                Me.Button5.Tag = "Un-Flip Legend"
                Me.Label11.Text = "High"
                Me.Label12.Text = "Low"
                Me.Button5.ImageIndex = 0

            Else

                Me.Button5.Tag = "Flip Legend"
                Me.Label11.Text = "Low"
                Me.Label12.Text = "High"
                Me.Button5.ImageIndex = 1

            End If
        Catch ex As Exception
            Debug.WriteLine("ERR-button5 " & ex.Message)
        End Try

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        'handles the display field dropdown list

        Try
            Me.ComboBox1.BackColor = Color.White
            Try
                'apply the change to AddValues and redo the Add Values lists
                If myvalfrm.ComboBox1.SelectedIndex <> Me.ComboBox1.SelectedIndex And Me.ComboBox2.SelectedIndex = 3 Then
                    myvalfrm.ComboBox1.SelectedIndex = Me.ComboBox1.SelectedIndex
                    'clear box lists
                    myvalfrm.getlist()
                    myvalfrm.ListBox1.Items.Clear()
                    myvalfrm.ListBox2.Items.Clear()
                    myvalfrm.UpdateRichTextBox()
                End If
            Catch ex As Exception
                'form hasnt been opened yet, currently not a user uploaded set of vlues to work w/
            End Try

            showpink()
        Catch ex As Exception
            Debug.WriteLine("ERR-combo1 " & ex.Message)
        End Try
    End Sub
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        '*** This sub Handles the user's choice of either a 'calculated' or User 'Defined' series of intervals.
        '*** in the 'values' dropdown box

        Try
            Me.ComboBox2.BackColor = Color.White
            GetFields()
            If Me.ComboBox2.SelectedIndex = 3 Then
                'so, if its user defined we need to diabled all the rending stuff like
                'exclusion, n..s,s..n, blank color, hide pagenum, etc
                Me.CheckBox1.Checked = False
                Me.CheckBox1.Enabled = False
                Me.Button6.Visible = True
                Me.GroupBox6.Enabled = False 'order dropdown
                Me.ComboBox6.BackColor = Color.White
                Me.Button5.Enabled = False 'flip legend
                Me.Label11.Visible = False
                Me.Label12.Visible = False

                ' myvalfrm is created only here. Until the user range method is first picked,
                ' every other use of it throws and is swallowed by its empty Catch.
                If IsNothing(myvalfrm) = True Then
                    myvalfrm = New AddValuesfrm(Me, m_app)
                    'called to make sure our main arcmap win stays behind window...
                    ' -8 is the Win32 GWL_HWNDPARENT index, so this makes the ArcMap window the
                    ' owner of this form.
                    SetWindowLong(myvalfrm.Handle.ToInt32(), -8, m_app.hWnd)
                End If
                ' displayUVRform decides whether the values dialog opens right away or the form
                ' stays hidden until OK or Apply.
                If displayUVRform = True Then

                    ' Without unique.ctp the values form falls back to loadPrevious, which restores
                    ' prev.ctp. Saving first keeps that from undoing the choice of Unique Values.
                    saveCurrent()
                    myvalfrm.ShowDialog()
                    myvalfrm.writeToFile()

                Else

                    myvalfrm.Hide()

                End If

            Else
                'for all other methods the page number, and assymetrical options are enalbled..
                Me.CheckBox1.Enabled = True '<--for false calculations only
                Me.Button6.Visible = False
                Me.GroupBox6.Enabled = True
                Me.Button5.Enabled = True
                Me.Label11.Visible = True
                Me.Label12.Visible = True

            End If

            showpink()

        Catch ex As Exception
            Debug.WriteLine("ERR-combo2 " & ex.Message)
        End Try

    End Sub
    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        '*** This sub Handles the user's choice to rank the new intervals (color)
        '*** in an ascending or in a descending order.
        Try
            Me.ComboBox6.BackColor = Color.White
        Catch ex As Exception
            Debug.WriteLine("ERR-combo6 " & ex.Message)
        End Try

    End Sub
End Class
