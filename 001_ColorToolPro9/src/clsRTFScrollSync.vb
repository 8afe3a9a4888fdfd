''' <summary>
''' Keeps the controls added to it scrolled together: when one of them scrolls, the others follow
''' to the same top row. Windows messages don't exist under Mono, and a list box raises no scroll
''' event, so a timer compares each control's top row with the last one seen for it: a control
''' whose own row changed leads and the others follow. (Mono's rich text box reports the same row
''' whatever its scroll, so there it only follows.)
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

    Private Function TopRow(ByVal ctrl As Control) As Integer
        If TypeOf ctrl Is ListBox Then
            Return CType(ctrl, ListBox).TopIndex
        End If
        Dim box As TextBoxBase = ctrl
        Return box.GetLineFromCharIndex(box.GetCharIndexFromPosition(New Point(1, 1)))
    End Function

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
                If Not ctrl.IsHandleCreated Then Continue For
                row = TopRow(ctrl)
                If m_seen.ContainsKey(ctrl) AndAlso m_seen(ctrl) <> row Then
                    For Each other As Control In m_controls
                        If other IsNot ctrl AndAlso other.IsHandleCreated Then
                            ScrollTo(other, row)
                            m_seen(other) = TopRow(other)
                        End If
                    Next
                    m_seen(ctrl) = row
                    Exit For
                End If
                m_seen(ctrl) = row
            Next
        Catch ex As Exception
            Debug.WriteLine("ERR-ScrollSync " & ex.Message)
        End Try
    End Sub

End Class
