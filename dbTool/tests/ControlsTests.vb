Imports EldaRel.Forms

''' <summary>
''' The library's other two controls: IdentifyingGroupBox names what is checked, and
''' StyleAwareRichTextBox colours the run it appends and the whole words it is given.
''' </summary>
<Order(51)>
Public Class ControlsTests

    ''' <summary>
    ''' Adds two RadioButtons and then three CheckBoxes, so Controls holds "First" and "Second" at
    ''' indexes 0 and 1, and "A", "B" and "C" at indexes 2 to 4.
    ''' </summary>
    <Test>
    Public Sub GroupBoxReturnsTheCheckedTexts()
        Dim box As New IdentifyingGroupBox
        For Each strText As String In {"First", "Second"}
            box.Controls.Add(New RadioButton With {.Text = strText})
        Next
        For Each strText As String In {"A", "B", "C"}
            box.Controls.Add(New CheckBox With {.Text = strText})
        Next
        ' With nothing checked, the radio query gives an empty string, not Nothing, and the check
        ' box query gives an empty collection.
        Assert.AreEqual("", box.GetSelectedRadioButtonName())
        Assert.IsEmpty(box.GetSelectedCheckBoxNames())

        ' Index 1 is "Second". Index 4 ("C") is checked before index 2 ("A"), yet the expected
        ' result is {"A", "C"}: the names come back in Controls order, not the order they were
        ' checked in.
        CType(box.Controls(1), RadioButton).Checked = True
        CType(box.Controls(4), CheckBox).Checked = True
        CType(box.Controls(2), CheckBox).Checked = True
        Assert.AreEqual("Second", box.GetSelectedRadioButtonName())
        Assert.AreEqual({"A", "C"}, box.GetSelectedCheckBoxNames())
    End Sub

    <Test>
    Public Sub RichTextBoxColoursTheAppendedRunAndWholeWords()
        Using frm As New Form
            Dim box As New StyleAwareRichTextBox With {.Width = 400}
            frm.Controls.Add(box)
            frm.Show()
            box.Text = "plain "
            box.AppendStylizedText("red", Color.Red)
            box.AppendStylizedText(" green", Color.Green)
            ' The expected strings show every character outside the colour as an underscore and
            ' keep the spaces. So "plain red green" with only "red" in red reads "_____ red
            ' _____".
            Assert.AreEqual("_____ red _____", EditorTests.Marked(box, Color.Red))
            Assert.AreEqual("_____ ___ green", EditorTests.Marked(box, Color.Green))

            box.Text = "cat concat cat cats cat"
            box.ColorText("cat", Color.Red)
            ' "concat" and "cats" contain "cat" but stay uncoloured, so only the three standalone
            ' words "cat" are matched.
            Assert.AreEqual("cat ______ cat ____ cat", EditorTests.Marked(box, Color.Red))
        End Using
    End Sub

End Class
