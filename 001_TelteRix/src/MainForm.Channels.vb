' Lays out a grid of receive channels inside the lower pane of ReceiveSplitPanel, tunes the
' ActiveRadio receivers behind that grid, and shows decoded text in it. Two layout routines place
' the same three columns: a narrow number label, a wide text box and a call-width label. They give
' either 8 double-height rows or 16 single-height rows, and the double-height layout hides the
' second eight rows. ConfigureReceivers reads mode and speed from receiver 0, picks a count, a
' step and an offset held in LineSpacing, TabWidth and FontSize, and spreads carriers at FontSize
' + TabWidth * 2 * n; AvoidCarrierCollision reads those same three fields as ConfigureReceivers
' left them. Decoded characters enter through DispatchCharacter, which feeds a per-channel decoder
' and then appends to that channel's box, where each append caps the box near 1024 characters and
' recolours the row by whether its visible tail contains ReplaceText.
Partial Public NotInheritable Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Layout"

    ''' <summary>
    ''' Builds the 8-row layout, in which each text box is two rows tall. The controls for rows 9 to
    ''' 16 are hidden rather than moved, so their positions from any earlier single-spaced layout
    ''' remain.
    ''' </summary>
    Private Sub ArrangeChannelsDoubleSpaced()

        ' A temporary Graphics from the form is used only to measure text in FieldLabel14's font,
        ' so every column follows that font.
        Dim g As Graphics = Me.CreateGraphics
        Dim SizeOne As SizeF = g.MeasureString("10", Me.FieldLabel14.Font)
        ' The height is rounded down and the width of "10" is rounded up, so a two-digit number
        ' always fits its label and rows never drift apart by fractions.
        Dim Height As Integer = Math.Floor(SizeOne.Height)
        Dim Width As Integer = Math.Ceiling(SizeOne.Width)
        ' This sample string sets the width of the whole right-hand label column, rounded up so
        ' the widest expected entry is not clipped.
        Dim SizeTwo As SizeF = g.MeasureString("PA/MELVERIO/QRP", Me.FieldLabel14.Font)
        Dim WidthCall As Integer = Math.Ceiling(SizeTwo.Width)
        ' The Graphics is disposed as soon as measuring ends because it holds a native device
        ' context.
        g.Dispose()
        ' The text column takes whatever width is left after the number column, the call column
        ' and three 2-pixel gaps. FieldLabel14's X is read here before it is moved to (2, 1)
        ' below. Example: with a client width of 600, X = 2, Width = 14 and WidthCall = 110,
        ' WidthText = 600 - (2 + 14 + 2 + 110 + 6) = 466.
        Dim WidthText As Integer = ReceiveSplitPanel.Panel2.ClientSize.Width - (Me.FieldLabel14.Location.X + Width + 2 + WidthCall + 2 + 2)

        ' Every other position is measured from this anchor, so it must be set before the rows
        ' below.
        FieldLabel14.Location = New Point(2, 1)
        ' Rows step by 2 * Height. With Height = 15, the eight number labels sit at Y = 1, 31, 61
        ' and so on up to 211.
        FieldLabel13.Location = New Point(FieldLabel14.Location.X, FieldLabel14.Location.Y + 2 * Height)
        FieldLabel12.Location = New Point(FieldLabel14.Location.X, FieldLabel14.Location.Y + 4 * Height)
        FieldLabel11.Location = New Point(FieldLabel14.Location.X, FieldLabel14.Location.Y + 6 * Height)
        FieldLabel10.Location = New Point(FieldLabel14.Location.X, FieldLabel14.Location.Y + 8 * Height)
        FieldLabel9.Location = New Point(FieldLabel14.Location.X, FieldLabel14.Location.Y + 10 * Height)
        FieldLabel8.Location = New Point(FieldLabel14.Location.X, FieldLabel14.Location.Y + 12 * Height)
        FieldLabel7.Location = New Point(FieldLabel14.Location.X, FieldLabel14.Location.Y + 14 * Height)
        ' The text column starts 2 pixels right of the number column. In the example above that is
        ' X = 2 + 14 + 2 = 18.
        NotesBox.Location = New Point(FieldLabel14.Location.X + Width + 2, FieldLabel14.Location.Y)
        PreviewBox.Location = New Point(FieldLabel14.Location.X + Width + 2, FieldLabel14.Location.Y + 2 * Height)
        TemplateBox.Location = New Point(FieldLabel14.Location.X + Width + 2, FieldLabel14.Location.Y + 4 * Height)
        FooterBox.Location = New Point(FieldLabel14.Location.X + Width + 2, FieldLabel14.Location.Y + 6 * Height)
        HeaderBox.Location = New Point(FieldLabel14.Location.X + Width + 2, FieldLabel14.Location.Y + 8 * Height)
        ResultBox.Location = New Point(FieldLabel14.Location.X + Width + 2, FieldLabel14.Location.Y + 10 * Height)
        QueryBox.Location = New Point(FieldLabel14.Location.X + Width + 2, FieldLabel14.Location.Y + 12 * Height)
        ScriptBox.Location = New Point(FieldLabel14.Location.X + Width + 2, FieldLabel14.Location.Y + 14 * Height)
        ' The call column starts 2 pixels right of the text box's end. In the example that is X =
        ' 18 + 466 + 2 = 486, and its right edge is 596, which leaves 4 pixels inside a 600-pixel
        ' pane.
        FieldLabel1.Location = New Point(NotesBox.Location.X + WidthText + 2, FieldLabel14.Location.Y)
        FieldLabel6.Location = New Point(NotesBox.Location.X + WidthText + 2, FieldLabel14.Location.Y + 2 * Height)
        CallLabel.Location = New Point(NotesBox.Location.X + WidthText + 2, FieldLabel14.Location.Y + 4 * Height)
        FieldLabel4.Location = New Point(NotesBox.Location.X + WidthText + 2, FieldLabel14.Location.Y + 6 * Height)
        FieldLabel3.Location = New Point(NotesBox.Location.X + WidthText + 2, FieldLabel14.Location.Y + 8 * Height)
        FieldLabel2.Location = New Point(NotesBox.Location.X + WidthText + 2, FieldLabel14.Location.Y + 10 * Height)
        DistanceLabel.Location = New Point(NotesBox.Location.X + WidthText + 2, FieldLabel14.Location.Y + 12 * Height)
        FieldLabel15.Location = New Point(NotesBox.Location.X + WidthText + 2, FieldLabel14.Location.Y + 14 * Height)
        ' Number and call labels stay one row tall even though each layout row here is two rows
        ' high, so they line up with the top half of their box.
        FieldLabel14.Size = New Size(Width, Height)
        FieldLabel13.Size = New Size(Width, Height)
        FieldLabel12.Size = New Size(Width, Height)
        FieldLabel11.Size = New Size(Width, Height)
        FieldLabel10.Size = New Size(Width, Height)
        FieldLabel9.Size = New Size(Width, Height)
        FieldLabel8.Size = New Size(Width, Height)
        FieldLabel7.Size = New Size(Width, Height)
        ' Each box fills its full two-row slot, so consecutive boxes touch without overlapping.
        NotesBox.Size = New Size(WidthText, 2 * Height)
        PreviewBox.Size = New Size(WidthText, 2 * Height)
        TemplateBox.Size = New Size(WidthText, 2 * Height)
        FooterBox.Size = New Size(WidthText, 2 * Height)
        HeaderBox.Size = New Size(WidthText, 2 * Height)
        ResultBox.Size = New Size(WidthText, 2 * Height)
        QueryBox.Size = New Size(WidthText, 2 * Height)
        ScriptBox.Size = New Size(WidthText, 2 * Height)
        FieldLabel1.Size = New Size(WidthCall, Height)
        FieldLabel6.Size = New Size(WidthCall, Height)
        CallLabel.Size = New Size(WidthCall, Height)
        FieldLabel4.Size = New Size(WidthCall, Height)
        FieldLabel3.Size = New Size(WidthCall, Height)
        FieldLabel2.Size = New Size(WidthCall, Height)
        DistanceLabel.Size = New Size(WidthCall, Height)
        FieldLabel15.Size = New Size(WidthCall, Height)

        'pridani multiline
        NotesBox.Multiline = True
        PreviewBox.Multiline = True
        TemplateBox.Multiline = True
        FooterBox.Multiline = True
        HeaderBox.Multiline = True
        ResultBox.Multiline = True
        QueryBox.Multiline = True
        ScriptBox.Multiline = True

        ' Scrollbars are removed because each box is only as tall as its row or two, with no room
        ' for a bar.
        NotesBox.ScrollBars = RichTextBoxScrollBars.None
        PreviewBox.ScrollBars = RichTextBoxScrollBars.None
        TemplateBox.ScrollBars = RichTextBoxScrollBars.None
        FooterBox.ScrollBars = RichTextBoxScrollBars.None
        HeaderBox.ScrollBars = RichTextBoxScrollBars.None
        ResultBox.ScrollBars = RichTextBoxScrollBars.None
        QueryBox.ScrollBars = RichTextBoxScrollBars.None
        ScriptBox.ScrollBars = RichTextBoxScrollBars.None

        FieldLabel14.Visible = True
        FieldLabel13.Visible = True
        FieldLabel12.Visible = True
        FieldLabel11.Visible = True
        FieldLabel10.Visible = True
        FieldLabel9.Visible = True
        FieldLabel8.Visible = True
        FieldLabel7.Visible = True

        ' The left labels for rows 9 to 16 are hidden, because only eight double-height rows fit
        ' in the same height.
        ItemLabel8.Visible = False
        ItemLabel7.Visible = False
        ItemLabel6.Visible = False
        ItemLabel5.Visible = False
        ItemLabel4.Visible = False
        ItemLabel3.Visible = False
        ItemLabel2.Visible = False
        ItemLabel1.Visible = False

        NotesBox.Visible = True
        PreviewBox.Visible = True
        TemplateBox.Visible = True
        FooterBox.Visible = True
        HeaderBox.Visible = True
        ResultBox.Visible = True
        QueryBox.Visible = True
        ScriptBox.Visible = True

        ' The eight extra text boxes are hidden. They keep any text they already hold.
        EditorBox8.Visible = False
        EditorBox7.Visible = False
        EditorBox6.Visible = False
        EditorBox5.Visible = False
        EditorBox4.Visible = False
        EditorBox3.Visible = False
        EditorBox2.Visible = False
        EditorBox1.Visible = False

        FieldLabel1.Visible = True
        FieldLabel6.Visible = True
        CallLabel.Visible = True
        FieldLabel4.Visible = True
        FieldLabel3.Visible = True
        FieldLabel2.Visible = True
        DistanceLabel.Visible = True
        FieldLabel15.Visible = True

        ' The right-hand labels for rows 9 to 16 are hidden, which completes the set of 24
        ' controls turned off in this layout.
        BearingLabel.Visible = False
        ItemLabel12.Visible = False
        ItemLabel14.Visible = False
        ItemLabel15.Visible = False
        ElevationLabel.Visible = False
        ItemLabel9.Visible = False
        ItemLabel11.Visible = False
        AzimuthLabel.Visible = False

    End Sub

    ''' <summary>
    ''' Builds the 16-row layout, with one row per line, and shows every control that the
    ''' double-spaced layout hides.
    ''' </summary>
    Private Sub ArrangeChannelsSingleSpaced()
        Dim g As Graphics = Me.CreateGraphics
        Dim SizeOne As SizeF = g.MeasureString("10", Me.FieldLabel14.Font)
        Dim Height As Integer = Math.Floor(SizeOne.Height)
        Dim Width As Integer = Math.Ceiling(SizeOne.Width)
        Dim SizeTwo As SizeF = g.MeasureString("PA/MELVERIO/QRP", Me.FieldLabel14.Font)
        Dim WidthCall As Integer = Math.Ceiling(SizeTwo.Width)
        g.Dispose()
        ' The measuring steps and the WidthText formula are the same as in the double-spaced
        ' layout, so the column widths match between the two.
        Dim WidthText As Integer = ReceiveSplitPanel.Panel2.ClientSize.Width - (Me.FieldLabel14.Location.X + Width + 2 + WidthCall + 2 + 2)

        ' Rows step by a single Height. With Height = 15, row n (counting from 0) is at Y = 1 +
        ' 15n, and the last row is at 226.
        FieldLabel14.Location = New Point(2, 1)
        FieldLabel13.Location = New Point(FieldLabel14.Location.X, FieldLabel14.Location.Y + Height)
        FieldLabel12.Location = New Point(FieldLabel14.Location.X, FieldLabel14.Location.Y + 2 * Height)
        FieldLabel11.Location = New Point(FieldLabel14.Location.X, FieldLabel14.Location.Y + 3 * Height)
        FieldLabel10.Location = New Point(FieldLabel14.Location.X, FieldLabel14.Location.Y + 4 * Height)
        FieldLabel9.Location = New Point(FieldLabel14.Location.X, FieldLabel14.Location.Y + 5 * Height)
        FieldLabel8.Location = New Point(FieldLabel14.Location.X, FieldLabel14.Location.Y + 6 * Height)
        FieldLabel7.Location = New Point(FieldLabel14.Location.X, FieldLabel14.Location.Y + 7 * Height)
        ' Rows 9 to 16 of the left column use the ItemLabel controls, from ItemLabel8 down to
        ' ItemLabel1.
        ItemLabel8.Location = New Point(FieldLabel14.Location.X, FieldLabel14.Location.Y + 8 * Height)
        ItemLabel7.Location = New Point(FieldLabel14.Location.X, FieldLabel14.Location.Y + 9 * Height)
        ItemLabel6.Location = New Point(FieldLabel14.Location.X, FieldLabel14.Location.Y + 10 * Height)
        ItemLabel5.Location = New Point(FieldLabel14.Location.X, FieldLabel14.Location.Y + 11 * Height)
        ItemLabel4.Location = New Point(FieldLabel14.Location.X, FieldLabel14.Location.Y + 12 * Height)
        ItemLabel3.Location = New Point(FieldLabel14.Location.X, FieldLabel14.Location.Y + 13 * Height)
        ItemLabel2.Location = New Point(FieldLabel14.Location.X, FieldLabel14.Location.Y + 14 * Height)
        ItemLabel1.Location = New Point(FieldLabel14.Location.X, FieldLabel14.Location.Y + 15 * Height)
        NotesBox.Location = New Point(FieldLabel14.Location.X + Width + 2, FieldLabel14.Location.Y)
        PreviewBox.Location = New Point(FieldLabel14.Location.X + Width + 2, FieldLabel14.Location.Y + Height)
        TemplateBox.Location = New Point(FieldLabel14.Location.X + Width + 2, FieldLabel14.Location.Y + 2 * Height)
        FooterBox.Location = New Point(FieldLabel14.Location.X + Width + 2, FieldLabel14.Location.Y + 3 * Height)
        HeaderBox.Location = New Point(FieldLabel14.Location.X + Width + 2, FieldLabel14.Location.Y + 4 * Height)
        ResultBox.Location = New Point(FieldLabel14.Location.X + Width + 2, FieldLabel14.Location.Y + 5 * Height)
        QueryBox.Location = New Point(FieldLabel14.Location.X + Width + 2, FieldLabel14.Location.Y + 6 * Height)
        ScriptBox.Location = New Point(FieldLabel14.Location.X + Width + 2, FieldLabel14.Location.Y + 7 * Height)
        ' The EditorBox controls fill rows 9 to 16 of the text column, from EditorBox8 down to
        ' EditorBox1.
        EditorBox8.Location = New Point(FieldLabel14.Location.X + Width + 2, FieldLabel14.Location.Y + 8 * Height)
        EditorBox7.Location = New Point(FieldLabel14.Location.X + Width + 2, FieldLabel14.Location.Y + 9 * Height)
        EditorBox6.Location = New Point(FieldLabel14.Location.X + Width + 2, FieldLabel14.Location.Y + 10 * Height)
        EditorBox5.Location = New Point(FieldLabel14.Location.X + Width + 2, FieldLabel14.Location.Y + 11 * Height)
        EditorBox4.Location = New Point(FieldLabel14.Location.X + Width + 2, FieldLabel14.Location.Y + 12 * Height)
        EditorBox3.Location = New Point(FieldLabel14.Location.X + Width + 2, FieldLabel14.Location.Y + 13 * Height)
        EditorBox2.Location = New Point(FieldLabel14.Location.X + Width + 2, FieldLabel14.Location.Y + 14 * Height)
        EditorBox1.Location = New Point(FieldLabel14.Location.X + Width + 2, FieldLabel14.Location.Y + 15 * Height)
        FieldLabel1.Location = New Point(NotesBox.Location.X + WidthText + 2, FieldLabel14.Location.Y)
        FieldLabel6.Location = New Point(NotesBox.Location.X + WidthText + 2, FieldLabel14.Location.Y + Height)
        CallLabel.Location = New Point(NotesBox.Location.X + WidthText + 2, FieldLabel14.Location.Y + 2 * Height)
        FieldLabel4.Location = New Point(NotesBox.Location.X + WidthText + 2, FieldLabel14.Location.Y + 3 * Height)
        FieldLabel3.Location = New Point(NotesBox.Location.X + WidthText + 2, FieldLabel14.Location.Y + 4 * Height)
        FieldLabel2.Location = New Point(NotesBox.Location.X + WidthText + 2, FieldLabel14.Location.Y + 5 * Height)
        DistanceLabel.Location = New Point(NotesBox.Location.X + WidthText + 2, FieldLabel14.Location.Y + 6 * Height)
        FieldLabel15.Location = New Point(NotesBox.Location.X + WidthText + 2, FieldLabel14.Location.Y + 7 * Height)
        ' Rows 9 to 16 of the right column reuse the call width, so all 16 right-hand labels line
        ' up.
        BearingLabel.Location = New Point(NotesBox.Location.X + WidthText + 2, FieldLabel14.Location.Y + 8 * Height)
        ItemLabel12.Location = New Point(NotesBox.Location.X + WidthText + 2, FieldLabel14.Location.Y + 9 * Height)
        ItemLabel14.Location = New Point(NotesBox.Location.X + WidthText + 2, FieldLabel14.Location.Y + 10 * Height)
        ItemLabel15.Location = New Point(NotesBox.Location.X + WidthText + 2, FieldLabel14.Location.Y + 11 * Height)
        ElevationLabel.Location = New Point(NotesBox.Location.X + WidthText + 2, FieldLabel14.Location.Y + 12 * Height)
        ItemLabel9.Location = New Point(NotesBox.Location.X + WidthText + 2, FieldLabel14.Location.Y + 13 * Height)
        ItemLabel11.Location = New Point(NotesBox.Location.X + WidthText + 2, FieldLabel14.Location.Y + 14 * Height)
        AzimuthLabel.Location = New Point(NotesBox.Location.X + WidthText + 2, FieldLabel14.Location.Y + 15 * Height)

        FieldLabel14.Size = New Size(Width, Height)
        FieldLabel13.Size = New Size(Width, Height)
        FieldLabel12.Size = New Size(Width, Height)
        FieldLabel11.Size = New Size(Width, Height)
        FieldLabel10.Size = New Size(Width, Height)
        FieldLabel9.Size = New Size(Width, Height)
        FieldLabel8.Size = New Size(Width, Height)
        FieldLabel7.Size = New Size(Width, Height)
        ItemLabel8.Size = New Size(Width, Height)
        ItemLabel7.Size = New Size(Width, Height)
        ItemLabel6.Size = New Size(Width, Height)
        ItemLabel5.Size = New Size(Width, Height)
        ItemLabel4.Size = New Size(Width, Height)
        ItemLabel3.Size = New Size(Width, Height)
        ItemLabel2.Size = New Size(Width, Height)
        ItemLabel1.Size = New Size(Width, Height)
        ' All 16 boxes are one row tall, which is why Multiline is switched off just below.
        NotesBox.Size = New Size(WidthText, Height)
        PreviewBox.Size = New Size(WidthText, Height)
        TemplateBox.Size = New Size(WidthText, Height)
        FooterBox.Size = New Size(WidthText, Height)
        HeaderBox.Size = New Size(WidthText, Height)
        ResultBox.Size = New Size(WidthText, Height)
        QueryBox.Size = New Size(WidthText, Height)
        ScriptBox.Size = New Size(WidthText, Height)
        EditorBox8.Size = New Size(WidthText, Height)
        EditorBox7.Size = New Size(WidthText, Height)
        EditorBox6.Size = New Size(WidthText, Height)
        EditorBox5.Size = New Size(WidthText, Height)
        EditorBox4.Size = New Size(WidthText, Height)
        EditorBox3.Size = New Size(WidthText, Height)
        EditorBox2.Size = New Size(WidthText, Height)
        EditorBox1.Size = New Size(WidthText, Height)
        FieldLabel1.Size = New Size(WidthCall, Height)
        FieldLabel6.Size = New Size(WidthCall, Height)
        CallLabel.Size = New Size(WidthCall, Height)
        FieldLabel4.Size = New Size(WidthCall, Height)
        FieldLabel3.Size = New Size(WidthCall, Height)
        FieldLabel2.Size = New Size(WidthCall, Height)
        DistanceLabel.Size = New Size(WidthCall, Height)
        FieldLabel15.Size = New Size(WidthCall, Height)
        BearingLabel.Size = New Size(WidthCall, Height)
        ItemLabel12.Size = New Size(WidthCall, Height)
        ItemLabel14.Size = New Size(WidthCall, Height)
        ItemLabel15.Size = New Size(WidthCall, Height)
        ElevationLabel.Size = New Size(WidthCall, Height)
        ItemLabel9.Size = New Size(WidthCall, Height)
        ItemLabel11.Size = New Size(WidthCall, Height)
        AzimuthLabel.Size = New Size(WidthCall, Height)

        ' Single-line mode keeps each one-row box from wrapping into a second line it cannot show.
        NotesBox.Multiline = False
        PreviewBox.Multiline = False
        TemplateBox.Multiline = False
        FooterBox.Multiline = False
        HeaderBox.Multiline = False
        ResultBox.Multiline = False
        QueryBox.Multiline = False
        ScriptBox.Multiline = False
        EditorBox8.Multiline = False
        EditorBox7.Multiline = False
        EditorBox6.Multiline = False
        EditorBox5.Multiline = False
        EditorBox4.Multiline = False
        EditorBox3.Multiline = False
        EditorBox2.Multiline = False
        EditorBox1.Multiline = False

        NotesBox.ScrollBars = RichTextBoxScrollBars.None
        PreviewBox.ScrollBars = RichTextBoxScrollBars.None
        TemplateBox.ScrollBars = RichTextBoxScrollBars.None
        FooterBox.ScrollBars = RichTextBoxScrollBars.None
        HeaderBox.ScrollBars = RichTextBoxScrollBars.None
        ResultBox.ScrollBars = RichTextBoxScrollBars.None
        QueryBox.ScrollBars = RichTextBoxScrollBars.None
        ScriptBox.ScrollBars = RichTextBoxScrollBars.None
        EditorBox8.ScrollBars = RichTextBoxScrollBars.None
        EditorBox7.ScrollBars = RichTextBoxScrollBars.None
        EditorBox6.ScrollBars = RichTextBoxScrollBars.None
        EditorBox5.ScrollBars = RichTextBoxScrollBars.None
        EditorBox4.ScrollBars = RichTextBoxScrollBars.None
        EditorBox3.ScrollBars = RichTextBoxScrollBars.None
        EditorBox2.ScrollBars = RichTextBoxScrollBars.None
        EditorBox1.ScrollBars = RichTextBoxScrollBars.None

        ' All 48 controls are shown, since the double-spaced layout may have hidden 24 of them.
        FieldLabel14.Visible = True
        FieldLabel13.Visible = True
        FieldLabel12.Visible = True
        FieldLabel11.Visible = True
        FieldLabel10.Visible = True
        FieldLabel9.Visible = True
        FieldLabel8.Visible = True
        FieldLabel7.Visible = True
        ItemLabel8.Visible = True
        ItemLabel7.Visible = True
        ItemLabel6.Visible = True
        ItemLabel5.Visible = True
        ItemLabel4.Visible = True
        ItemLabel3.Visible = True
        ItemLabel2.Visible = True
        ItemLabel1.Visible = True

        NotesBox.Visible = True
        PreviewBox.Visible = True
        TemplateBox.Visible = True
        FooterBox.Visible = True
        HeaderBox.Visible = True
        ResultBox.Visible = True
        QueryBox.Visible = True
        ScriptBox.Visible = True
        EditorBox8.Visible = True
        EditorBox7.Visible = True
        EditorBox6.Visible = True
        EditorBox5.Visible = True
        EditorBox4.Visible = True
        EditorBox3.Visible = True
        EditorBox2.Visible = True
        EditorBox1.Visible = True

        FieldLabel1.Visible = True
        FieldLabel6.Visible = True
        CallLabel.Visible = True
        FieldLabel4.Visible = True
        FieldLabel3.Visible = True
        FieldLabel2.Visible = True
        DistanceLabel.Visible = True
        FieldLabel15.Visible = True
        BearingLabel.Visible = True
        ItemLabel12.Visible = True
        ItemLabel14.Visible = True
        ItemLabel15.Visible = True
        ElevationLabel.Visible = True
        ItemLabel9.Visible = True
        ItemLabel11.Visible = True
        AzimuthLabel.Visible = True
    End Sub

#End Region

#Region "ChangeRxCarrier"

    ''' <summary>
    ''' Moves a carrier when a frequency Mode falls within one bandwidth of another enabled slot's
    ''' carrier. It scans receivers 0 to LineSpacing and stops at the first one, lo, other than RxID
    ''' whose carrier lies strictly within ±safe of Mode. If no such receiver is found, nothing
    ''' changes. New positions come from the same FontSize + TabWidth * 2 * n slot formula that
    ''' ConfigureReceivers uses.
    ''' </summary>
    Public Sub AvoidCarrierCollision(ByVal RxID As Integer, ByVal Mode As Integer)
        'nastaveni nove frekvence

        Dim taken As Boolean = False
        Dim lo As Short = 0
        Dim bandwidth As Integer = 0

        ' Mode text from receiver 0 is lower-cased before the test. In bpsk the speed stands in
        ' for bandwidth; otherwise RxID's own bandwidth is used. Fix truncates, so a speed of
        ' 31.25 gives 31.
        If ActiveRadio.get_strMode(0).ToLower() = "bpsk" Then
            bandwidth = CInt(Fix(ActiveRadio.get_dblSpeed(0)))
        Else
            bandwidth = CInt(Fix(ActiveRadio.get_dblBandWidth(RxID)))
        End If

        ' The collision window is one full bandwidth on each side of the frequency being tested.
        Dim safe As Integer = bandwidth

        ' The loop includes LineSpacing itself and ends at the first hit, so lo names the
        ' lowest-numbered colliding receiver.
        While lo <= LineSpacing And taken = False
            ' Both bounds are strict, so a carrier exactly safe away from Mode does not count as a
            ' collision.
            If (ActiveRadio.get_wRxCarrier(lo) < Mode + safe) And (ActiveRadio.get_wRxCarrier(lo) > Mode - safe) And lo <> RxID Then
                taken = True
            Else
                lo = lo + 1
            End If
        End While

        ' Below this point lo is the colliding receiver and holds a value from 0 to LineSpacing.
        If taken Then
            Dim newfRxCarrier As Integer
            ' RxID's default slot. Example: in bpsk below 250 (FontSize 175, TabWidth 76), RxID 3
            ' gives 175 + 456 = 631.
            newfRxCarrier = FontSize + TabWidth * 2 * RxID

            ' When receiver 0 is the one asking, the other receiver (lo) is moved instead of
            ' receiver 0.
            If RxID = 0 Then
                ' lo goes back to its own default slot. If that slot is itself within safe of
                ' Mode, lo goes one bandwidth below the slot instead, so the two carriers stay
                ' apart.
                If Math.Abs(Mode - (FontSize + TabWidth * 2 * lo)) < safe Then
                    ActiveRadio.set_wRxCarrier(lo, FontSize + TabWidth * 2 * lo - bandwidth)
                Else
                    ActiveRadio.set_wRxCarrier(lo, FontSize + TabWidth * 2 * lo)

                End If
                ' This exit keeps the RxID-moving branch below from also running for receiver 0.
                Exit Sub
            Else

                ' The test checks whether lo already sits within safe of RxID's default slot.
                ' Example: with Mode 640 and receiver 5 at 650, lo = 5; for RxID 3 the window is
                ' (600, 662), and 650 lies inside it.
                If ActiveRadio.get_wRxCarrier(lo) < newfRxCarrier + safe And ActiveRadio.get_wRxCarrier(lo) > newfRxCarrier - safe Then

                    ' RxID steps two bandwidths away from lo, to the side away from lo. In the
                    ' example, RxID 3 is less than 5, so receiver 3 goes to 631 - 62 = 569.
                    If RxID > lo Then
                        ActiveRadio.set_wRxCarrier(RxID, newfRxCarrier + 2 * bandwidth)
                    Else
                        ActiveRadio.set_wRxCarrier(RxID, newfRxCarrier - 2 * bandwidth)
                    End If
                Else
                    ' If lo is not near RxID's default slot, RxID simply returns to that slot.
                    ActiveRadio.set_wRxCarrier(RxID, newfRxCarrier)
                End If
            End If

        End If
    End Sub

