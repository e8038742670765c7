''' <summary>
''' Wraps one TextBox, txtBoxStandard, which is kept the same size as this control.
''' </summary>
Public Class TextBoxNoNull

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Private Sub TextBoxNoNull_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' main property text available to user
    ''' </summary>
    Public Property text() As Object

        Get
            'the property text returns a string
            Return txtBoxStandard.Text
        End Get
        Set(ByVal Value As Object)
            ' Any failure while reading or converting Value is caught and its message shown in
            ' the box, so the caller never sees the exception.
            Try
                ' DBNull is tested first so database nulls show as blank text.
                If IsDBNull(Value) Then
                    'check for the condition dbnull, allow text to be assigned empty string
                    txtBoxStandard.Text = ""
                Else
                    ' Len returns 0 for Nothing as well as an empty string, so both give blank
                    ' text.
                    If Len(Value) = 0 Then
                        'there is no data assigned to property
                        txtBoxStandard.Text = ""
                    Else
                        'there is data to assign to the property
                        txtBoxStandard.Text = Value
                    End If

                End If
            Catch ex As Exception
                'this exception should trap incorrect  data types
                txtBoxStandard.Text = "Incorrect value type " & ex.Message
            End Try

        End Set
    End Property

    Private Sub TextBoxNoNull_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.txtBoxStandard.Width = Me.Width
        Me.txtBoxStandard.Height = Me.Height
    End Sub

    Private Sub TextBoxNoNull_Layout(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles MyBase.Layout
        Try
            ' If AffectedControl is Nothing this throws, and the empty catch leaves the size
            ' unchanged.
            Me.txtBoxStandard.Width = e.AffectedControl.Width
            Me.txtBoxStandard.Height = e.AffectedControl.Height
        Catch ex As Exception

        End Try

    End Sub

End Class
