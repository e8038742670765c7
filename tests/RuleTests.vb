Imports CheckBoxNoNull
Imports TextBoxNullSupport
Imports WinControlFun
Imports Xunit

' The rules the form rests on: CheckNull, CheckNothing, TextBoxNoNull.text and checkNoNull.Checked.
Public Class RuleTests

    <Fact>
    Public Sub CheckNullAndCheckNothing()
        Assert.Equal("", CheckNull(DBNull.Value))
        Assert.Equal("", CheckNull(Nothing))
        Assert.Equal("", CheckNull(""))
        ' A plain Object, not a string, also gives empty text.
        Assert.Equal("", CheckNull(New Object))
        Assert.Equal("WA", CheckNull("WA"))
        ' CheckNothing is False for both Nothing and DBNull and True only for a real value, the
        ' reverse of a null test.
        Assert.False(CheckNothing(Nothing))
        Assert.False(CheckNothing(DBNull.Value))
        Assert.True(CheckNothing("WA"))
    End Sub

    <Fact>
    Public Sub TextBoxNoNullText()
        Using box As New TextBoxNoNull
            box.text = "WA"
            Assert.Equal("WA", box.text)
            For Each blank In New Object() {DBNull.Value, Nothing, ""}
                box.text = "WA"
                box.text = blank
                Assert.Equal("", box.text)
            Next
            ' An unsupported type is not thrown but shown as text beginning with this message.
            box.text = New Object
            Assert.StartsWith("Incorrect value type ", box.text)
        End Using
    End Sub

    <Fact>
    Public Sub CheckNoNullChecked()
        Using box As New checkNoNull
            For Each value In New Object() {True, "True"}
                box.Checked = False
                ' Both the Boolean and the string form of True check the box.
                box.Checked = value
                Assert.Equal(True, box.Checked)
            Next
            ' Each of these leaves the box unchecked, whether one of the branches or the exception
            ' handler deals with it.
            For Each value In New Object() {DBNull.Value, Nothing, "", "abc", New Object}
                box.Checked = True
                box.Checked = value
                Assert.Equal(False, box.Checked)
            Next
        End Using
    End Sub

End Class
