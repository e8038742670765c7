Imports System.Windows.Forms
Imports WinControlFun
Imports Xunit

' Mono's Windows Forms wants one UI thread, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' The real frmMain, shown, driven through its controls as a user does.
Public Class FormTests

    ''' <summary>
    ''' Show raises the form's Load event, so whatever the form does on loading has run before a
    ''' test touches a control. Each caller disposes the form with Using.
    ''' </summary>
    Friend Shared Function ShownForm() As frmMain
        Dim form As New frmMain
        form.Show()
        Return form
    End Function

    <Fact>
    Public Sub StartShowsTitleCustomersAndNoValue()
        Using form = ShownForm()
            Assert.Equal("Test Form - Control Fun -- Nulls and Context Menu", form.Text)
            ' DatabaseTests picks indexes 0 and 2 from this order.
            Assert.Equal(New Object() {"ALFKI", "BSBEV", "BOTTM"}, form.ListBox1.Items.Cast(Of Object).ToArray())
            Assert.Equal("No value", form.txtRegionNoNull.text)
        End Using
    End Sub

    <Fact>
    Public Sub TypedTextStaysInNormalTextbox()
        Using form = ShownForm()
            form.txtRegion.Text = "WA"
            Assert.Equal("WA", form.txtRegion.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ResizeWidensCustomTextboxAndItsBox()
        Using form = ShownForm()
            Dim before As Integer = form.txtRegionNoNull.Width
            form.cmdResizeText.PerformClick()
            ' The button widens both the custom box and its first child control by 30.
            Assert.Equal(before + 30, form.txtRegionNoNull.Width)
            Assert.Equal(before + 30, form.txtRegionNoNull.Controls(0).Width)
        End Using
    End Sub

    <Fact>
    Public Sub SetChecksNullUnchecksBoxOneAndTogglesBoxTwo()
        Using form = ShownForm()
            ' The cast sets the base CheckBox.Checked, as a click would, and not the Object-typed
            ' Checked that checkNoNull declares over it.
            CType(form.CheckNoNull1, CheckBox).Checked = True
            form.cmdSetChecksToNull.PerformClick()
            ' The null reaches box one as False in both its own Checked and the base one, while
            ' box two ends checked and the status bar says so.
            Assert.Equal(False, form.CheckNoNull1.Checked)
            Assert.False(CType(form.CheckNoNull1, CheckBox).Checked)
            Assert.Equal(True, form.CheckNoNull2.Checked)
            Assert.Equal("Checknonull2 = True", form.StatusBar1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ClickOnCheckBoxShowsItsState()
        Using form = ShownForm()
            CType(form.CheckNoNull1, CheckBox).Checked = True
            Assert.Equal(True, form.CheckNoNull1.Checked)
            ' Any change of the check is reported in the status bar.
            Assert.Equal("Checknonull1 = True", form.StatusBar1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub GetValueCopiesCustomTextbox()
        Using form = ShownForm()
            form.cmdGetResults.PerformClick()
            ' The custom box still holds its start text, which the button copies.
            Assert.Equal("No value", form.txtResults.Text)
        End Using
    End Sub

End Class
