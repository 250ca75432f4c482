Imports prjNseindaCorpAnnoun
Imports Xunit

Public Class Form3Tests

    <Fact>
    Public Sub ChoosingTheBrowserLocksAndUnlocksTheKeywordAndPathBoxes()
        Using form As New Form3
            ' With Chrome chosen, the keyword box is editable and the browser path box is off.
            form.optChrome.Checked = True
            form.txtKeyword.Text = "results"
            Assert.True(form.txtKeyword.Enabled)
            Assert.False(form.txtKeyword.ReadOnly)
            Assert.False(form.txtFF_ChromePath.Enabled)

            ' Switching to Firefox reverses that and also clears the keyword typed under Chrome.
            form.optFirefox.Checked = True
            Assert.False(form.txtKeyword.Enabled)
            Assert.True(form.txtKeyword.ReadOnly)
            Assert.Equal(String.Empty, form.txtKeyword.Text)
            Assert.True(form.txtFF_ChromePath.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub StartWithFirefoxRunsTheTimerAndStopStopsIt()
        Using form As New Form3
            ' The form is shown first, because PerformClick does nothing on a control that cannot
            ' be selected.
            form.Show()
            form.optFirefox.Checked = True
            form.NumericSecs.Value = 7
            form.Button1.PerformClick()
            Assert.True(form.Timer1.Enabled)
            ' NumericSecs is in seconds: 7 becomes an interval of 7 × 1000 = 7000 ms.
            Assert.Equal(7000, form.Timer1.Interval)
            ' While the timer runs, the Firefox search box is locked.
            Assert.False(form.txtSearchFF.Enabled)

            form.Button2.PerformClick()
            Assert.False(form.Timer1.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub StartWithChromeAndAKeywordTypedInTheWindowRunsTheTimer()
        Using form As New Form3
            form.Show()
            form.optChrome.Checked = True
            ' Visible is only true once the form is shown, so this checks the keyword box really
            ' appears under Chrome.
            Assert.True(form.txtKeyword.Visible)
            form.txtKeyword.Text = "results"
            form.Button1.PerformClick()
            Assert.True(form.Timer1.Enabled)
        End Using
    End Sub
End Class
