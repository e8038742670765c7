Partial Class frmMain
    Inherits System.Windows.Forms.Form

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
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents txtRegion As System.Windows.Forms.TextBox
    Friend WithEvents cmdGetResults As System.Windows.Forms.Button
    Friend WithEvents CheckNoNull1 As CheckBoxNoNull.checkNoNull
    Friend WithEvents cmdResizeText As System.Windows.Forms.Button
    Friend WithEvents cmdSetChecksToNull As System.Windows.Forms.Button
    Friend WithEvents CheckNoNull2 As CheckBoxNoNull.checkNoNull
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtResults As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtRegionNoNull As TextBoxNullSupport.TextBoxNoNull

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.txtRegion = New System.Windows.Forms.TextBox
        Me.cmdResizeText = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.CheckNoNull1 = New CheckBoxNoNull.checkNoNull
        Me.txtRegionNoNull = New TextBoxNullSupport.TextBoxNoNull
        Me.CheckNoNull2 = New CheckBoxNoNull.checkNoNull
        Me.cmdSetChecksToNull = New System.Windows.Forms.Button
        Me.txtResults = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmdGetResults = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'ListBox1
        '
        Me.ListBox1.Location = New System.Drawing.Point(408, 24)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(120, 95)
        Me.ListBox1.TabIndex = 1
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 392)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(608, 22)
        Me.StatusBar1.TabIndex = 2
        Me.StatusBar1.Text = "StatusBar1"
        '
        'txtRegion
        '
        Me.txtRegion.Location = New System.Drawing.Point(136, 72)
        Me.txtRegion.Name = "txtRegion"
        Me.txtRegion.Size = New System.Drawing.Size(72, 20)
        Me.txtRegion.TabIndex = 3
        Me.txtRegion.Text = ""
        '
        'cmdResizeText
        '
        Me.cmdResizeText.Location = New System.Drawing.Point(136, 136)
        Me.cmdResizeText.Name = "cmdResizeText"
        Me.cmdResizeText.TabIndex = 5
        Me.cmdResizeText.Text = "Resize"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(32, 72)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Normal Textbox"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(32, 112)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(87, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Custom Textbox"
        '
        'CheckNoNull1
        '
        Me.CheckNoNull1.Checked = False
        Me.CheckNoNull1.Location = New System.Drawing.Point(24, 232)
        Me.CheckNoNull1.Name = "CheckNoNull1"
        Me.CheckNoNull1.Size = New System.Drawing.Size(112, 24)
        Me.CheckNoNull1.TabIndex = 8
        Me.CheckNoNull1.Text = "Check box 1"
        '
        'txtRegionNoNull
        '
        Me.txtRegionNoNull.Location = New System.Drawing.Point(136, 112)
        Me.txtRegionNoNull.Name = "txtRegionNoNull"
        Me.txtRegionNoNull.Size = New System.Drawing.Size(128, 16)
        Me.txtRegionNoNull.TabIndex = 9
        Me.txtRegionNoNull.text = ""
        '
        'CheckNoNull2
        '
        Me.CheckNoNull2.Checked = False
        Me.CheckNoNull2.Location = New System.Drawing.Point(24, 272)
        Me.CheckNoNull2.Name = "CheckNoNull2"
        Me.CheckNoNull2.Size = New System.Drawing.Size(112, 24)
        Me.CheckNoNull2.TabIndex = 10
        Me.CheckNoNull2.Text = "Check box 2"
        '
        'cmdSetChecksToNull
        '
        Me.cmdSetChecksToNull.Location = New System.Drawing.Point(152, 224)
        Me.cmdSetChecksToNull.Name = "cmdSetChecksToNull"
        Me.cmdSetChecksToNull.Size = New System.Drawing.Size(112, 23)
        Me.cmdSetChecksToNull.TabIndex = 11
        Me.cmdSetChecksToNull.Text = "Set Checks Null"
        '
        'txtResults
        '
        Me.txtResults.Location = New System.Drawing.Point(360, 128)
        Me.txtResults.Name = "txtResults"
        Me.txtResults.Size = New System.Drawing.Size(240, 20)
        Me.txtResults.TabIndex = 12
        Me.txtResults.Text = ""
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(312, 128)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(42, 13)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Results"
        '
        'cmdGetResults
        '
        Me.cmdGetResults.Location = New System.Drawing.Point(360, 152)
        Me.cmdGetResults.Name = "cmdGetResults"
        Me.cmdGetResults.TabIndex = 14
        Me.cmdGetResults.Text = "Get Value"
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(608, 414)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmdGetResults, Me.Label3, Me.txtResults, Me.cmdSetChecksToNull, Me.CheckNoNull2, Me.txtRegionNoNull, Me.CheckNoNull1, Me.Label2, Me.Label1, Me.cmdResizeText, Me.txtRegion, Me.StatusBar1, Me.ListBox1})
        Me.Name = "frmMain"
        Me.Text = "Test Form - Control Fun -- Nulls and Context Menu"
        Me.ResumeLayout(False)

    End Sub
End Class
