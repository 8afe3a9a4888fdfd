''' <summary>
''' Keeps the controls added to it scrolled together: when one of them scrolls, the others follow
''' to the same top row. Windows messages don't exist under Mono, and a list box raises no scroll
''' event, so a timer compares each list box's top row with the last one seen for it: a list box
''' whose top row changed leads and the others follow. A text box only follows, as Mono's rich text
''' box reports the same row whatever its scroll.
''' </summary>
Public Class clsRTFScrollSync

    Private m_controls As New List(Of Control)
    Private m_seen As New Dictionary(Of Control, Integer)
    Private WithEvents m_timer As New Timer With {.Interval = 100}

    ''' <summary>
    ''' The scroll bars that are kept in step. With None the controls scroll on their own.
    ''' </summary>
    Public Property ScrollBarToSync As ScrollBars = ScrollBars.Both

    Public Sub AddControl(ByVal ctrl As Control)
        m_controls.Add(ctrl)
        m_timer.Enabled = True
    End Sub

    Private Sub ScrollTo(ByVal ctrl As Control, ByVal row As Integer)
        If TypeOf ctrl Is ListBox Then
            CType(ctrl, ListBox).TopIndex = Math.Max(0, Math.Min(row, CType(ctrl, ListBox).Items.Count - 1))
        Else
            ' Scrolling to the end first makes the caret's line come in at the top.
            Dim box As TextBoxBase = ctrl
            box.Select(box.TextLength, 0)
            box.ScrollToCaret()
            box.Select(Math.Max(box.GetFirstCharIndexFromLine(row), 0), 0)
            box.ScrollToCaret()
        End If
    End Sub

    Private Sub m_timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_timer.Tick
        Try
            If ScrollBarToSync = ScrollBars.None Then Exit Sub
            Dim row As Integer
            For Each ctrl As Control In m_controls
                If Not TypeOf ctrl Is ListBox Then Continue For
                row = CType(ctrl, ListBox).TopIndex
                If m_seen.ContainsKey(ctrl) AndAlso m_seen(ctrl) <> row Then
                    For Each other As Control In m_controls
                        If other IsNot ctrl Then
                            ScrollTo(other, row)
                            If TypeOf other Is ListBox Then m_seen(other) = CType(other, ListBox).TopIndex
                        End If
                    Next
                End If
                m_seen(ctrl) = row
            Next
        Catch ex As Exception
            Debug.WriteLine("ERR-ScrollSync " & ex.Message)
        End Try
    End Sub

End Class
