''' <summary>
''' A CheckBox whose Checked property takes any object and stores a Boolean, reading DBNull, empty,
''' non-True or unconvertible values as False. Clicks flow back into that field through
''' CheckedChanged.
''' </summary>
Public Class checkNoNull
  Inherits System.Windows.Forms.CheckBox




  Private mChecked As Boolean
  Public Property Checked() As Object
    Get
      Return mChecked
    End Get

    Set(ByVal Value As Object)
      ' If Len or the comparison with True throws for a value, the Catch clears the check.
      Try
        If IsDBNull(Value) Then
          mChecked = False

        ElseIf Len(Value) = 0 Then
          mChecked = False

        ElseIf Value = True Then
          mChecked = True

        Else
          mChecked = False
        End If

      Catch ex As Exception
        mChecked = False
      End Try

      MyBase.Checked = mChecked


    End Set
  End Property

  Private Sub checkNoNull_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.CheckedChanged

    ' Copies a click into the field. The setter writes the same value back to the base, so it does
    ' not change again.
    Me.Checked = MyBase.Checked

  End Sub
End Class
