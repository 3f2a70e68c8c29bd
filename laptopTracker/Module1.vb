''' <summary>
''' Lays out text items on printed pages from within a PrintPage handler, one item per readyPrint
''' call, with optional header text and barcode drawn at the top and bottom of the page. readyPrint
''' decides whether an item is printed; PrintLine draws it at the next free line and measures its
''' height with MeasureStringLines. The shared printLineCount carries the vertical position between
''' calls. When an item does not fit, HasMorePages is set, the counter returns to zero, and the item
''' stays pending for the next page event.
''' </summary>
Module Module1

    Public mainPrintFont As Font
    ''' <summary>
    ''' Running count of text lines already used on the current page; PrintLine reads it for the y
    ''' position and resets it to zero on overflow.
    ''' </summary>
    Public printLineCount As Integer
    ''' <summary>
    ''' The readyPrint parameter of the same name shadows this field inside readyPrint, so only the
    ''' argument the caller passes by reference is updated there.
    ''' </summary>
    Public position As Integer

    ''' <summary>
    ''' thisItem is the caller's index for this item and position is the index of the next item
    ''' still to be printed; items below position were printed on an earlier page and are skipped.
    ''' </summary>
    Public Sub readyPrint(ByVal sender As Object, ByRef e As Printing.PrintPageEventArgs, ByRef position As Integer, ByVal thisItem As Integer, ByVal alignment As Integer, ByVal printFont As Font, ByVal stringToPrint As String, Optional ByVal columnTwo As String = "", Optional ByVal headerText As String = "", Optional ByVal upcText As String = "", Optional ByVal upcPos As Integer = 300)
        ' Once an item has overflowed, every later call in the same page event does nothing, so
        ' the page ends with that item still unprinted.
        If Not e.HasMorePages = True And position <= thisItem Then
            PrintLine(sender, e, alignment, printFont, stringToPrint, columnTwo, headerText, upcText, upcPos)
            ' position advances only when the item fit; if PrintLine flagged a new page, the same
            ' item is tried first on the next page.
            If Not e.HasMorePages = True Then
                position += 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' alignment 0 uses the full width, 1 the left half, 2 the right half, and 3 both halves side
    ''' by side, with columnTwo in the right.
    ''' </summary>
    Private Sub PrintLine(ByVal sender As Object, ByRef ev As Printing.PrintPageEventArgs, ByVal alignment As Integer, ByVal printFont As Font, ByVal stringToPrint As String, Optional ByVal columnTwo As String = "", Optional ByVal headerText As String = "", Optional ByVal upcText As String = "", Optional ByVal upcPos As Integer = 300)
        Dim topMargin As Single = ev.MarginBounds.Top
        Dim columnOneLines As Double
        Dim columnTwoLines As Double
        Dim yPos As Single
        Dim leftMargin As Single = ev.MarginBounds.Left
        ' For example, a margin height of 900 and a line height of 20 give 45 lines per page.
        Dim linesPerPage As Single = ev.MarginBounds.Height / printFont.GetHeight(ev.Graphics)

        Dim columnOneText As String = Nothing

        'Make the header info
        If headerText <> "" Then
            ' This hidden form only supplies a Graphics object for measuring the header before the
            ' bitmap is sized.
            Dim m_pnl As New Windows.Forms.Form
            Dim font As New Font("Arial", 18, FontStyle.Bold)
            Dim barFont As New Font("3 of 9 Barcode", 28, FontStyle.Bold)


            Dim g As Graphics = m_pnl.CreateGraphics()
            Dim s As SizeF = g.MeasureString(headerText, font)
            Dim bm As Bitmap = New Bitmap(CInt(s.Width + 10), CInt(s.Height + 10))
            Dim gr As Graphics = Graphics.FromImage(bm)
            gr.FillRectangle(Brushes.White, New Rectangle(0, 0, bm.Width, bm.Height))
            ' Translating by the bitmap size and rotating 180 degrees maps (x, y) to (width - x,
            ' height - y), so the top header appears upside down.
            gr.TranslateTransform(bm.Width, bm.Height)
            gr.RotateTransform(180)
            gr.DrawString(headerText, font, Brushes.Black, New Rectangle(0, 0, bm.Width, bm.Height), StringFormat.GenericTypographic)
            If upcText <> "" Then
                ' With upcPos = -2 the barcode sits at the left margin. Otherwise it sits at half
                ' the page width minus upcPos; with a width of 850 and the default 300, that gives
                ' x = 125.
                If upcPos = -2 Then
                    ev.Graphics.DrawString(upcText, barFont, Brushes.Black, leftMargin, topMargin - 20)
                Else
                    ev.Graphics.DrawString(upcText, barFont, Brushes.Black, (ev.PageBounds.Width / 2) - upcPos, topMargin - 20)
                End If
            End If
            ev.Graphics.DrawImage(bm, New Point(leftMargin, topMargin))
            ' Both transforms are prepended, so repeating them composes to the identity and the
            ' bottom copy of the header is drawn upright.
            If upcPos <> -2 Then
                gr.FillRectangle(Brushes.White, New Rectangle(0, 0, bm.Width, bm.Height))
                gr.TranslateTransform(bm.Width, bm.Height)
                gr.RotateTransform(180)
                gr.DrawString(headerText, font, Brushes.Black, New Rectangle(0, 0, bm.Width, bm.Height), StringFormat.GenericTypographic)
                If upcText <> "" Then
                    ev.Graphics.DrawString(upcText, barFont, Brushes.Black, ev.PageBounds.Width - upcPos, ev.MarginBounds.Height - 20)
                End If
                ' The bitmap is s.Height + 10 tall, so this places its lower edge at
                ' MarginBounds.Height.
                ev.Graphics.DrawImage(bm, New Point(leftMargin, ev.MarginBounds.Height - s.Height - 10))
            End If
            gr.Dispose()
            bm.Dispose()
            g.Dispose()
            m_pnl.Dispose()
            font.Dispose()
            barFont.Dispose()
        End If
        'print the string to page
        columnOneText = stringToPrint

        ' For example, a top margin of 100, a line height of 20 and a count of 3 give yPos = 160.
        yPos = topMargin + (printLineCount * printFont.GetHeight(ev.Graphics))
        If alignment = 0 Then
            Dim columnOneRect As New RectangleF(leftMargin, yPos, ev.PageBounds.Width - (leftMargin * 2), ev.PageBounds.Height - (topMargin * 2))
            columnOneLines = MeasureStringLines(ev, columnOneText, printFont, New StringFormat, ev.PageBounds.Width - (leftMargin * 2), ev.PageBounds.Height - (topMargin * 2))
            If printLineCount + columnOneLines <= linesPerPage Then
                ev.Graphics.DrawString(columnOneText, printFont, Brushes.Black, columnOneRect, New StringFormat)
                printLineCount += columnOneLines
            Else
                ' Nothing is drawn for an item that does not fit, and resetting the counter makes
                ' it start at the top margin on the next page.
                ev.HasMorePages = True
                printLineCount = 0
            End If
        ElseIf alignment = 1 Then
            Dim columnOneRect As New RectangleF(leftMargin, yPos, (ev.PageBounds.Width - (leftMargin * 2)) / 2, ev.PageBounds.Height - (topMargin * 2))
            columnOneLines = MeasureStringLines(ev, columnOneText, printFont, New StringFormat, (ev.PageBounds.Width - (leftMargin * 2)) / 2, ev.PageBounds.Height - (topMargin * 2))
            If printLineCount + columnOneLines <= linesPerPage Then
                ev.Graphics.DrawString(columnOneText, printFont, Brushes.Black, columnOneRect, New StringFormat)
                printLineCount += columnOneLines
            Else
                ev.HasMorePages = True
                printLineCount = 0
            End If
        ElseIf alignment = 2 Then
            ' The right column starts at the middle of the margin area.
            Dim columnTwoRect As New RectangleF((ev.MarginBounds.Width / 2) + ev.MarginBounds.Left, yPos, (ev.PageBounds.Width - (leftMargin * 2)) / 2, ev.PageBounds.Height - (topMargin * 2))
            columnOneLines = MeasureStringLines(ev, columnOneText, printFont, New StringFormat, ev.MarginBounds.Width / 2, ev.PageBounds.Height - (topMargin * 2))
            If printLineCount + columnOneLines <= linesPerPage Then
                ev.Graphics.DrawString(columnOneText, printFont, Brushes.Black, columnTwoRect, New StringFormat)
                printLineCount += columnOneLines
            Else
                ev.HasMorePages = True
                printLineCount = 0
            End If
        ElseIf alignment = 3 Then
            Dim columnOneRect As New RectangleF(leftMargin, yPos, (ev.PageBounds.Width - (leftMargin * 2)) / 2, ev.PageBounds.Height - (topMargin * 2))
            columnOneLines = MeasureStringLines(ev, columnOneText, printFont, New StringFormat, (ev.PageBounds.Width - (leftMargin * 2)) / 2, ev.PageBounds.Height - (topMargin * 2))
            Dim columnTwoRect As New RectangleF((ev.MarginBounds.Width / 2) + ev.MarginBounds.Left, yPos, (ev.PageBounds.Width - (leftMargin * 2)) / 2, ev.PageBounds.Height - (topMargin * 2))
            columnTwoLines = MeasureStringLines(ev, columnTwo, printFont, New StringFormat, ev.MarginBounds.Width / 2, ev.PageBounds.Height - (topMargin * 2))
            ' Both columns may reach linesPerPage exactly.
            If printLineCount + columnOneLines <= linesPerPage And printLineCount + columnTwoLines <= linesPerPage Then
                ev.Graphics.DrawString(columnOneText, printFont, Brushes.Black, columnOneRect, New StringFormat)
                ev.Graphics.DrawString(columnTwo, printFont, Brushes.Black, columnTwoRect, New StringFormat)
                'Advance by the taller of the two columns
                If columnOneLines > columnTwoLines Then
                    printLineCount += columnOneLines
                Else
                    printLineCount += columnTwoLines
                End If
            Else
                ev.HasMorePages = True
                printLineCount = 0
            End If
        End If


    End Sub

    'return the number of lines a string fills
    Public Function MeasureStringLines(ByVal e As System.Drawing.Printing.PrintPageEventArgs, _
                                   ByVal measureString As String, _
                                   ByVal theFont As System.Drawing.Font, _
                                   ByVal theStringFormat As System.Drawing.StringFormat, _
                                   ByVal x As Integer, _
                                   ByVal y As Integer) As Double
        ' The size of the rectangle to hold the string.
        Dim stringSize As New SizeF(x, y)

        ' How many characters of the string will fit.
        Dim characters_that_fit As Integer

        ' How many lines of text the string occupies.
        Dim lines_filled As Integer

        ' Find how large the string is.
        Dim measureSize As New SizeF
        ' The overload fills lines_filled with the number of lines the string wraps to within the
        ' x by y layout box; the rest of the measurement is discarded.
        measureSize = e.Graphics.MeasureString(measureString, theFont, stringSize, theStringFormat, characters_that_fit, lines_filled)
        Return lines_filled
    End Function

End Module