#End Region

#Region "ShowStatus"

    ''' <summary>
    ''' Shows a status string by writing it over CallsignTextBox's text.
    ''' </summary>
    Private Sub ShowStatus(ByVal val As String)
        CallsignTextBox.Text = val

    End Sub

#End Region

#Region "ConfigureReceivers"

    ''' <summary>
    ''' Retuning is skipped while the channel pane is collapsed. Any change made then takes effect
    ''' only at a later ConfigureReceivers call.
    ''' </summary>
    Private Sub RefreshIfPanelVisible()
        If Not ReceiveSplitPanel.Panel2Collapsed Then
            ConfigureReceivers()
        End If
    End Sub

    ''' <summary>
    ''' Resets receivers 1 to 24 to the mode and speed of receiver 0. It then enables only the first
    ''' LineSpacing of them, at evenly spaced carriers with a fixed squelch level.
    ''' </summary>
    Private Sub ConfigureReceivers()
        'nastaveni defaultnich frekvenci v demodulatori pro vsechny kanaly
        ClearDisplayFields()

        ' Every receiver is disabled first, so none stays enabled from an earlier, larger
        ' LineSpacing.
        For i As Short = 1 To 24
            ActiveRadio.set_bRxEnabled(i, 0)
        Next i

        ' Receiver 0's mode and speed are the source copied to all other receivers below.
        SearchText = ActiveRadio.get_strMode(0)
        ZoomLevel = ActiveRadio.get_dblSpeed(0)

        ' These mode comparisons are case-sensitive. Below a speed of 250 there are 16 receivers,
        ' 152 apart from 175 + 152 = 327; at 250 or above there are 8, 306 apart from 97 + 306 =
        ' 403.
        If SearchText = "bpsk" Or SearchText = "qpsk-L" Or SearchText = "qpsk-U" Then
            If ZoomLevel < 250 Then
                LineSpacing = 16
                TabWidth = 76
                FontSize = 175
            Else
                LineSpacing = 8
                TabWidth = 153
                FontSize = 97
            End If
        Else
            ' For the two mfsk modes, every speed below 63 maps to one of two settings. Below 8
            ' there are 8 receivers 306 apart; from 8 up to 63 there are 4 receivers 612 apart
            ' from 0.
            If (SearchText = "mfsk-L" Or SearchText = "mfsk-U") Then
                If ZoomLevel < 4 Then
                    LineSpacing = 8
                    TabWidth = 153
                    FontSize = 97
                ElseIf ZoomLevel < 8 Then
                    LineSpacing = 8
                    TabWidth = 153
                    FontSize = 97
                ElseIf ZoomLevel < 11 Then
                    LineSpacing = 4
                    TabWidth = 306
                    FontSize = 0
                ElseIf ZoomLevel < 16 Then
                    LineSpacing = 4
                    TabWidth = 306
                    FontSize = 0
                ElseIf ZoomLevel < 22 Then
                    LineSpacing = 4
                    TabWidth = 306
                    FontSize = 0
                ElseIf ZoomLevel < 31.3 Then
                    LineSpacing = 4
                    TabWidth = 306
                    FontSize = 0
                ElseIf ZoomLevel < 33 Then
                    LineSpacing = 4
                    TabWidth = 306
                    FontSize = 0
                ElseIf ZoomLevel < 63 Then
                    LineSpacing = 2
                    TabWidth = 1000
                    FontSize = 0
                End If
            Else
                ' Any other mode gets 4 receivers placed at 612, 1224, 1836 and 2448.
                LineSpacing = 4
                TabWidth = 306
                FontSize = 0
            End If
        End If

        ' Mode is copied to all 24 receivers. Speed is copied only when it is positive, so a zero
        ' or negative speed leaves each receiver's own speed as it was.
        For i As Short = 1 To 24
            ActiveRadio.set_strMode(i, SearchText)
            If ZoomLevel > 0 Then
                ActiveRadio.set_dblSpeed(i, ZoomLevel)
            End If
        Next i

        ' ApplyDisplayStyle is called after LineSpacing, TabWidth and FontSize are final and
        ' before any receiver is re-enabled.
        Call ApplyDisplayStyle()

        ' Receivers 1 to LineSpacing are enabled at FontSize + TabWidth * 2 * z. In the
        ' 16-receiver bpsk case, z = 1 gives 327 and z = 16 gives 175 + 2432 = 2607. Receiver 0 is
        ' never re-enabled here.
        For z As Short = 1 To LineSpacing
            ActiveRadio.set_bRxEnabled(z, 1)

            ActiveRadio.set_wRxCarrier(z, FontSize + TabWidth * 2 * z)
            ' Every enabled receiver gets the same squelch value of 300.
            ActiveRadio.set_wSQLevel(z, 300)
        Next z

    End Sub

#End Region

#Region "AddText"

    ''' <summary>
    ''' Routes one decoded character to its channel. The channel's decoder sees the character first,
    ''' and then the text is shown. Channels 1 to 7 go to the AppendCharToChannel routines and 8 to
    ''' 16 go to AppendKeyToPane1 to 9; any other ChannelID is ignored.
    ''' </summary>
    Public Sub DispatchCharacter(ByVal ChannelID As Integer, ByVal Text As String, ByVal Mode As Integer)
        Select Case ChannelID
            Case 1
                ' Convert.ToChar on a string needs exactly one character and throws for any other
                ' length, so Text must be a single character.
                ChannelDecoder1.ProcessCharacter(System.Convert.ToChar(Text))
                AppendCharToChannel1(Text)
            Case 2
                ChannelDecoder2.ProcessCharacter(System.Convert.ToChar(Text))
                AppendCharToChannel2(Text)
            Case 3
                ChannelDecoder3.ProcessCharacter(System.Convert.ToChar(Text))
                AppendCharToChannel3(Text)
            Case 4
                ChannelDecoder4.ProcessCharacter(System.Convert.ToChar(Text))
                AppendCharToChannel4(Text)
            Case 5
                ChannelDecoder5.ProcessCharacter(System.Convert.ToChar(Text))
                AppendCharToChannel5(Text)
            Case 6
                ChannelDecoder6.ProcessCharacter(System.Convert.ToChar(Text))
                AppendCharToChannel6(Text)
            Case 7
                ChannelDecoder7.ProcessCharacter(System.Convert.ToChar(Text))
                AppendCharToChannel7(Text)
            Case 8
                ChannelDecoder8.ProcessCharacter(System.Convert.ToChar(Text))
                ' From channel 8 on, the display routine's number is the channel number minus 7.
                AppendKeyToPane1(Text)
            Case 9
                ChannelDecoder9.ProcessCharacter(System.Convert.ToChar(Text))
                AppendKeyToPane2(Text)
            Case 10
                ChannelDecoder10.ProcessCharacter(System.Convert.ToChar(Text))
                AppendKeyToPane3(Text)
            Case 11
                ChannelDecoder11.ProcessCharacter(System.Convert.ToChar(Text))
                AppendKeyToPane4(Text)
            Case 12
                ChannelDecoder12.ProcessCharacter(System.Convert.ToChar(Text))
                AppendKeyToPane5(Text)
            Case 13
                ChannelDecoder13.ProcessCharacter(System.Convert.ToChar(Text))
                AppendKeyToPane6(Text)
            Case 14
                ChannelDecoder14.ProcessCharacter(System.Convert.ToChar(Text))
                AppendKeyToPane7(Text)
            Case 15
                ChannelDecoder15.ProcessCharacter(System.Convert.ToChar(Text))
                AppendKeyToPane8(Text)
            Case 16
                ChannelDecoder16.ProcessCharacter(System.Convert.ToChar(Text))
                AppendKeyToPane9(Text)
        End Select
    End Sub

    ''' <summary>
    ''' Each SetLabelText routine passes the raw value to SendCallMessage first and then shows it in
    ''' upper case on one right-column label. Numbers 1 and 2 go to rows 1 and 2; numbers 3 to 7 go
    ''' to rows 5 to 9 of the single-spaced layout.
    ''' </summary>
    Private Sub SetLabelText1(ByVal val As String)
        SendCallMessage(val)
        FieldLabel1.Text = val.ToUpper
    End Sub

    Private Sub SetLabelText2(ByVal val As String)
        SendCallMessage(val)
        FieldLabel6.Text = val.ToUpper
    End Sub

    Private Sub SetLabelText3(ByVal val As String)
        SendCallMessage(val)
        FieldLabel3.Text = val.ToUpper
    End Sub

    Private Sub SetLabelText4(ByVal val As String)
        SendCallMessage(val)
        FieldLabel2.Text = val.ToUpper
    End Sub

    Private Sub SetLabelText5(ByVal val As String)
        SendCallMessage(val)
        DistanceLabel.Text = val.ToUpper
    End Sub

    Private Sub SetLabelText6(ByVal val As String)
        SendCallMessage(val)
        FieldLabel15.Text = val.ToUpper
    End Sub

    Private Sub SetLabelText7(ByVal val As String)
        SendCallMessage(val)
        BearingLabel.Text = val.ToUpper
    End Sub

    ''' <summary>
    ''' Numbers 8, 9 and 10 write to the labels in rows 12, 15 and 16 of the single-spaced layout.
    ''' </summary>
    Private Sub SetLabelText8(ByVal val As String)
        SendCallMessage(val)
        ItemLabel15.Text = val.ToUpper
    End Sub

    Private Sub SetLabelText9(ByVal val As String)
        SendCallMessage(val)
        ItemLabel11.Text = val.ToUpper
    End Sub

    Private Sub SetLabelText10(ByVal val As String)
        SendCallMessage(val)
        AzimuthLabel.Text = val.ToUpper
    End Sub

    ''' <summary>
    ''' Returns the shortest tail of text whose measured width reaches width + 20, or the whole text
    ''' if it never does. The result is the tail actually in view, used for matching.
    ''' </summary>
    Private Function TrimTextToWidth(ByVal text As String, ByVal font As Font, ByVal width As Integer) As String

        ' Empty text returns at once, because the code below indexes the last character.
        If text = "" Then Return ""

        ' The 20-pixel allowance lets the tail run slightly past the box edge, so a match cut off
        ' at the edge is still found.
        width += 20

        ' The tail is built from the end backwards, starting with the last character.
        Dim currentIndex As Integer = text.Length - 1
        Dim str As String = text(currentIndex).ToString()
        currentIndex -= 1
        Dim size As Size = TextRenderer.MeasureText(str, font)

        ' Characters are prepended until the width reaches the target. Example: for a 466-pixel
        ' box the target is 486, so the loop stops at the first tail measuring 486 or more. That
        ' tail can overshoot by one character's width.
        While size.Width < width And currentIndex > -1
            str = text(currentIndex).ToString() & str
            currentIndex -= 1
            size = TextRenderer.MeasureText(str, font)
        End While

        Return str

    End Function

    ''' <summary>
    ''' Shows one character in channel 1's box (NotesBox). Each of the seven AppendCharToChannel
    ''' routines follows the same steps on its own box and row labels.
    ''' </summary>
    Private Sub AppendCharToChannel1(ByVal val As String)
        ' A backspace (code 8) deletes the last character instead of being appended. On an empty
        ' box it does nothing.
        If val = [Char].ConvertFromUtf32(8) Then
            If NotesBox.Text.Length > 0 Then
                NotesBox.Select(NotesBox.TextLength - 1, 1)
                NotesBox.SelectedText = ""
            End If
        Else
            ' One leading character is dropped before each append once the box holds more than
            ' 1024. Its length therefore settles at 1025: 1024 grows to 1025, and 1025 drops to
            ' 1024 and then returns to 1025.
            If NotesBox.Text.Length > 1024 Then
                NotesBox.Select(0, 1)
                NotesBox.SelectedRtf = String.Empty
            End If

            ' A carriage return becomes a space, so the text stays on the box's line instead of
            ' scrolling out of view.
            If val = vbCr Then
                NotesBox.AppendText(" ")
            Else
                NotesBox.AppendText(val)
            End If
        End If

        ' Moving the caret to the end, with the selection kept visible, keeps the newest text in
        ' view.
        NotesBox.SelectionStart = NotesBox.Text.Length
        NotesBox.HideSelection = False

        ' With ReplaceText set, the box and both of its row labels are recoloured on every
        ' character. Only the box text is lower-cased, so ReplaceText is compared exactly as
        ' stored.
        If ReplaceText <> "" Then
            If TrimTextToWidth(NotesBox.Text, NotesBox.Font, NotesBox.Width).ToLower.Contains(ReplaceText) Then
                NotesBox.BackColor = GridColor
                FieldLabel14.BackColor = GridColor
                FieldLabel1.BackColor = GridColor
            Else
                ' With no match, odd channels (1, 3, 5, 7) go back to BorderColor and even
                ' channels (2, 4, 6) go back to HighlightColor, so the rows alternate.
                NotesBox.BackColor = BorderColor
                FieldLabel14.BackColor = BorderColor
                FieldLabel1.BackColor = BorderColor
            End If
        End If
    End Sub

    ''' <summary>
    ''' Channel 2 uses PreviewBox, with FieldLabel13 and FieldLabel6 on its row.
    ''' </summary>
    Private Sub AppendCharToChannel2(ByVal val As String)
        If val = [Char].ConvertFromUtf32(8) Then
            If PreviewBox.Text.Length > 0 Then
                PreviewBox.Select(PreviewBox.TextLength - 1, 1)
                PreviewBox.SelectedText = ""
            End If
        Else
            If PreviewBox.Text.Length > 1024 Then
                PreviewBox.Select(0, 1)
                PreviewBox.SelectedRtf = String.Empty
            End If

            If val = vbCr Then
                PreviewBox.AppendText(" ")
            Else
                PreviewBox.AppendText(val)
            End If
        End If
        PreviewBox.SelectionStart = PreviewBox.Text.Length
        PreviewBox.HideSelection = False

        If ReplaceText <> "" Then
            If TrimTextToWidth(PreviewBox.Text, PreviewBox.Font, PreviewBox.Width).ToLower.Contains(ReplaceText) Then
                PreviewBox.BackColor = GridColor
                FieldLabel13.BackColor = GridColor
                FieldLabel6.BackColor = GridColor
            Else
                ' This is an even channel, so with no match it returns to HighlightColor rather
                ' than BorderColor.
                PreviewBox.BackColor = HighlightColor
                FieldLabel13.BackColor = HighlightColor
                FieldLabel6.BackColor = HighlightColor
            End If
        End If
    End Sub

    ''' <summary>
    ''' Channel 3 uses TemplateBox, with FieldLabel12 and CallLabel on its row.
    ''' </summary>
    Private Sub AppendCharToChannel3(ByVal val As String)
        If val = [Char].ConvertFromUtf32(8) Then
            If TemplateBox.Text.Length > 0 Then
                TemplateBox.Select(TemplateBox.TextLength - 1, 1)
                TemplateBox.SelectedText = ""
            End If
        Else
            If TemplateBox.Text.Length > 1024 Then
                TemplateBox.Select(0, 1)
                TemplateBox.SelectedRtf = String.Empty
            End If

            If val = vbCr Then
                TemplateBox.AppendText(" ")
            Else
                TemplateBox.AppendText(val)
            End If
        End If
        TemplateBox.SelectionStart = TemplateBox.Text.Length
        TemplateBox.HideSelection = False

        If ReplaceText <> "" Then
            If TrimTextToWidth(TemplateBox.Text, TemplateBox.Font, TemplateBox.Width).ToLower.Contains(ReplaceText) Then
                TemplateBox.BackColor = GridColor
                FieldLabel12.BackColor = GridColor
                CallLabel.BackColor = GridColor
            Else
                TemplateBox.BackColor = BorderColor
                FieldLabel12.BackColor = BorderColor
                CallLabel.BackColor = BorderColor
            End If
        End If
    End Sub

    ''' <summary>
    ''' Channel 4 uses FooterBox, with FieldLabel11 and FieldLabel4, and with no match it reverts to
    ''' HighlightColor.
    ''' </summary>
    Private Sub AppendCharToChannel4(ByVal val As String)
        If val = [Char].ConvertFromUtf32(8) Then
            If FooterBox.Text.Length > 0 Then
                FooterBox.Select(FooterBox.TextLength - 1, 1)
                FooterBox.SelectedText = ""
            End If
        Else
            If FooterBox.Text.Length > 1024 Then
                FooterBox.Select(0, 1)
                FooterBox.SelectedRtf = String.Empty
            End If

            If val = vbCr Then
                FooterBox.AppendText(" ")
            Else
                FooterBox.AppendText(val)
            End If
        End If
        FooterBox.SelectionStart = FooterBox.Text.Length
        FooterBox.HideSelection = False

        If ReplaceText <> "" Then
            If TrimTextToWidth(FooterBox.Text, FooterBox.Font, FooterBox.Width).ToLower.Contains(ReplaceText) Then
                FooterBox.BackColor = GridColor
                FieldLabel11.BackColor = GridColor
                FieldLabel4.BackColor = GridColor
            Else
                FooterBox.BackColor = HighlightColor
                FieldLabel11.BackColor = HighlightColor
                FieldLabel4.BackColor = HighlightColor
            End If
        End If
    End Sub

    ''' <summary>
    ''' Channel 5 uses HeaderBox, with FieldLabel10 and FieldLabel3, and with no match it reverts to
    ''' BorderColor.
    ''' </summary>
    Private Sub AppendCharToChannel5(ByVal val As String)
        If val = [Char].ConvertFromUtf32(8) Then
            If HeaderBox.Text.Length > 0 Then
                HeaderBox.Select(HeaderBox.TextLength - 1, 1)
                HeaderBox.SelectedText = ""
            End If
        Else
            If HeaderBox.Text.Length > 1024 Then
                HeaderBox.Select(0, 1)
                HeaderBox.SelectedRtf = String.Empty
            End If

            If val = vbCr Then
                HeaderBox.AppendText(" ")
            Else
                HeaderBox.AppendText(val)
            End If
        End If
        HeaderBox.SelectionStart = HeaderBox.Text.Length
        HeaderBox.HideSelection = False

        If ReplaceText <> "" Then
            If TrimTextToWidth(HeaderBox.Text, HeaderBox.Font, HeaderBox.Width).ToLower.Contains(ReplaceText) Then
                HeaderBox.BackColor = GridColor
                FieldLabel10.BackColor = GridColor
                FieldLabel3.BackColor = GridColor
            Else
                HeaderBox.BackColor = BorderColor
                FieldLabel10.BackColor = BorderColor
                FieldLabel3.BackColor = BorderColor
            End If
        End If
    End Sub

    ''' <summary>
    ''' Channel 6 uses ResultBox, with FieldLabel9 and FieldLabel2, and with no match it reverts to
    ''' HighlightColor.
    ''' </summary>
    Private Sub AppendCharToChannel6(ByVal val As String)
        If val = [Char].ConvertFromUtf32(8) Then
            If ResultBox.Text.Length > 0 Then
                ResultBox.Select(ResultBox.TextLength - 1, 1)
                ResultBox.SelectedText = ""
            End If
        Else
            If ResultBox.Text.Length > 1024 Then
                ResultBox.Select(0, 1)
                ResultBox.SelectedRtf = String.Empty
            End If

            If val = vbCr Then
                ResultBox.AppendText(" ")
            Else
                ResultBox.AppendText(val)
            End If
        End If
        ResultBox.SelectionStart = ResultBox.Text.Length
        ResultBox.HideSelection = False

        If ReplaceText <> "" Then
            If TrimTextToWidth(ResultBox.Text, ResultBox.Font, ResultBox.Width).ToLower.Contains(ReplaceText) Then
                ResultBox.BackColor = GridColor
                FieldLabel9.BackColor = GridColor
                FieldLabel2.BackColor = GridColor
            Else
                ResultBox.BackColor = HighlightColor
                FieldLabel9.BackColor = HighlightColor
                FieldLabel2.BackColor = HighlightColor
            End If
        End If
    End Sub

    ''' <summary>
    ''' Channel 7 uses QueryBox, with FieldLabel8 and DistanceLabel, and with no match it reverts to
    ''' BorderColor.
    ''' </summary>
    Private Sub AppendCharToChannel7(ByVal val As String)
        If val = [Char].ConvertFromUtf32(8) Then
            If QueryBox.Text.Length > 0 Then
                QueryBox.Select(QueryBox.TextLength - 1, 1)
                QueryBox.SelectedText = ""
            End If
        Else
            If QueryBox.Text.Length > 1024 Then
                QueryBox.Select(0, 1)
                QueryBox.SelectedRtf = String.Empty
            End If

            If val = vbCr Then
                QueryBox.AppendText(" ")
            Else
                QueryBox.AppendText(val)
            End If
        End If
        QueryBox.SelectionStart = QueryBox.Text.Length
        QueryBox.HideSelection = False

        If ReplaceText <> "" Then
            If TrimTextToWidth(QueryBox.Text, QueryBox.Font, QueryBox.Width).ToLower.Contains(ReplaceText) Then
                QueryBox.BackColor = GridColor
                FieldLabel8.BackColor = GridColor
                DistanceLabel.BackColor = GridColor
            Else
                QueryBox.BackColor = BorderColor
                FieldLabel8.BackColor = BorderColor
                DistanceLabel.BackColor = BorderColor
            End If
        End If
    End Sub

#End Region

End Class
