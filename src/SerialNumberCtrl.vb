''' <summary>
''' Lets a user enter a serial number split across up to five text boxes, and keeps the number as
''' one string per box in m_Serial. An edit flows from a box's TextChanged handler into
''' GenerateSerialFromInput, and from there into the Serial setter. That setter re-slices the joined
''' text and calls UpdateSerial, which writes the parts back, shows or hides boxes, lays them out
''' and applies the shared appearance settings. Most property setters store their value in a field
''' and then call UpdateSerial, so changes take effect at once. SerialChanged is raised on each box
''' edit, and SerialCompleted whenever every visible box holds MaxCharsPerBox characters.
''' </summary>
<System.ComponentModel.Description("Serial Number Control")> _
Public Class SerialNumberCtrl

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region " Member Variables "

    ''' <summary>
    ''' True makes UpdateSerial give every box an asterisk password character; ResetMaskEntry sets
    ''' it back to False.
    ''' </summary>
    Private m_MaskEntry As Boolean = False
    ''' <summary>
    ''' Declared with upper bound 5, so it has six slots, but only indices 0 to 4 are used, index i
    ''' backing box i+1. Slots start as Nothing and become strings once Serial or a SerialN setter
    ''' assigns them.
    ''' </summary>
    Private m_Serial(5) As String

#End Region

#Region " Public Enumerations "

    ''' <summary>
    ''' The members take the default values 0 to 4, one less than the number of boxes they name,
    ''' which is why UpdateSerial keeps the actual count separately in m_BoxesNum.
    ''' </summary>
    <System.ComponentModel.Description("Number of boxes to show (enumeration)")> Public Enum BoxesEnum
        One
        Two
        Three
        Four
        Five
    End Enum

