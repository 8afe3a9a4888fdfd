''' <summary>
''' Dialog behind "Copy Settings From...": lists the other layers of the ColorTool and classes the
''' current layer with the settings of the one chosen.
''' </summary>
Public Class CopyFrom

    Public Sub New(ByRef ColorTl As frmColorTool)
        MyBase.New()

        ColorTool = ColorTl
        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Dim ColorTool As frmColorTool

    Private Sub CopyFrom_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ListBox1.Items.Clear()
            For i = 0 To ColorTool.ListBox1.Items.Count - 1
                If i <> ColorTool.ListBox1.SelectedIndex Then
                    ListBox1.Items.Add(ColorTool.ListBox1.Items.Item(i))
                End If
            Next
        Catch ex As Exception
            Debug.WriteLine("ERR-CF_load " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the chosen layer's renderer into the ColorTool while setup keeps the list handler from
    ''' saving or loading, goes back to the current layer, and applies those settings to it with the
    ''' chosen layer's field and exclusion.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            If ListBox1.SelectedItem Is Nothing Then MsgBox("Please select a layer to copy from.") : Exit Sub
            Dim current As Integer = ColorTool.ListBox1.SelectedIndex
            Dim exclusion As String = Nothing
            ColorTool.setup = True
            ColorTool.ListBox1.Text = ListBox1.SelectedItem
            ColorTool.loadPrevious()
            Dim field As String = ColorTool.ComboBox1.Text
            If ColorTool.CheckBox1.Checked Then exclusion = ColorTool.TextBox2.Text
            ColorTool.ListBox1.SelectedIndex = current
            ColorTool.setup = False
            Me.Close()
            ColorTool.apply(field, exclusion)
        Catch ex As Exception
            Debug.WriteLine("ERR-CF_button1 " & ex.Message)
        End Try
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

End Class
