Partial Class AddValuesfrm
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ListBox3 As System.Windows.Forms.ListBox
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(AddValuesfrm))
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.ListBox2 = New System.Windows.Forms.ListBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.ListBox3 = New System.Windows.Forms.ListBox
        Me.Button9 = New System.Windows.Forms.Button
        Me.Button10 = New System.Windows.Forms.Button
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Button8 = New System.Windows.Forms.Button
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListBox1
        '
        Me.ListBox1.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.ListBox1.Enabled = False
        Me.ListBox1.Location = New System.Drawing.Point(240, 48)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(128, 264)
        Me.ListBox1.TabIndex = 0
        '
        'ListBox2
        '
        Me.ListBox2.BackColor = System.Drawing.SystemColors.Window
        Me.HelpProvider1.SetHelpString(Me.ListBox2, "The data alias that will be displayed in the Table of Contents. (double click to " & _
        "easily modify all values)")
        Me.ListBox2.Location = New System.Drawing.Point(344, 48)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.ScrollAlwaysVisible = True
        Me.HelpProvider1.SetShowHelp(Me.ListBox2, True)
        Me.ListBox2.Size = New System.Drawing.Size(120, 264)
        Me.ListBox2.TabIndex = 1
        '
        'Button1
        '
        Me.Button1.Enabled = False
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpProvider1.SetHelpString(Me.Button1, "Add the value selected at left to the list.")
        Me.Button1.Location = New System.Drawing.Point(176, 56)
        Me.Button1.Name = "Button1"
        Me.HelpProvider1.SetShowHelp(Me.Button1, True)
        Me.Button1.Size = New System.Drawing.Size(56, 24)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = ">"
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpProvider1.SetHelpString(Me.Button2, "Add all values to the list.")
        Me.Button2.Location = New System.Drawing.Point(176, 88)
        Me.Button2.Name = "Button2"
        Me.HelpProvider1.SetShowHelp(Me.Button2, True)
        Me.Button2.Size = New System.Drawing.Size(56, 32)
        Me.Button2.TabIndex = 5
        Me.Button2.Text = ">>"
        '
        'Button3
        '
        Me.Button3.Enabled = False
        Me.Button3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpProvider1.SetHelpString(Me.Button3, "Remove value selected at right from the list.")
        Me.Button3.Location = New System.Drawing.Point(176, 128)
        Me.Button3.Name = "Button3"
        Me.HelpProvider1.SetShowHelp(Me.Button3, True)
        Me.Button3.Size = New System.Drawing.Size(56, 24)
        Me.Button3.TabIndex = 6
        Me.Button3.Text = "<"
        '
        'Button4
        '
        Me.HelpProvider1.SetHelpString(Me.Button4, "Save the changes.")
        Me.Button4.Location = New System.Drawing.Point(352, 344)
        Me.Button4.Name = "Button4"
        Me.HelpProvider1.SetShowHelp(Me.Button4, True)
        Me.Button4.Size = New System.Drawing.Size(72, 32)
        Me.Button4.TabIndex = 7
        Me.Button4.Text = "OK"
        '
        'Button5
        '
        Me.HelpProvider1.SetHelpString(Me.Button5, "Move the selected value up in the list.")
        Me.Button5.Image = CType(resources.GetObject("Button5.Image"), System.Drawing.Image)
        Me.Button5.Location = New System.Drawing.Point(488, 120)
        Me.Button5.Name = "Button5"
        Me.HelpProvider1.SetShowHelp(Me.Button5, True)
        Me.Button5.Size = New System.Drawing.Size(40, 40)
        Me.Button5.TabIndex = 8
        Me.Button5.Text = "^"
        '
        'Button6
        '
        Me.HelpProvider1.SetHelpString(Me.Button6, "Move the selected value down in the list.")
        Me.Button6.Image = CType(resources.GetObject("Button6.Image"), System.Drawing.Image)
        Me.Button6.Location = New System.Drawing.Point(488, 160)
        Me.Button6.Name = "Button6"
        Me.HelpProvider1.SetShowHelp(Me.Button6, True)
        Me.Button6.Size = New System.Drawing.Size(40, 40)
        Me.Button6.TabIndex = 9
        '
        'Button7
        '
        Me.Button7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpProvider1.SetHelpString(Me.Button7, "Remove all values from the list.")
        Me.Button7.Location = New System.Drawing.Point(176, 160)
        Me.Button7.Name = "Button7"
        Me.HelpProvider1.SetShowHelp(Me.Button7, True)
        Me.Button7.Size = New System.Drawing.Size(56, 32)
        Me.Button7.TabIndex = 10
        Me.Button7.Text = "<<"
        '
        'Label1
        '
        Me.HelpProvider1.SetHelpString(Me.Label1, "The underlying values that ArcMap will match data to.")
        Me.Label1.Location = New System.Drawing.Point(248, 32)
        Me.Label1.Name = "Label1"
        Me.HelpProvider1.SetShowHelp(Me.Label1, True)
        Me.Label1.Size = New System.Drawing.Size(48, 16)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Value"
        '
        'Label2
        '
        Me.HelpProvider1.SetHelpString(Me.Label2, "The data alias that will be displayed in the Table of Contents. (double click to " & _
        "easily modify all values)")
        Me.Label2.Location = New System.Drawing.Point(376, 32)
        Me.Label2.Name = "Label2"
        Me.HelpProvider1.SetShowHelp(Me.Label2, True)
        Me.Label2.Size = New System.Drawing.Size(64, 16)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Label"
        '
        'Label3
        '
        Me.HelpProvider1.SetHelpString(Me.Label3, "The number of values that will be used.  Most ColorTool schemes have only 9 color" & _
        "s at maximum, colors will be repeated if more values are chosen.")
        Me.Label3.Location = New System.Drawing.Point(488, 32)
        Me.Label3.Name = "Label3"
        Me.HelpProvider1.SetShowHelp(Me.Label3, True)
        Me.Label3.Size = New System.Drawing.Size(40, 16)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Items:"
        '
        'Label4
        '
        Me.HelpProvider1.SetHelpString(Me.Label4, "The number of values that will be used.  Most ColorTool schemes have only 9 color" & _
        "s at maximum, colors will be repeated if more values are chosen.")
        Me.Label4.Location = New System.Drawing.Point(528, 32)
        Me.Label4.Name = "Label4"
        Me.HelpProvider1.SetShowHelp(Me.Label4, True)
        Me.Label4.Size = New System.Drawing.Size(32, 16)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "0"
        '
        'ListBox3
        '
        Me.HelpProvider1.SetHelpString(Me.ListBox3, "The list of values to choose from.")
        Me.ListBox3.Location = New System.Drawing.Point(8, 48)
        Me.ListBox3.Name = "ListBox3"
        Me.ListBox3.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.HelpProvider1.SetShowHelp(Me.ListBox3, True)
        Me.ListBox3.Size = New System.Drawing.Size(160, 264)
        Me.ListBox3.TabIndex = 17
        '
        'Button9
        '
        Me.HelpProvider1.SetHelpString(Me.Button9, "Edit the alias of the selected value.")
        Me.Button9.Location = New System.Drawing.Point(480, 224)
        Me.Button9.Name = "Button9"
        Me.HelpProvider1.SetShowHelp(Me.Button9, True)
        Me.Button9.Size = New System.Drawing.Size(56, 40)
        Me.Button9.TabIndex = 18
        Me.Button9.Text = "Edit Label"
        '
        'Button10
        '
        Me.HelpProvider1.SetHelpString(Me.Button10, "Clear the selections from the list above.")
        Me.Button10.Location = New System.Drawing.Point(16, 320)
        Me.Button10.Name = "Button10"
        Me.HelpProvider1.SetShowHelp(Me.Button10, True)
        Me.Button10.Size = New System.Drawing.Size(144, 24)
        Me.Button10.TabIndex = 19
        Me.Button10.Text = "Clear Selection"
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HelpProvider1.SetHelpString(Me.ComboBox1, "The layer field to select values from.")
        Me.ComboBox1.Location = New System.Drawing.Point(8, 16)
        Me.ComboBox1.Name = "ComboBox1"
        Me.HelpProvider1.SetShowHelp(Me.ComboBox1, True)
        Me.ComboBox1.Size = New System.Drawing.Size(144, 21)
        Me.ComboBox1.TabIndex = 20
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ComboBox1)
        Me.HelpProvider1.SetHelpString(Me.GroupBox2, "The layer field to select values from.")
        Me.GroupBox2.Location = New System.Drawing.Point(8, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox2, True)
        Me.GroupBox2.Size = New System.Drawing.Size(160, 40)
        Me.GroupBox2.TabIndex = 21
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Field Name"
        '
        'Button8
        '
        Me.HelpProvider1.SetHelpString(Me.Button8, "Discard changes.")
        Me.Button8.Location = New System.Drawing.Point(432, 344)
        Me.Button8.Name = "Button8"
        Me.HelpProvider1.SetShowHelp(Me.Button8, True)
        Me.Button8.Size = New System.Drawing.Size(72, 32)
        Me.Button8.TabIndex = 22
        Me.Button8.Text = "Cancel"
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Enabled = False
        Me.HelpProvider1.SetHelpString(Me.RichTextBox1, "The underlying values that ArcMap will match data to.")
        Me.RichTextBox1.Location = New System.Drawing.Point(240, 48)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.RichTextBox1, True)
        Me.RichTextBox1.Size = New System.Drawing.Size(128, 264)
        Me.RichTextBox1.TabIndex = 23
        Me.RichTextBox1.Text = ""
        Me.RichTextBox1.WordWrap = False
        '
        'AddValuesfrm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(562, 383)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.ListBox3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.ListBox2)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Controls.Add(Me.ListBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.HelpProvider1.SetHelpString(Me, "Add Unique Values Form.")
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(568, 408)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(568, 408)
        Me.Name = "AddValuesfrm"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add Unique Values"
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region
End Class
