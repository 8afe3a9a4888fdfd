''' <summary>
''' Keeps the controls added to it scrolled together: when one of them scrolls, the others follow
''' to the same top row. Windows messages don't exist under Mono, and a list box raises no scroll
''' event, so a timer compares each control's top row with the last one seen.
''' </summary>
Public Class clsRTFScrollSync

    Private m_controls As New List(Of Control)
    Private m_lastRow As Integer = 0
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
            CType(ctrl, ListBox).TopIndex = row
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
        If ScrollBarToSync = ScrollBars.None Then Exit Sub
        For Each ctrl As Control In m_controls
            If ctrl.IsHandleCreated AndAlso TopRow(ctrl) <> m_lastRow Then
                m_lastRow = TopRow(ctrl)
                For Each other As Control In m_controls
                    If other IsNot ctrl AndAlso other.IsHandleCreated AndAlso TopRow(other) <> m_lastRow Then
                        ScrollTo(other, m_lastRow)
                    End If
                Next
                Exit For
            End If
        Next
    End Sub

End Class
