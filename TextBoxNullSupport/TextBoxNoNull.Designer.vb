Partial Class TextBoxNoNull
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents txtBoxStandard As System.Windows.Forms.TextBox
    <DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txtBoxStandard = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'txtBoxStandard
        '
        Me.txtBoxStandard.Name = "txtBoxStandard"
        Me.txtBoxStandard.Size = New System.Drawing.Size(96, 20)
        Me.txtBoxStandard.TabIndex = 0
        Me.txtBoxStandard.Text = ""
        '
        'TextBoxNoNull
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtBoxStandard})
        Me.Name = "TextBoxNoNull"
        Me.Size = New System.Drawing.Size(96, 20)
        Me.ResumeLayout(False)

    End Sub

End Class
