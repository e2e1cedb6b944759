''' <summary>
''' Builds a raw printer command string for a label of up to four lines, each taken from one cell of
''' a grid row, for each supported printer and media pair. ConstructRAW picks the printer's command
''' dialect and centres the block vertically. It then walks the four combo boxes in order, emitting
''' a text field, a barcode field or nothing for each, and moves a running vertical position down by
''' that line's height. GetFieldName turns each combo box choice into the grid column whose value is
''' printed. Unsupported printer or media names yield an empty string.
''' </summary>
Module BarcodePrinting
    ''' <summary>
    ''' These heights are in the same layout units as y. The Zebra branch multiplies them by 8 to
    ''' get its offsets, while the Toshiba branch uses its own fixed steps.
    ''' </summary>
    Public Const TEXT_HEIGHT As Integer = 3
    Public Const BARCODE_HEIGHT As Integer = 12
    Public Const GAP As Integer = 1

    ''' <summary>
    ''' These strings are compared verbatim against the PrinterType argument in ConstructRAW's
    ''' Select Case, so a caller must pass exactly one of these values to get any output.
    ''' </summary>
    Public Class PrinterTypes
        Public Const Toshiba_EV4T_GS13_QM_R As String = "Toshiba EV4T-GS13-QM-R"
        Public Const Zebra_GX420t As String = "Zebra GX420t"
    End Class

    ''' <summary>
    ''' MediaType is matched the same way, and this is the only medium that has a layout in either
    ''' printer branch.
    ''' </summary>
    Public Class MediaTypes
        Public Const ZSelect_70x32 As String = "Z-Select 70mm x 32mm"
    End Class

    ''' <summary>
    ''' RequiredHeight is the total height of the chosen lines within the 32-unit label. Each combo
    ''' box's SelectedIndex chooses the kind of line: 0 is blank, 2 and 3 are barcodes, and any
    ''' other index is text. Each referenced cell must hold a value, because its Value.ToString is
    ''' called directly. Copies is written into the job's quantity field.
    ''' </summary>
    Public Function ConstructRAW(ByVal PrinterType As String, ByVal MediaType As String, ByVal r As DataGridViewRow, ByVal cbLine1 As ComboBox, ByVal cbLine2 As ComboBox, ByVal cbLine3 As ComboBox, ByVal cbLine4 As ComboBox, ByVal Copies As Integer, ByVal RequiredHeight As Integer) As String
        Dim y As Integer = 0
        Dim RAW As String = ""

        ' Halving the spare height centres the block, but each printer branch recomputes y itself
        ' before using it.
        y = (32 - RequiredHeight) / 2
        If y < 0 Then
            y = 0
        End If

        Select Case PrinterType
            Case PrinterTypes.Toshiba_EV4T_GS13_QM_R
                Select Case MediaType
                    Case MediaTypes.ZSelect_70x32
                        ' Assignment to an Integer rounds half to even. RequiredHeight 20 gives 6,
                        ' then 6 - 1.5 = 4.5 rounds to 4. The clamp makes a block taller than the
                        ' label start at the top edge.
                        y = (32 - RequiredHeight) / 2
                        y = y - 1.5
                        If y < 0 Then
                            y = 0
                        End If

                        Dim StartPos As Integer = 50
                        ' Toshiba positions are y times 10, so y = 4 starts the first line from
                        ' 40.
                        Dim ypos As Integer = (y * 10)
                        ' Text fields and barcode fields are numbered by separate two-digit
                        ' counters, so each field gets a distinct number within its kind, in line
                        ' order.
                        Dim SCount As Integer = 0
                        Dim XICount As Integer = 0

                        ' The format and clear commands come before every field command, so they
                        ' must stay ahead of the line sections.
                        RAW += "{D0340,0700,0320|}"
                        RAW += "{C|}"

                        'Line 1
                        Select Case cbLine1.SelectedIndex
                            ' Index 0 leaves the line empty. Nothing is emitted and ypos does not
                            ' move, so the next chosen line takes its place.
                            Case 0
                            Case 2
                                ' A barcode field is placed 15 below ypos and reserves 130 before
                                ' the next line. With ypos 40 it sits at 0055 and the next line
                                ' starts at 170.
                                RAW += "{XB" + XICount.ToString("00") + ";0050," + (ypos + 15).ToString("0000") + ",3,1,02,02,05,05,02,0,0098,+0000000000,0,00=" + r.Cells(GetFieldName(cbLine1)).Value.ToString() + "|}"
                                ypos = ypos + 130
                                XICount += 1
                            Case 3
                                'UK
                                RAW += "{XB" + XICount.ToString("00") + ";0050," + (ypos + 15).ToString("0000") + ",9,1,02,0,0098,+0000000000,000,0,00=" + r.Cells(GetFieldName(cbLine1)).Value.ToString() + "|}"
                                ypos = ypos + 130
                                XICount += 1
                            Case Else
                                ' Index 1 and any index above 3 print the cell as text at ypos +
                                ' 30 and step down 40. With ypos 40 the text sits at 0070 and the
                                ' next line starts at 80.
                                RAW += "{PV" + SCount.ToString("00") + ";0050," + (ypos + 30).ToString("0000") + ",0030,0030,B,00,B=" + r.Cells(GetFieldName(cbLine1)).Value.ToString() + "|}"
                                ypos = ypos + 40
                                SCount = SCount + 1
                        End Select

                        'Line 2
                        Select Case cbLine2.SelectedIndex
                            Case 0
                            Case 2
                                RAW += "{XB" + XICount.ToString("00") + ";0050," + (ypos + 15).ToString("0000") + ",3,1,02,02,05,05,02,0,0098,+0000000000,0,00=" + r.Cells(GetFieldName(cbLine2)).Value.ToString() + "|}"
                                ypos = ypos + 130
                                XICount += 1
                            Case 3
                                'UK
                                RAW += "{XB" + XICount.ToString("00") + ";0050," + (ypos + 15).ToString("0000") + ",9,1,02,0,0098,+0000000000,000,0,00=" + r.Cells(GetFieldName(cbLine2)).Value.ToString() + "|}"
                                ypos = ypos + 130
                                XICount += 1
                            Case Else
                                RAW += "{PV" + SCount.ToString("00") + ";0050," + (ypos + 30).ToString("0000") + ",0030,0030,B,00,B=" + r.Cells(GetFieldName(cbLine2)).Value.ToString() + "|}"
                                ypos = ypos + 40
                                SCount = SCount + 1
                        End Select

                        'Line 3
                        Select Case cbLine3.SelectedIndex
                            Case 0
                            Case 2
                                RAW += "{XB" + XICount.ToString("00") + ";0050," + (ypos + 15).ToString("0000") + ",3,1,02,02,05,05,02,0,0098,+0000000000,0,00=" + r.Cells(GetFieldName(cbLine3)).Value.ToString() + "|}"
                                ypos = ypos + 130
                                XICount += 1
                            Case 3
                                'UK
                                RAW += "{XB" + XICount.ToString("00") + ";0050," + (ypos + 15).ToString("0000") + ",9,1,02,0,0098,+0000000000,000,0,00=" + r.Cells(GetFieldName(cbLine3)).Value.ToString() + "|}"
                                ypos = ypos + 130
                                XICount += 1
                            Case Else
                                RAW += "{PV" + SCount.ToString("00") + ";0050," + (ypos + 30).ToString("0000") + ",0030,0030,B,00,B=" + r.Cells(GetFieldName(cbLine3)).Value.ToString() + "|}"
                                ypos = ypos + 40
                                SCount = SCount + 1
                        End Select

                        'Line 4
                        Select Case cbLine4.SelectedIndex
                            Case 0
                            Case 2
                                RAW += "{XB" + XICount.ToString("00") + ";0050," + (ypos + 15).ToString("0000") + ",3,1,02,02,05,05,02,0,0098,+0000000000,0,00=" + r.Cells(GetFieldName(cbLine4)).Value.ToString() + "|}"
                                ypos = ypos + 130
                                XICount += 1
                            Case 3
                                'UK
                                RAW += "{XB" + XICount.ToString("00") + ";0050," + (ypos + 15).ToString("0000") + ",9,1,02,0,0098,+0000000000,000,0,00=" + r.Cells(GetFieldName(cbLine4)).Value.ToString() + "|}"
                                ypos = ypos + 130
                                XICount += 1
                            Case Else
                                RAW += "{PV" + SCount.ToString("00") + ";0050," + (ypos + 30).ToString("0000") + ",0030,0030,B,00,B=" + r.Cells(GetFieldName(cbLine4)).Value.ToString() + "|}"
                                ypos = ypos + 40
                                SCount = SCount + 1
                        End Select

                        ' The issue command is appended after every field. Copies is zero-padded
                        ' to four digits.
                        RAW = RAW + "{XS;I," + Copies.ToString("0000") + ",0002C5211|}"

                    ' Unknown media returns an empty string rather than a partial command.
                    Case Else
                        Return ""
                End Select
            Case PrinterTypes.Zebra_GX420t
                Select Case MediaType
                    Case MediaTypes.ZSelect_70x32
                        y = (32 - RequiredHeight) / 2
                        y = y - 1.5
                        If y < 0 Then
                            y = 0
                        End If
                        ' Zebra positions scale y by 8, the same factor applied to the height
                        ' constants, so y = 4 starts at 32.
                        Dim ypos As Integer = (y * 8)

                        ' In ZPL, ^XA opens the label format and the closing ^XZ ends it, so all
                        ' fields must be appended between the two.
                        RAW += "^XA" ' Begin format.
                        RAW += "^JMA"

                        'Shift the left hand margin to allow for peel off backing labels
                        RAW += "^LH150,0"

                        'Line 1
                        Select Case cbLine1.SelectedIndex
                            Case 0
                            Case 2
                                ' ^B3 draws a Code 39 barcode 12 × 8 = 96 dots tall with no
                                ' printed interpretation line. Its field origin is ypos + 24, and
                                ' ypos then advances by (12 + 1) × 8 = 104.
                                RAW += "^FO10," + (ypos + TEXT_HEIGHT * 8).ToString + "^BY2,2.5^B3N,N," + (BARCODE_HEIGHT * 8).ToString + ",N,N^FD" + r.Cells(GetFieldName(cbLine1)).Value.ToString + "^FS"
                                ypos = ypos + (BARCODE_HEIGHT + GAP) * 8
                            ' Index 3 uses ^BC, a Code 128 barcode, with the same height, origin
                            ' and advance as index 2.
                            Case 3
                                'UK
                                RAW += "^FO10," + (ypos + TEXT_HEIGHT * 8).ToString + "^BY2,2.5^BCN," + (BARCODE_HEIGHT * 8).ToString + ",N,N,N^FD" + r.Cells(GetFieldName(cbLine1)).Value.ToString + "^FS"
                                ypos = ypos + (BARCODE_HEIGHT + GAP) * 8
                            ' Text uses font O at 24 dots. With ypos 32 the field origin is 56,
                            ' and the next line starts at 32 + (3 + 1) × 8 = 64.
                            Case Else
                                'Text
                                RAW += "^FO10," + (ypos + TEXT_HEIGHT * 8).ToString() + "^AON," + (TEXT_HEIGHT * 8).ToString + "^FD" + r.Cells(GetFieldName(cbLine1)).Value.ToString + "^FS"
                                ypos = ypos + (TEXT_HEIGHT + GAP) * 8
                        End Select


                        'Line 2
                        Select Case cbLine2.SelectedIndex
                            Case 0
                            Case 2
                                RAW += "^FO10," + (ypos + TEXT_HEIGHT * 8).ToString + "^BY2,2.5^B3N,N," + (BARCODE_HEIGHT * 8).ToString() + ",N,N^FD" + r.Cells(GetFieldName(cbLine2)).Value.ToString + "^FS"
                                ypos = ypos + (BARCODE_HEIGHT + GAP) * 8
                            Case 3
                                'UK
                                RAW += "^FO10," + (ypos + TEXT_HEIGHT * 8).ToString + "^BY2,2.5^BCN," + (BARCODE_HEIGHT * 8).ToString() + ",N,N,N^FD" + r.Cells(GetFieldName(cbLine2)).Value.ToString + "^FS"
                                ypos = ypos + (BARCODE_HEIGHT + GAP) * 8
                            Case Else
                                'Text
                                RAW += "^FO10," + (ypos + TEXT_HEIGHT * 8).ToString() + "^AON," + (TEXT_HEIGHT * 8).ToString + "^FD" + r.Cells(GetFieldName(cbLine2)).Value.ToString + "^FS"
                                ypos = ypos + (TEXT_HEIGHT + GAP) * 8
                        End Select

                        'Line 3
                        Select Case cbLine3.SelectedIndex
                            Case 0
                            Case 2
                                RAW += "^FO10," + (ypos + TEXT_HEIGHT * 8).ToString + "^BY2,2.5^B3N,N," + (BARCODE_HEIGHT * 8).ToString() + ",N,N^FD" + r.Cells(GetFieldName(cbLine3)).Value.ToString + "^FS"
                                ypos = ypos + (BARCODE_HEIGHT + GAP) * 8
                            Case 3
                                'UK
                                RAW += "^FO10," + (ypos + TEXT_HEIGHT * 8).ToString + "^BY2,2.5^BCN," + (BARCODE_HEIGHT * 8).ToString() + ",N,N,N^FD" + r.Cells(GetFieldName(cbLine3)).Value.ToString + "^FS"
                                ypos = ypos + (BARCODE_HEIGHT + GAP) * 8
                            Case Else
                                'Text
                                RAW += "^FO10," + (ypos + TEXT_HEIGHT * 8).ToString() + "^AON," + (TEXT_HEIGHT * 8).ToString + "^FD" + r.Cells(GetFieldName(cbLine3)).Value.ToString + "^FS"
                                ypos = ypos + (TEXT_HEIGHT + GAP) * 8
                        End Select


                        'Line 4
                        Select Case cbLine4.SelectedIndex
                            Case 0
                            Case 2
                                RAW += "^FO10," + (ypos + TEXT_HEIGHT * 8).ToString + "^BY2,2.5^B3N,N," + (BARCODE_HEIGHT * 8).ToString() + ",N,N^FD" + r.Cells(GetFieldName(cbLine4)).Value.ToString + "^FS"
                                ypos = ypos + (BARCODE_HEIGHT + GAP) * 8
                            Case 3
                                'UK
                                RAW += "^FO10," + (ypos + TEXT_HEIGHT * 8).ToString + "^BY2,2.5^BCN," + (BARCODE_HEIGHT * 8).ToString() + ",N,N,N^FD" + r.Cells(GetFieldName(cbLine4)).Value.ToString + "^FS"
                                ypos = ypos + (BARCODE_HEIGHT + GAP) * 8
                            Case Else
                                'Text
                                RAW += "^FO10," + (ypos + TEXT_HEIGHT * 8).ToString() + "^AON," + (TEXT_HEIGHT * 8).ToString + "^FD" + r.Cells(GetFieldName(cbLine4)).Value.ToString + "^FS"
                                ypos = ypos + (TEXT_HEIGHT + GAP) * 8
                        End Select

                        ' ^PQ sets the print quantity for this format, so the whole label repeats
                        ' Copies times.
                        RAW = RAW + "^PQ" + Copies.ToString()
                        RAW += "^XZ" ' End format.
                    Case Else
                        Return ""
                End Select
            ' Any other printer name gives an empty string, the same result as an unknown medium.
            Case Else
                Return ""
        End Select

        Return RAW
    End Function

    ''' <summary>
    ''' Maps a combo box choice to a column name in the grid row. Index 0 returns an empty string,
    ''' which ConstructRAW never looks up because it skips that line. Indices 1 to 3 all read the
    ''' "Product Code" column, so index 1 prints it as text and indices 2 and 3 as barcodes. Higher
    ''' indices use the selected item's text as the column name, and that text must match a column
    ''' of the row's grid.
    ''' </summary>
    Private Function GetFieldName(ByVal cb As ComboBox) As String
        Select Case cb.SelectedIndex
            Case 0
                Return ""
            Case 1, 2, 3
                'EAN codes
                Return "Product Code"
            Case Else
                Return CType(cb.SelectedItem, String)
        End Select
    End Function

End Module
