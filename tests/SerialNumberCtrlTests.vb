''' <summary>
''' Tests of what SerialNumberCtrl offers, with the control placed on a Form as a host places it,
''' then tests of the rules it rests on.
''' </summary>
Public Class SerialNumberCtrlTests
    Implements IDisposable

    ''' <summary>
    ''' The form gives the control a parent, as a host would. Each test gets its own instance,
    ''' because xUnit builds one per test, so nothing here carries over between tests.
    ''' </summary>
    Private ReadOnly m_Form As New Form()
    Private ReadOnly m_Ctl As New SerialNumber.SerialNumberCtrl()
    ''' <summary>
    ''' Each SerialChanged argument is recorded in arrival order, so a test can check the exact
    ''' sequence or just the last value.
    ''' </summary>
    Private ReadOnly m_Changes As New List(Of String)
    Private ReadOnly m_Completions As New List(Of String)

    Public Sub New()
        m_Form.ClientSize = New Size(400, 100)
        m_Ctl.Width = 352
        m_Form.Controls.Add(m_Ctl)
        ' The handlers are attached before any test runs, so a Serial set at the start of a test
        ' is already recorded.
        AddHandler m_Ctl.SerialChanged, Sub(s) m_Changes.Add(s)
        AddHandler m_Ctl.SerialCompleted, Sub(s) m_Completions.Add(s)
    End Sub

    ''' <summary>
    ''' xUnit calls Dispose after each test. Disposing the form also disposes the control it
    ''' contains.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        m_Form.Dispose()
    End Sub

    ''' <summary>
    ''' Show creates the window handles. DoEvents then runs the pending messages so that layout and
    ''' focus have settled before asserting. Tests that skip this work on a control that was never
    ''' shown.
    ''' </summary>
    Private Sub ShowForm()
        m_Form.Show()
        Application.DoEvents()
    End Sub

    Private Function Box(ByVal index As Integer) As TextBox
        ' Looks up a box by its child name, txtSerial1 to txtSerial5, so index 1 is the leftmost
        ' box.
        Return m_Ctl.Controls("txtSerial" & index)
    End Function

    ''' <summary>Types as a user does: focus the box, then one character at a time at the caret.</summary>
    Private Sub TypeInto(ByVal index As Integer, ByVal text As String)
        Dim target As TextBox = Box(index)
        target.Focus()
        For Each ch As Char In text
            ' Each character goes in at the end of the text, which raises one text change per
            ' character, as real keystrokes do.
            target.SelectionStart = target.TextLength
            target.SelectedText = ch
        Next
    End Sub

    Private Sub AssertLayout(ByVal lefts As Integer(), ByVal width As Integer)
        For i As Integer = 1 To lefts.Length
            Assert.Equal(lefts(i - 1), Box(i).Left)
            Assert.Equal(width, Box(i).Width)
        Next
    End Sub

    <Fact>
    Public Sub Layout_SharesWidthOnLoadAndResize()
        ShowForm()
        ' The expected values fit 352 / 5 = 70.4 per slot: 2 × 70.4 = 140.8 rounds to 141 and 4 ×
        ' 70.4 = 281.6 rounds to 282. Each box is two pixels narrower than its slot, so 68.
        AssertLayout({0, 70, 141, 211, 282}, 68)
        Assert.Equal(Box(1).Height, m_Ctl.Height)

        m_Ctl.Width = 200
        ' 200 / 5 gives 40-pixel slots, so the boxes sit at multiples of 40 and are 38 wide.
        AssertLayout({0, 40, 80, 120, 160}, 38)
        Assert.Equal(Box(1).Height, m_Ctl.Height)
    End Sub

    <Fact>
    Public Sub Boxes_ShowsThatManyAndDividesWidthByThem()
        ShowForm()
        m_Ctl.Boxes = SerialNumber.SerialNumberCtrl.BoxesEnum.Three
        Assert.Equal({True, True, True, False, False}, Enumerable.Range(1, 5).Select(Function(i) Box(i).Visible).ToArray())
        ' 352 / 3 ≈ 117.3, so the third left is 234.7, which rounds to 235, and each box is 115
        ' wide.
        AssertLayout({0, 117, 235}, 115)
    End Sub

    <Fact>
    Public Sub Boxes_ShrinkingClearsHiddenPartsFromSerial()
        m_Ctl.Serial = "AAAAABBBBBCCCCCDDDDDEEEEE"
        m_Ctl.Boxes = SerialNumber.SerialNumberCtrl.BoxesEnum.Three
        Assert.Equal("AAAAABBBBBCCCCC", m_Ctl.Serial)
        Assert.Equal("", m_Ctl.Serial4)
        Assert.Equal("", m_Ctl.Serial5)
    End Sub

    <Fact>
    Public Sub Serial_SetSplitsIntoBoxesAndReadsBackJoined()
        ShowForm()
        m_Ctl.Serial = "ABCDE-FGHIJ-KLMNO"
        Assert.Equal("ABCDEFGHIJKLMNO", m_Ctl.Serial)
        Assert.Equal({"ABCDE", "FGHIJ", "KLMNO", "", ""}, Enumerable.Range(1, 5).Select(Function(i) Box(i).Text).ToArray())
        Assert.Equal("ABCDEFGHIJKLMNO", m_Changes.Last())
    End Sub

    <Fact>
    Public Sub Serial_SetRemovesHyphensTrimsPartsAndDropsPastFiveBoxes()
        ' The hyphens go first, giving "AB   CDEF…". The first five-character chunk "AB   " trims
        ' to "AB". WXYZ is dropped because it would need a sixth box.
        m_Ctl.Serial = "A-B   -CDEFGHIJKLMNOPQRSTUVWXYZ"
        Assert.Equal({"AB", "CDEFG", "HIJKL", "MNOPQ", "RSTUV"}, {m_Ctl.Serial1, m_Ctl.Serial2, m_Ctl.Serial3, m_Ctl.Serial4, m_Ctl.Serial5})
        Assert.Equal("ABCDEFGHIJKLMNOPQRSTUV", m_Ctl.Serial)
    End Sub

    <Fact>
    Public Sub SerialParts_SetOnePartShowsItAndSerialFollows()
        m_Ctl.Serial = "ABCDE"
        m_Ctl.Serial2 = "XYZ"
        Assert.Equal("XYZ", Box(2).Text)
        Assert.Equal("XYZ", m_Ctl.Serial2)
        Assert.Equal("ABCDEXYZ", m_Ctl.Serial)
    End Sub

    <Fact>
    Public Sub Typing_RaisesSerialChangedAndCompletedOnlyWhenVisibleBoxesAreFull()
        m_Ctl.Boxes = SerialNumber.SerialNumberCtrl.BoxesEnum.Two
        ShowForm()
        TypeInto(1, "ab")
        ' A change is raised for every character typed, not only when a box is full.
        Assert.Equal({"a", "ab"}, m_Changes.ToArray())
        TypeInto(1, "cde")
        TypeInto(2, "fghi")
        Assert.Empty(m_Completions)
        TypeInto(2, "j")
        ' Box 1 was upper-cased when focus moved to box 2. Box 2 still has focus, so it stays
        ' lower-case. Completion fires on the tenth character, once both visible boxes are full.
        Assert.Equal("ABCDEfghij", m_Completions.Single())
        ' A hyphen typed in a box is dropped without shifting the later boxes.
        Box(1).Select(4, 1)
        Box(1).SelectedText = "-"
        Assert.Equal({"ABCD", "fghij"}, {Box(1).Text, Box(2).Text})
    End Sub

    <Fact>
    Public Sub MoveToNextBoxWhenFull_OffByDefaultAndOnlyUpToBoxFive()
        ShowForm()
        TypeInto(1, "ABCDE")
        ' The option is off by default, so focus stays in the box even when it holds five
        ' characters.
        Assert.True(Box(1).Focused)

        m_Ctl.MoveToNextBoxWhenFull = True
        TypeInto(2, "ABCD")
        Assert.True(Box(2).Focused)
        TypeInto(2, "E")
        Assert.True(Box(3).Focused)
        TypeInto(5, "ABCDE")
        ' Box 5 has no next box, so focus stays there.
        Assert.True(Box(5).Focused)
    End Sub

    <Fact>
    Public Sub LeavingABox_UpperCasesItsText()
        ShowForm()
        TypeInto(1, "abc")
        Box(2).Focus()
        Assert.Equal("ABC", Box(1).Text)
        Assert.Equal("ABC", m_Changes.Last())
    End Sub

    <Fact>
    Public Sub ClearContents_EmptiesTheRightClickedBox()
        ShowForm()
        m_Ctl.Serial = "ABCDEFGHIJKLMNO"
        ' OnMouseDown is protected, so it is called by reflection. This simulates the right-click
        ' that tells the control which box the menu acts on.
        GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
            .Invoke(Box(2), {New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0)})
        Box(2).ContextMenu.MenuItems(0).PerformClick()
        Assert.Equal("", Box(2).Text)
        ' Box 2's "FGHIJ" is removed and the remaining parts are joined: ABCDE + KLMNO.
        Assert.Equal("ABCDEKLMNO", m_Ctl.Serial)
        Assert.Equal("ABCDEKLMNO", m_Changes.Last())
    End Sub

    <Fact>
    Public Sub ClearContents_DoesNothingWhenNoBoxWasFocused()
        m_Ctl.Serial = "ABCDE"
        ' The list is cleared so that the change from setting Serial does not hide a change raised
        ' by the menu item.
        m_Changes.Clear()
        ' There was no right-click on any box first, so the control has no target box to clear.
        Box(1).ContextMenu.MenuItems(0).PerformClick()
        Assert.Equal("ABCDE", m_Ctl.Serial)
        Assert.Empty(m_Changes)
    End Sub

    <Fact>
    Public Sub Appearance_AppliesToEveryBoxAndHeightFollowsFont()
        ShowForm()
        Dim oldHeight As Integer = m_Ctl.Height
        m_Ctl.Border = BorderStyle.FixedSingle
        m_Ctl.TextAlign = HorizontalAlignment.Center
        m_Ctl.MaskEntry = True
        m_Ctl.BackColor = Color.Yellow
        m_Ctl.Font = New Font("Courier New", 20, FontStyle.Regular, GraphicsUnit.Point)
        For i As Integer = 1 To 5
            Assert.Equal(BorderStyle.FixedSingle, Box(i).BorderStyle)
            Assert.Equal(HorizontalAlignment.Center, Box(i).TextAlign)
            Assert.Equal("*"c, Box(i).PasswordChar)
            Assert.Equal(Color.Yellow, Box(i).BackColor)
            Assert.Equal(20.0F, Box(i).Font.Size)
        Next
        ' A 20-point font makes the boxes taller, and the control's height is expected to follow
        ' box 1.
        Assert.True(m_Ctl.Height > oldHeight)
        Assert.Equal(Box(1).Height, m_Ctl.Height)
    End Sub

    <Fact>
    Public Sub MaxCharsPerBox_SetsMaxLengthPartSizeAndCompletion()
        m_Ctl.MaxCharsPerBox = 3
        Assert.All(Enumerable.Range(1, 5), Sub(i) Assert.Equal(3, Box(i).MaxLength))
        m_Ctl.Serial = "ABCDEFG"
        Assert.Equal({"ABC", "DEF", "G"}, {m_Ctl.Serial1, m_Ctl.Serial2, m_Ctl.Serial3})
        ' "ABCDEFG" fills only three parts with three characters each. Completion needs all five
        ' visible boxes full, which is 15 characters.
        Assert.Empty(m_Completions)
        m_Ctl.Serial = "ABCDEFGHIJKLMNO"
        Assert.Equal("ABCDEFGHIJKLMNO", m_Completions.Last())
    End Sub

    <Fact>
    Public Sub Designer_DescribesSerializesAndResetsThroughPropertyDescriptors()
        ShowForm()
        Dim props As PropertyDescriptorCollection = TypeDescriptor.GetProperties(m_Ctl)
        Assert.Equal("Data", props("Serial").Category)
        Assert.Equal("Number of serial boxes (1-5)", props("Boxes").Description)
        For Each name As String In {"MaxCharsPerBox", "TextAlign", "MaskEntry", "Font"}
            ' These four properties are expected to be serialized even at their starting values.
            Assert.True(props(name).ShouldSerializeValue(m_Ctl), name)
        Next

        m_Ctl.MaxCharsPerBox = 3
        m_Ctl.TextAlign = HorizontalAlignment.Right
        m_Ctl.MaskEntry = True
        For Each name As String In {"MaxCharsPerBox", "TextAlign", "MaskEntry"}
            ' Resetting through the descriptors must restore each default and pass it on to every
            ' box, as the loop below checks.
            props(name).ResetValue(m_Ctl)
        Next
        Assert.Equal(5, m_Ctl.MaxCharsPerBox)
        Assert.Equal(HorizontalAlignment.Left, m_Ctl.TextAlign)
        Assert.False(m_Ctl.MaskEntry)
        For i As Integer = 1 To 5
            Assert.Equal(5, Box(i).MaxLength)
            Assert.Equal(HorizontalAlignment.Left, Box(i).TextAlign)
            Assert.Equal(ChrW(0), Box(i).PasswordChar)
        Next
    End Sub
End Class