#End Region

    ''' <summary>
    ''' Assigning box text can raise TextChanged, which rebuilds Serial from the boxes and calls
    ''' back into this method, so it runs re-entrantly. The boxes are filled from a copy of the
    ''' parts taken first, since that rebuild overwrites m_Serial with the boxes not yet assigned.
    ''' </summary>
    Private Sub UpdateSerial()
        Dim strParts() As String = m_Serial.Clone()
        txtSerial1.Text = strParts(0)
        txtSerial2.Text = strParts(1)
        txtSerial3.Text = strParts(2)
        txtSerial4.Text = strParts(3)
        txtSerial5.Text = strParts(4)

        ' Shows the first N boxes and empties the parts behind the hidden ones, so Serial and
        ' IsSerialCompleted ignore anything left in a hidden box. m_BoxesNum is set here for the
        ' layout below and for the completion check.
        Select Case m_Boxes
            Case BoxesEnum.One
                txtSerial1.Show()
                txtSerial2.Hide()
                txtSerial3.Hide()
                txtSerial4.Hide()
                txtSerial5.Hide()
                m_Serial(1) = ""
                m_Serial(2) = ""
                m_Serial(3) = ""
                m_Serial(4) = ""
                m_BoxesNum = 1
            Case BoxesEnum.Two
                txtSerial1.Show()
                txtSerial2.Show()
                txtSerial3.Hide()
                txtSerial4.Hide()
                txtSerial5.Hide()
                m_Serial(2) = ""
                m_Serial(3) = ""
                m_Serial(4) = ""
                m_BoxesNum = 2
            Case BoxesEnum.Three
                txtSerial1.Show()
                txtSerial2.Show()
                txtSerial3.Show()
                txtSerial4.Hide()
                txtSerial5.Hide()
                m_BoxesNum = 3
                m_Serial(3) = ""
                m_Serial(4) = ""
            Case BoxesEnum.Four
                txtSerial1.Show()
                txtSerial2.Show()
                txtSerial3.Show()
                txtSerial4.Show()
                txtSerial5.Hide()
                m_BoxesNum = 4
                m_Serial(4) = ""
            Case BoxesEnum.Five
                txtSerial1.Show()
                txtSerial2.Show()
                txtSerial3.Show()
                txtSerial4.Show()
                txtSerial5.Show()
                m_BoxesNum = 5
        End Select

        ' Splits the control width evenly among the visible boxes, leaving a 2-pixel gap after
        ' each. With Width 250 and three boxes the offset is about 83.33, so the boxes start at 0,
        ' 83 and 167 and are 81 wide, the Single values being rounded when assigned. Boxes 4 and 5
        ' are placed at or past the right edge but are hidden.
        Dim intOffset As Single
        intOffset = Me.Width / m_BoxesNum

        txtSerial1.Left = 0
        txtSerial1.Width = intOffset - 2

        txtSerial2.Left = 1 * intOffset
        txtSerial2.Width = intOffset - 2

        txtSerial3.Left = 2 * intOffset
        txtSerial3.Width = intOffset - 2

        txtSerial4.Left = 3 * intOffset
        txtSerial4.Width = intOffset - 2

        txtSerial5.Left = 4 * intOffset
        txtSerial5.Width = intOffset - 2

        ' The remaining settings go to all five boxes, hidden or not, so a box that is shown later
        ' already has them.
        txtSerial1.Font = m_SerialFont
        txtSerial2.Font = m_SerialFont
        txtSerial3.Font = m_SerialFont
        txtSerial4.Font = m_SerialFont
        txtSerial5.Font = m_SerialFont

        txtSerial1.TextAlign = m_TextAlign
        txtSerial2.TextAlign = m_TextAlign
        txtSerial3.TextAlign = m_TextAlign
        txtSerial4.TextAlign = m_TextAlign
        txtSerial5.TextAlign = m_TextAlign

        ' MaxLength caps typing at the same width the Serial setter slices by, so each box maps to
        ' exactly one part.
        txtSerial1.MaxLength = m_MaxCharsPerBox
        txtSerial2.MaxLength = m_MaxCharsPerBox
        txtSerial3.MaxLength = m_MaxCharsPerBox
        txtSerial4.MaxLength = m_MaxCharsPerBox
        txtSerial5.MaxLength = m_MaxCharsPerBox

        txtSerial1.PasswordChar = IIf(m_MaskEntry, "*", "")
        txtSerial2.PasswordChar = IIf(m_MaskEntry, "*", "")
        txtSerial3.PasswordChar = IIf(m_MaskEntry, "*", "")
        txtSerial4.PasswordChar = IIf(m_MaskEntry, "*", "")
        txtSerial5.PasswordChar = IIf(m_MaskEntry, "*", "")

        txtSerial1.BorderStyle = m_BorderStyle
        txtSerial2.BorderStyle = m_BorderStyle
        txtSerial3.BorderStyle = m_BorderStyle
        txtSerial4.BorderStyle = m_BorderStyle
        txtSerial5.BorderStyle = m_BorderStyle

        ' The boxes take the colour stored by the BackColor override, not the control's own
        ' background, which that override sets to the system control colour.
        txtSerial1.BackColor = m_BackColor
        txtSerial2.BackColor = m_BackColor
        txtSerial3.BackColor = m_BackColor
        txtSerial4.BackColor = m_BackColor
        txtSerial5.BackColor = m_BackColor

        ' The control's height follows the first box. If this changes the height, OnSizeChanged
        ' runs UpdateSerial once more, and that pass finds the height already equal.
        Me.Height = txtSerial1.Height
    End Sub

    ''' <summary>
    ''' Read by the TextChanged handlers of boxes 1 to 4 to move on once the caret reaches position
    ''' MaxCharsPerBox; it needs no UpdateSerial call.
    ''' </summary>
    <System.ComponentModel.DescriptionAttribute("Moves focus to the next serial box if this one is full."), _
    System.ComponentModel.CategoryAttribute("Behavior")> _
    Public Property MoveToNextBoxWhenFull() As Boolean
        Get
            Return m_bMoveToNextBoxWhenFull
        End Get
        Set(ByVal Value As Boolean)
            m_bMoveToNextBoxWhenFull = Value
        End Set
    End Property

    ''' <summary>
    ''' Alignment given to every box by UpdateSerial; ResetTextAlign restores
    ''' DEFAULT_TEXT_ALIGNMENT.
    ''' </summary>
    Dim m_TextAlign As System.Windows.Forms.HorizontalAlignment = System.Windows.Forms.HorizontalAlignment.Left
    Const DEFAULT_TEXT_ALIGNMENT As System.Windows.Forms.HorizontalAlignment = System.Windows.Forms.HorizontalAlignment.Left
    ''' <summary>
    ''' Stored in m_BorderStyle and applied to all five boxes by UpdateSerial.
    ''' </summary>
    <System.ComponentModel.CategoryAttribute("Appearance"), System.ComponentModel.DescriptionAttribute("Style of border for each serial box")> Public Property Border() As System.Windows.Forms.BorderStyle
        Get
            Return m_BorderStyle
        End Get
        Set(ByVal Value As System.Windows.Forms.BorderStyle)
            m_BorderStyle = Value
            UpdateSerial()
        End Set
    End Property

    ''' <summary>
    ''' Lowering the count makes UpdateSerial empty the parts of the now hidden boxes, so those
    ''' parts are gone from Serial even if the count is raised again.
    ''' </summary>
    <System.ComponentModel.CategoryAttribute("Appearance"), _
    System.ComponentModel.DescriptionAttribute("Number of serial boxes (1-5)")> _
    Public Property Boxes() As BoxesEnum
        Get
            Return m_Boxes
        End Get
        Set(ByVal Value As BoxesEnum)
            m_Boxes = Value
            UpdateSerial()
        End Set
    End Property

    ''' <summary>
    ''' Width of each part, used both as TextBox.MaxLength and as the slice length in the Serial
    ''' setter.
    ''' </summary>
    Const DEFAULT_MAX_CHARS_PER_BOX As Integer = 5
    Dim m_MaxCharsPerBox As Integer = DEFAULT_MAX_CHARS_PER_BOX
    <System.ComponentModel.DescriptionAttribute("Maximum number of characters per serial box."), _
    System.ComponentModel.CategoryAttribute("Behavior")> Public Property MaxCharsPerBox() As Integer
        Get
            Return m_MaxCharsPerBox
        End Get
        Set(ByVal Value As Integer)
            ' Existing parts are not re-sliced, so a part longer than the new width stays as it is
            ' in m_Serial.
            m_MaxCharsPerBox = Value
            UpdateSerial()
        End Set
    End Property

    ''' <summary>
    ''' Returning True makes the designer always write this property out, even at its default;
    ''' ResetMaxCharsPerBox is the matching reset the property grid calls. The other ShouldSerialize
    ''' methods follow the same pattern.
    ''' </summary>
    Public Function ShouldSerializeMaxCharsPerBox() As Boolean
        Return True
    End Function

    Public Sub ResetMaxCharsPerBox()
        m_MaxCharsPerBox = DEFAULT_MAX_CHARS_PER_BOX
        UpdateSerial()
    End Sub

    <System.ComponentModel.CategoryAttribute("Appearance"), _
    System.ComponentModel.DescriptionAttribute("Text alignment for each serial box.")> _
    Public Property TextAlign() As System.Windows.Forms.HorizontalAlignment
        Get
            Return m_TextAlign
        End Get
        Set(ByVal Value As System.Windows.Forms.HorizontalAlignment)
            m_TextAlign = Value
            UpdateSerial()
        End Set
    End Property

    Public Function ShouldSerializeTextAlign() As Boolean
        Return True
    End Function

    Public Sub ResetTextAlign()
        m_TextAlign = DEFAULT_TEXT_ALIGNMENT
        UpdateSerial()
    End Sub


    <System.ComponentModel.CategoryAttribute("Appearance"), _
    System.ComponentModel.DescriptionAttribute("Mask the entry in each of the serial boxes with # symbol.")> _
    Public Property MaskEntry() As Boolean
        Get
            Return m_MaskEntry
        End Get
        Set(ByVal Value As Boolean)
            m_MaskEntry = Value
            UpdateSerial()
        End Set
    End Property

    Public Function ShouldSerializeMaskEntry() As Boolean
        Return True
    End Function

    Public Sub ResetMaskEntry()
        m_MaskEntry = False
        UpdateSerial()
    End Sub

    <System.ComponentModel.CategoryAttribute("Data"), _
    System.ComponentModel.DescriptionAttribute("The complete serial number.")> _
    Public Property Serial() As String
        Get
            ' Joins the parts with no separator, so hidden boxes add nothing, and hyphens removed
            ' on the way in are not put back.
            Return m_Serial(0) & m_Serial(1) & m_Serial(2) & m_Serial(3) & m_Serial(4)
        End Get
        Set(ByVal Value As String)

            ' Hyphens anywhere are dropped first, so "ABCDE-FGHIJ" and "ABCDEFGHIJ" give the same
            ' parts.
            Value = Value.Replace("-", "")

            ' Padding to five full widths lets every Substring below succeed on short input, and
            ' text past five widths is ignored. With width 5, "ABCDEFGHIJKL" pads to 25 characters
            ' and slices into "ABCDE", "FGHIJ", "KL", "" and "".
            Value = Value.PadRight(m_MaxCharsPerBox * 5, " ")

            ' Each slice is trimmed, which removes the padding but also any spaces a part began or
            ' ended with.
            m_Serial(0) = Value.Substring(0 * m_MaxCharsPerBox, m_MaxCharsPerBox).Trim
            m_Serial(1) = Value.Substring(1 * m_MaxCharsPerBox, m_MaxCharsPerBox).Trim
            m_Serial(2) = Value.Substring(2 * m_MaxCharsPerBox, m_MaxCharsPerBox).Trim
            m_Serial(3) = Value.Substring(3 * m_MaxCharsPerBox, m_MaxCharsPerBox).Trim
            m_Serial(4) = Value.Substring(4 * m_MaxCharsPerBox, m_MaxCharsPerBox).Trim

            ' Writes the new parts into the boxes and clears the parts beyond the visible count.
            UpdateSerial()
        End Set
    End Property

    ''' <summary>
    ''' Each SerialN property reads or replaces one part directly, with no hyphen removal, slicing
    ''' or trimming, and then refreshes the boxes through UpdateSerial.
    ''' </summary>
    <System.ComponentModel.CategoryAttribute("Data"), _
     System.ComponentModel.DescriptionAttribute("The first part of the serial number.")> _
     Public Property Serial1() As String
        Get
            Return m_Serial(0)
        End Get
        Set(ByVal Value As String)
            m_Serial(0) = Value
            UpdateSerial()
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("Data"), _
     System.ComponentModel.DescriptionAttribute("The second part of the serial number.")> _
     Public Property Serial2() As String
        Get
            Return m_Serial(1)
        End Get
        Set(ByVal Value As String)
            m_Serial(1) = Value
            UpdateSerial()
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("Data"), _
     System.ComponentModel.DescriptionAttribute("The third part of the serial number.")> _
     Public Property Serial3() As String
        Get
            Return m_Serial(2)
        End Get
        Set(ByVal Value As String)
            m_Serial(2) = Value
            UpdateSerial()
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("Data"), _
     System.ComponentModel.DescriptionAttribute("The fourth part of the serial number.")> _
     Public Property Serial4() As String
        Get
            Return m_Serial(3)
        End Get
        Set(ByVal Value As String)
            m_Serial(3) = Value
            UpdateSerial()
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("Data"), _
     System.ComponentModel.DescriptionAttribute("The fifth part of the serial number.")> _
     Public Property Serial5() As String
        Get
            Return m_Serial(4)
        End Get
        Set(ByVal Value As String)
            m_Serial(4) = Value
            UpdateSerial()
        End Set
    End Property

    ''' <summary>
    ''' Layout depends on Width, so any resize re-runs UpdateSerial before the base class raises
    ''' SizeChanged.
    ''' </summary>
    Protected Overrides Sub OnSizeChanged(ByVal e As System.EventArgs)
        UpdateSerial()
        MyBase.OnSizeChanged(e)
    End Sub

    ''' <summary>
    ''' Applies all stored settings and the layout to the boxes when the control loads.
    ''' </summary>
    Private Sub SerialNumberCtrl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        UpdateSerial()
    End Sub

    ''' <summary>
    ''' After slicing, each part is at most MaxCharsPerBox long and hidden parts are empty. The
    ''' total therefore reaches MaxCharsPerBox times the visible count only when every visible box
    ''' is full; with width 5 and three boxes the target is 15.
    ''' </summary>
    Private Function IsSerialCompleted() As Boolean
        Dim intLength As Integer = m_Serial(0).Length + m_Serial(1).Length + m_Serial(2).Length + m_Serial(3).Length + m_Serial(4).Length
        Return intLength = m_MaxCharsPerBox * m_BoxesNum
    End Function

    Private Sub GenerateSerialFromInput()
        ' Each box loses its hyphens first, as the Serial setter would, and is then padded to
        ' full width so that the setter slices the same parts back out. Hidden boxes are
        ' included too, but the setter's UpdateSerial clears them before the completion check.
        Me.Serial = (txtSerial1.Text.Replace("-", "").PadRight(m_MaxCharsPerBox) & txtSerial2.Text.Replace("-", "").PadRight(m_MaxCharsPerBox) & txtSerial3.Text.Replace("-", "").PadRight(m_MaxCharsPerBox) & txtSerial4.Text.Replace("-", "").PadRight(m_MaxCharsPerBox) & txtSerial5.Text.Replace("-", "").PadRight(m_MaxCharsPerBox))

        ' Raised on every call, including calls triggered by UpdateSerial writing the boxes back.
        ' If that write changes a box's text, for example by dropping a hyphen or a trailing
        ' space, TextChanged fires again, so one edit can raise these events more than once.
        RaiseEvent SerialChanged(Serial)
        If (IsSerialCompleted) Then RaiseEvent SerialCompleted(Serial)
    End Sub

    ''' <summary>
    ''' Runs on every text change, typed or programmatic. The jump tests the caret position rather
    ''' than the text length, so it happens when the caret sits at position MaxCharsPerBox, which is
    ''' usually right after the last allowed character is typed.
    ''' </summary>
    Private Sub txtSerial1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSerial1.TextChanged
        GenerateSerialFromInput()
        If (MoveToNextBoxWhenFull AndAlso txtSerial1.SelectionStart = m_MaxCharsPerBox) Then txtSerial2.Focus()
    End Sub

    Private Sub txtSerial2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSerial2.TextChanged
        GenerateSerialFromInput()
        If (MoveToNextBoxWhenFull AndAlso txtSerial2.SelectionStart = m_MaxCharsPerBox) Then txtSerial3.Focus()
    End Sub

    Private Sub txtSerial3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSerial3.TextChanged
        GenerateSerialFromInput()
        If (MoveToNextBoxWhenFull AndAlso txtSerial3.SelectionStart = m_MaxCharsPerBox) Then txtSerial4.Focus()
    End Sub

    Private Sub txtSerial4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSerial4.TextChanged
        GenerateSerialFromInput()
        If (MoveToNextBoxWhenFull AndAlso txtSerial4.SelectionStart = m_MaxCharsPerBox) Then txtSerial5.Focus()
    End Sub

    ''' <summary>
    ''' The fifth box has no next box, so it only regenerates the serial.
    ''' </summary>
    Private Sub txtSerial5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSerial5.TextChanged
        GenerateSerialFromInput()
    End Sub


    ''' <summary>
    ''' Border style given to every box; DEFAULT_BORDER holds the same starting value.
    ''' </summary>
    Dim m_BorderStyle As System.Windows.Forms.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Const DEFAULT_BORDER As System.Windows.Forms.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D

    ''' <summary>
    ''' Colour the boxes use, returned by the BackColor getter in place of the control's real
    ''' background.
    ''' </summary>
    Dim m_BackColor As System.Drawing.Color = System.Drawing.Color.White
    ''' <summary>
    ''' Re-entry guard shared by the BackColor and Font setters; while it is False, both setters do
    ''' nothing.
    ''' </summary>
    Dim m_bOverride As Boolean = True

    <System.ComponentModel.DescriptionAttribute("The background for each of the serial boxes.")> Public Overrides Property BackColor() As System.Drawing.Color
        Get
            Return m_BackColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            ' The boxes take Value while the control's own background becomes the control colour.
            ' The flag is cleared meanwhile and restored before the boxes are repainted.
            If (m_bOverride) Then
                m_bOverride = False
                m_BackColor = Value
                MyBase.BackColor = System.Drawing.SystemColors.Control
                m_bOverride = True
                UpdateSerial()
            End If
        End Set
    End Property

    'When focus leaves any of the serial boxes, mostly used in cases where the number can only be typed in capital letters
    Private Sub txtSerial1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSerial1.LostFocus
        'toupper
        txtSerial1.Text = txtSerial1.Text.ToUpper
    End Sub

    ''' <summary>
    ''' As with box 1, rewriting the text in upper case raises TextChanged when the text differs, so
    ''' Serial and SerialChanged pick up the upper-case form.
    ''' </summary>
    Private Sub txtSerial2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSerial2.LostFocus
        'toupper
        txtSerial2.Text = txtSerial2.Text.ToUpper
    End Sub

    Private Sub txtSerial3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSerial3.LostFocus
        'toupper
        txtSerial3.Text = txtSerial3.Text.ToUpper
    End Sub

    Private Sub txtSerial4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSerial4.LostFocus
        'toupper
        txtSerial4.Text = txtSerial4.Text.ToUpper
    End Sub

    Private Sub txtSerial5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSerial5.LostFocus
        'toupper
        txtSerial5.Text = txtSerial5.Text.ToUpper
    End Sub

    ''' <summary>
    ''' Font for every box, defaulting to 10-point Courier New; the Font getter returns it instead
    ''' of the base font.
    ''' </summary>
    Dim m_SerialFont As Font = New Font("Courier New", 10, FontStyle.Regular, GraphicsUnit.Point)
    Public Overrides Property Font() As Drawing.Font
        Get
            Return m_SerialFont
        End Get
        Set(ByVal Value As Drawing.Font)
            ' Me.Font below calls this same overridden setter again. With the flag cleared that
            ' nested call does nothing, which stops endless recursion.
            If (m_bOverride) Then
                m_bOverride = False
                m_SerialFont = Value
                Me.Font = Value
                UpdateSerial()
                m_bOverride = True
            End If
        End Set
    End Property

    Public Function ShouldSerializeFont() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Last box to gain focus and the box itmClearContents clears; it stays Nothing until some box
    ''' has been focused.
    ''' </summary>
    Dim m_FocusTextBox As TextBox = Nothing

    Private Sub txtSerial1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSerial1.GotFocus
        m_FocusTextBox = txtSerial1
    End Sub

    Private Sub txtSerial2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSerial2.GotFocus
        m_FocusTextBox = txtSerial2
    End Sub

    Private Sub txtSerial3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSerial3.GotFocus
        m_FocusTextBox = txtSerial3
    End Sub

    Private Sub txtSerial4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSerial4.GotFocus
        m_FocusTextBox = txtSerial4
    End Sub

    Private Sub txtSerial5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSerial5.GotFocus
        m_FocusTextBox = txtSerial5
    End Sub

    Private Sub itmClearContents_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles itmClearContents.Click
        If (m_FocusTextBox Is Nothing) Then Exit Sub
        ' If the box had text, clearing it raises TextChanged, so the part drops out of Serial and
        ' SerialChanged is raised.
        m_FocusTextBox.Clear()
    End Sub

    Private Sub txtSerial1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtSerial1.MouseDown
        ' Focusing the box on right-click makes GotFocus record it, so itmClearContents clears the
        ' box that was right-clicked rather than one focused earlier.
        If (e.Button = System.Windows.Forms.MouseButtons.Right) Then
            txtSerial1.Focus()
        End If
    End Sub

    Private Sub txtSerial2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtSerial2.MouseDown
        If (e.Button = System.Windows.Forms.MouseButtons.Right) Then
            txtSerial2.Focus()
        End If
    End Sub

    Private Sub txtSerial3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtSerial3.MouseDown
        If (e.Button = System.Windows.Forms.MouseButtons.Right) Then
            txtSerial3.Focus()
        End If
    End Sub

    Private Sub txtSerial4_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtSerial4.MouseDown
        If (e.Button = System.Windows.Forms.MouseButtons.Right) Then
            txtSerial4.Focus()
        End If
    End Sub

    Private Sub txtSerial5_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtSerial5.MouseDown
        If (e.Button = System.Windows.Forms.MouseButtons.Right) Then
            txtSerial5.Focus()
        End If
    End Sub

    Const DEFAULT_BOXES As BoxesEnum = BoxesEnum.Five
    ''' <summary>
    ''' Five boxes at start; m_BoxesNum is initialised to the matching count 5, so the layout and
    ''' the completion check agree before UpdateSerial first runs.
    ''' </summary>
    Dim m_Boxes As BoxesEnum = BoxesEnum.Five

    ''' <summary>
    ''' Visible box count, used as the layout divisor and by IsSerialCompleted; only UpdateSerial
    ''' changes it.
    ''' </summary>
    Dim m_BoxesNum As Integer = 5

#Region " Events "
    ''' <summary>
    ''' Backing field of MoveToNextBoxWhenFull, off by default.
    ''' </summary>
    Dim m_bMoveToNextBoxWhenFull As Boolean = False

    ''' <summary>
    ''' Raised right after SerialChanged in the same call whenever IsSerialCompleted holds, so later
    ''' edits that leave all visible boxes full raise it again. Both events pass the joined serial
    ''' without hyphens.
    ''' </summary>
    <System.ComponentModel.CategoryAttribute("Changed"), System.ComponentModel.DescriptionAttribute("The entire serial number has been entered.")> Public Event SerialCompleted(ByVal CompleteSerial As String)
    <System.ComponentModel.CategoryAttribute("Changed"), System.ComponentModel.DescriptionAttribute("Part of the serial number has been changed.")> Public Event SerialChanged(ByVal CurrentSerial As String)

#End Region

End Class
