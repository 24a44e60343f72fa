Imports System.Collections.ObjectModel
Imports System.Data.SQLite
Imports System.IO
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports PdfSharp.Pdf

Namespace BelbeFen
''' <summary>
''' Report builders. Tables start at x 15 and are about 560 to 570 units wide. Each builder draws
''' directly with XGraphics and starts a new page when a row leaves less than 50 units at the
''' bottom.
''' </summary>
Module ModPDF
    ''' <summary>
    ''' Every XFont in this module is created from this family name, the badge cards included, so
    ''' one change here alters all documents at once. The resolver installed in Sub New is handed
    ''' this name when a font is first needed.
    ''' </summary>
    Const FontName As String = "Segoe UI Light"

    ' PDFsharp's Core build finds no font without a resolver; installed once, before the first report.
    Sub New()
        ' A module's Sub New runs once, before any member of the module is first used, so every
        ' public builder below finds a resolver in place. The Is Nothing test keeps a resolver
        ' that other code assigned earlier.
        If GlobalFontSettings.FontResolver Is Nothing Then GlobalFontSettings.FontResolver = New ClassFontResolver()
    End Sub

    ''' <summary>
    ''' Per-user report with one section per week (TypeTime 0) or per calendar month (any other
    ''' value) between Date_Debut and Date_Fin. User is matched as a name substring, not an ID. Each
    ''' period that has records gets its own detail table and totals.
    ''' </summary>
    Public Function StatistiqueUserPDFAuto(Date_Debut As Date, Date_Fin As Date, User As String, TypeTime As Integer) As String
        ' The Try covers the whole build, from the first drawing through the queries to Save. The
        ' caller therefore gets either a file name or String.Empty and never an exception.
        Try
            ' The Using disposes the document when the block is left, whether through the Return
            ' after Save or through an exception raised while drawing.
            Using L_Doc As New PdfDocument
                ' This sets only the document's metadata title. The visible heading is drawn
                ' separately from Params.Company.
                L_Doc.Info.Title = Lang.DocMadeBy & " TELBELIX-Software"
                ' This first page holds the company heading and the first table drawn. Further
                ' pages are added only by the page-break test or between periods.
                Dim L_Page As PdfPage = L_Doc.AddPage()
                ' L_Gfx is reassigned each time a page is added, so every draw call targets the
                ' page created last.
                Dim L_Gfx As XGraphics = XGraphics.FromPdfPage(L_Page)
                ' L_PosX is the table's left margin and L_PosY the running top of the next
                ' element, both in page units.
                Dim L_PosX As Integer = 15
                Dim L_PosY As Integer = 15
                ' Inside the cell loops L_PosXChange is an offset from L_PosX, but in the
                ' separator loops it is an absolute x. L_PosWith holds the width of the column
                ' being handled.
                Dim L_PosXChange As Integer = 0
                Dim L_PosWith As Integer = 0


                ' The text is drawn at a point rather than into a rectangle, so (15, 15) is the
                ' start of its baseline and the 18-point letters rise above it.
                L_Gfx.DrawString(Params.Company, New XFont(FontName, 18, XFontStyleEx.Bold), XBrushes.Black, L_PosX, L_PosY)
                ' The date is placed at x 400 on the same line as the company name. L_PosX is set
                ' back to 15 before the first table.
                L_PosX = 400
                ' The date shares the company name's baseline. ToLongDateString follows the
                ' current culture of the running thread.
                L_Gfx.DrawString(Lang.DateName & " : " & Now.ToLongDateString, New XFont(FontName, 10, XFontStyleEx.Regular), XBrushes.Black, L_PosX, L_PosY)

                ' DebutPeriode(j) and FinPeriode(j) bound period j. Both arrays always get the
                ' same upper bound, and the report loop relies on that pairing.
                Dim DebutPeriode() As DateTime
                Dim FinPeriode() As DateTime
                ' Any TypeTime other than 0, negative values included, takes the monthly branch.
                If TypeTime = 0 Then
                    ' ReDim takes an upper bound, so there are Ceiling(days / 7) + 1 weeks. A
                    ' 14-day span gives bound 2 and three weeks, and so does a 10-day span (10 / 7
                    ' = 1.43, rounded up to 2). A trailing week that holds no records is skipped
                    ' by the Data(0) test below.
                    ReDim DebutPeriode(Math.Ceiling(DateDiff(DateInterval.Day, Date_Debut, Date_Fin) / 7))
                    ' This must get the same bound as DebutPeriode, because the loop below writes
                    ' FinPeriode(i) for each index of DebutPeriode.
                    ReDim FinPeriode(Math.Ceiling(DateDiff(DateInterval.Day, Date_Debut, Date_Fin) / 7))
                    ' Count is the upper bound plus one, so every week slot is filled. The first
                    ' week starts on the Monday on or before Date_Debut, so records from those
                    ' earlier days fall inside the report too.
                    For i As Integer = 0 To DebutPeriode.Count - 1
                        ' Goes back (DayOfWeek + 6) Mod 7 days, DayOfWeek counting Sunday as 0. For a
                        ' Wednesday (3) that is 2 days back to Monday. Week i then starts i * 7
                        ' days later.
                        DebutPeriode(i) = Date_Debut.AddDays(-((Date_Debut.DayOfWeek + 6) Mod 7)).AddHours(-Date_Debut.Hour).AddMinutes(-Date_Debut.Minute).AddDays(i * 7)
                        ' AddHours(23 - Hour) and AddMinutes(59 - Minute) lift the time to 23:59
                        ' on the sixth day after the week start, so a week starting Monday 00:00
                        ' ends Sunday 23:59. Seconds are carried over from the start value.
                        FinPeriode(i) = DebutPeriode(i).AddDays(6).AddHours(23 - DebutPeriode(i).Hour).AddMinutes(59 - DebutPeriode(i).Minute)
                    Next
                Else
                    ' DateDiff by month counts calendar-month boundaries crossed, not elapsed
                    ' months, and it is used as an upper bound. From the 15th of one month to the
                    ' 2nd of the month two later gives 2, which means three months, each taken
                    ' whole.
                    ReDim DebutPeriode(DateDiff(DateInterval.Month, Date_Debut, Date_Fin))
                    ' This is the same bound as DebutPeriode, which keeps the two arrays paired by
                    ' index.
                    ReDim FinPeriode(DateDiff(DateInterval.Month, Date_Debut, Date_Fin))
                    ' Period 0 starts on the 1st of Date_Debut's month, and the last period ends
                    ' on the last day of Date_Fin's month. Whole months are reported even when the
                    ' chosen dates fall inside them.
                    For i As Integer = 0 To DebutPeriode.Count - 1
                        ' Each month runs from the 1st at 00:00:00 to its last day at 23:59:59.
                        ' DaysInMonth gives 28 or 29 for February, depending on the year.
                        DebutPeriode(i) = New Date(Date_Debut.AddMonths(i).Year, Date_Debut.AddMonths(i).Month, 1, 0, 0, 0)
                        ' The end is built from DebutPeriode(i), which already sits on day 1, so
                        ' DaysInMonth is asked about the right month. For April it returns 30, and
                        ' the period ends on the 30th at 23:59:59.
                        FinPeriode(i) = New Date(DebutPeriode(i).Year, DebutPeriode(i).Month, Date.DaysInMonth(DebutPeriode(i).Year, DebutPeriode(i).Month), 23, 59, 59)
                    Next
                End If


                ' Periods are visited in chronological order and share one document and one
                ' running L_PosY. Each period with records after the first one drawn starts on a
                ' page added at the end of the previous period.
                For j As Integer = 0 To DebutPeriode.Count - 1

                    ' Each period is queried separately, so a record is counted in the one period
                    ' that contains its start.
                    Dim Data() As String = Split(Return_Base(DebutPeriode(j), FinPeriode(j), User), "§")
                    ' The heading shows the computed period bounds, not Date_Debut and Date_Fin.
                    ' The first week can therefore be labelled with a Monday earlier than the
                    ' requested start.
                    Dim TitreDetail As String = Lang.PointageFrom & " " & DebutPeriode(j).ToShortDateString & " " & Lang.PointageTo & " " & FinPeriode(j).ToShortDateString
                    ' Split always returns at least one element, so Data(0) is empty exactly when
                    ' the query found no records. In that case nothing is drawn for this period.
                    If Data(0) <> String.Empty Then
                        ' This is an upper bound, not a count: six detail columns, indexed 0 to 5.
                        Dim MaxCol As Integer = 5
                        ' ColWith, ColType and TCol are parallel arrays, indexed by column.
                        Dim ColWith(MaxCol) As Integer
                        Dim ColType(MaxCol) As Integer
                        Dim TCol(MaxCol) As String

                        ' The six widths add up to 60 + 65 + 65 + 60 + 60 + 250 = 560. That sum
                        ' becomes TotalColWith and the width of every band and frame in the detail
                        ' table.
                        ColWith(0) = 60
                        ColWith(1) = 65
                        ColWith(2) = 65
                        ColWith(3) = 60
                        ColWith(4) = 60
                        ' The designation column gets the large remaining width because its text
                        ' is free-form. It is the only detail column that is cropped.
                        ColWith(5) = 250

                        'Type 0=Text;1=Text+2Espace;2=Crop-Text;3=Crop-Text+2Espace
                        ColType(0) = 0
                        ' Type 0 draws the text centred in its cell and does not crop it, so a
                        ' value wider than the cell is not shortened.
                        ColType(1) = 0
                        ColType(2) = 0
                        ColType(3) = 0
                        ColType(4) = 0
                        ' Type 3 puts one space before the text, crops the result to the column
                        ' width and draws it left-aligned. This keeps long designations within the
                        ' 250-unit cell.
                        ColType(5) = 3

                        ' The captions come from Lang, in the same order as the LigneIn fields
                        ' filled below.
                        TCol(0) = Lang.DateName
                        TCol(1) = Lang.HeureDeb
                        TCol(2) = Lang.HeureEnd
                        TCol(3) = Lang.ColType
                        TCol(4) = Lang.Temps
                        TCol(5) = Lang.Commentaire
                        ' The variable is declared inside the period block, so it starts at 0 and
                        ' ends at 560 for each period. The totals part reuses it for the totals
                        ' table width.
                        Dim TotalColWith As Integer = 0
                        For i As Integer = 0 To ColWith.Count - 1
                            TotalColWith += ColWith(i)
                        Next

                        ' Declared with bounds inside the loop, so a new zeroed array is made for
                        ' each period. Totals never carry over from the previous week or month.
                        Dim TotalGlobal(0 To 7) As Double
                        ' This is needed on the first page because the date line left L_PosX at
                        ' 400. After a page added between periods it is already 15.
                        L_PosX = 15
                        ' On the first page this puts the band at y 30, 15 below the company
                        ' baseline. A page added between periods resets L_PosY to 15, so its band
                        ' also lands at 30.
                        L_PosY += 15
                        ' The filled band is painted first, so the two title lines drawn over it
                        ' stay visible.
                        L_Gfx.DrawRectangle(XBrushes.WhiteSmoke, New XRect(L_PosX, L_PosY, TotalColWith, 40))
                        ' User is printed exactly as passed in, which is the search text given to
                        ' Return_Base and not a stored full name.
                        L_Gfx.DrawString(User, New XFont(FontName, 14, XFontStyleEx.Bold), XBrushes.Black, New XRect(L_PosX, L_PosY, TotalColWith, 20), XStringFormats.Center)
                        ' The lower 20-unit half of the band holds the period bounds.
                        L_Gfx.DrawString(TitreDetail, New XFont(FontName, 14, XFontStyleEx.Regular), XBrushes.Black, New XRect(L_PosX, L_PosY + 20, TotalColWith, 20), XStringFormats.Center)
                        ' The label box starts 30 units before TotalColWith and is 60 wide. With a
                        ' 560-wide table its centre sits at x 560, near the right end of the
                        ' table, which runs from 15 to 575.
                        L_Gfx.DrawString(Lang.Page & " 1", New XFont(FontName, 8, XFontStyleEx.Regular), XBrushes.Black, New XRect(TotalColWith - 30, L_PosY, 60, 40), XStringFormats.Center)
                        ' 40 covers the band and 5 leaves a gap before the column headers.
                        L_PosY += 45

                        ' Header cells are drawn left to right, each an outlined box of its own
                        ' width with a bold centred caption.
                        L_PosXChange = 0
                        For i As Integer = 0 To MaxCol
                            L_PosWith = ColWith(i)
                            L_Gfx.DrawRectangle(XPens.Black, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 20))
                            L_Gfx.DrawString(TCol(i), New XFont(FontName, 10, XFontStyleEx.Bold), XBrushes.Black, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 20), XStringFormats.Center)
                            L_PosXChange += L_PosWith
                        Next
                        ' Header rows are 20 high, while the data rows below are 15 high.
                        L_PosY += 20

                        ' This marks the top of the area that the closing frame and column
                        ' separators will cover. It is reset after each page break, so a frame
                        ' never spans two pages.
                        Dim L_PosYStart As Integer = L_PosY
                        ' False at the start leaves the first data row unshaded.
                        Dim L_ChgColor As Boolean = False
                        ' This font size and colour are shared by every data cell and by the
                        ' totals values.
                        Dim L_PosFontSize As Integer = 8
                        Dim L_ColorR As XBrush = XBrushes.Black

                        ' Data holds one element per record plus the trailing empty element left
                        ' by the final "§".
                        For i As Integer = 0 To Data.Count - 1

                            ' Fields arrive in the order written by Return_Base: date, start, end,
                            ' type code, type label, minutes, designation.
                            Dim DonIn() As String = Split(Data(i), ";")
                            ' Every record ends with "§", which leaves a final empty element after
                            ' Split. This test skips that element.
                            If DonIn(0) <> String.Empty Then
                                ' A fresh six-field row is made for each record, and index k feeds
                                ' column k.
                                Dim LigneIn(MaxCol) As String
                                ' Date, start time and end time are copied as Return_Base
                                ' formatted them. A record without Fin has an empty end time.
                                LigneIn(0) = DonIn(0)
                                LigneIn(1) = DonIn(1)
                                LigneIn(2) = DonIn(2)
                                ' The type code selects the total slot: code n adds to
                                ' TotalGlobal(n - 1). Codes outside 1 to 8 are listed as "???" and
                                ' counted in no total.
                                Select Case CInt(DonIn(3))
                                    ' DonIn(4) is the label Return_Base picked from Lang for the
                                    ' same type code, so this block only decides the total slot.
                                    Case EcStatut.Travail
                                        LigneIn(3) = DonIn(4)
                                        ' DonIn(5) is text, and VB's implicit conversion turns it
                                        ' into a number for the addition. A record without Fin
                                        ' adds its Total of 0.
                                        TotalGlobal(0) += DonIn(5)
                                    Case EcStatut.Pause
                                        LigneIn(3) = DonIn(4)
                                        TotalGlobal(1) += DonIn(5)
                                    Case EcStatut.Repas
                                        LigneIn(3) = DonIn(4)
                                        TotalGlobal(2) += DonIn(5)
                                    Case EcStatut.Absence
                                        LigneIn(3) = DonIn(4)
                                        TotalGlobal(3) += DonIn(5)
                                    Case EcStatut.Maladie
                                        LigneIn(3) = DonIn(4)
                                        TotalGlobal(4) += DonIn(5)
                                    Case EcStatut.Congé
                                        LigneIn(3) = DonIn(4)
                                        TotalGlobal(5) += DonIn(5)
                                    Case EcStatut.Recup
                                        LigneIn(3) = DonIn(4)
                                        TotalGlobal(6) += DonIn(5)
                                    Case EcStatut.RTT
                                        LigneIn(3) = DonIn(4)
                                        TotalGlobal(7) += DonIn(5)
                                    ' For an unknown code DonIn(4) is already "???". The literal
                                    ' is set anyway, and the minutes go into no total.
                                    Case Else
                                        LigneIn(3) = "???"
                                End Select
                                ' Every duration in this module goes through Conv_Text_Minute with
                                ' the same False and 3 arguments, so rows, totals and the net box
                                ' share one format.
                                LigneIn(4) = Conv_Text_Minute(CDbl(DonIn(5)), False, 3)
                                ' Return_Base already turned semicolons in the designation into
                                ' commas, so this field cannot be cut short by the split on ";".
                                LigneIn(5) = DonIn(6)

                                ' Rows alternate shading, starting with an unshaded row. The band
                                ' is painted before the cell text so the text stays on top.
                                If L_ChgColor Then
                                    ' The shading starts at L_PosX and covers the full table
                                    ' width, 15 high, which is exactly one data row.
                                    L_Gfx.DrawRectangle(XBrushes.WhiteSmoke, New XRect(L_PosX, L_PosY, TotalColWith, 15))
                                    L_ChgColor = False
                                Else
                                    L_ChgColor = True
                                End If

                                ' Cells are drawn left to right, and the offset logic below
                                ' depends on visiting the columns in increasing order.
                                For k As Integer = 0 To MaxCol
                                    If k = 0 Then
                                        ' The offset is reset at the start of each row, because
                                        ' the previous row left it at the last column's position.
                                        L_PosXChange = 0
                                    Else
                                        ' L_PosWith still holds the previous column's width at
                                        ' this point, so the offset has to advance before
                                        ' L_PosWith is reloaded on the next line. Swapping the two
                                        ' steps would shift every cell right by its own width.
                                        L_PosXChange += L_PosWith
                                    End If
                                    L_PosWith = ColWith(k)
                                    ' This chooses how the cell text is placed. With the settings
                                    ' above, columns 0 to 4 use case 0 and column 5 uses case 3.
                                    Select Case ColType(k)
                                        Case 0
                                            ' The text is centred in a 15-high cell whose left
                                            ' edge is L_PosX + L_PosXChange.
                                            L_Gfx.DrawString(LigneIn(k), New XFont(FontName, L_PosFontSize, XFontStyleEx.Regular), L_ColorR, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 15), XStringFormats.Center)
                                        Case 1
                                            L_Gfx.DrawString(" " & LigneIn(k), New XFont(FontName, L_PosFontSize, XFontStyleEx.Regular), L_ColorR, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 15), XStringFormats.CenterLeft)
                                        Case 2
                                            ' CropString measures with the same font that draws
                                            ' the text, so the cropped result fits the width it
                                            ' was checked against.
                                            L_Gfx.DrawString(CropString(LigneIn(k), New XFont(FontName, L_PosFontSize, XFontStyleEx.Regular), ColWith(k), L_Gfx), New XFont(FontName, L_PosFontSize, XFontStyleEx.Regular), L_ColorR, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 15), XStringFormats.Center)
                                        Case 3
                                            ' The leading space is part of what CropString
                                            ' measures, so it counts toward the column width.
                                            L_Gfx.DrawString(CropString(" " & LigneIn(k), New XFont(FontName, L_PosFontSize, XFontStyleEx.Regular), ColWith(k), L_Gfx), New XFont(FontName, L_PosFontSize, XFontStyleEx.Regular), L_ColorR, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 15), XStringFormats.CenterLeft)
                                    End Select
                                Next

                                ' This moves to the top of the next row, since the row just drawn
                                ' took 15 units.
                                L_PosY += 15

                                ' The check comes after the row is drawn, so that row always stays
                                ' on the current page. The new page opens with its headers ready
                                ' for the next row.
                                If L_PosY + 50 > L_Gfx.PageSize.Height Then

                                    ' Closes the table on this page with one frame around all rows
                                    ' drawn since L_PosYStart. Only MaxCol inner separators are
                                    ' drawn, since the frame supplies the outer edges. With the
                                    ' default widths and L_PosX 15, the separators fall at x 75,
                                    ' 140, 205, 265 and 325.
                                    L_Gfx.DrawRectangle(XPens.Black, New XRect(L_PosX, L_PosYStart, TotalColWith, L_PosY - L_PosYStart))

                                    ' Unlike the cell loops, this running x starts from the margin
                                    ' L_PosX, because DrawLine takes page coordinates rather than
                                    ' offsets.
                                    L_PosXChange = L_PosX
                                    For k As Integer = 0 To MaxCol - 1
                                        L_PosWith = ColWith(k)
                                        ' Each separator runs from L_PosYStart down to the current
                                        ' L_PosY, the bottom of the last row on this page.
                                        L_Gfx.DrawLine(XPens.Black, L_PosXChange + L_PosWith, L_PosYStart, L_PosXChange + L_PosWith, L_PosY)
                                        L_PosXChange += L_PosWith
                                    Next

                                    ' Continuation pages restart at the top margin and do not
                                    ' repeat the company heading.
                                    L_PosY = 15
                                    L_PosX = 15
                                    ' AddPage appends after the current last page, so the
                                    ' PageCount used below equals this page's position in the
                                    ' document.
                                    Dim PageNext As PdfPage = L_Doc.AddPage()
                                    ' Portrait is set explicitly here; the first page keeps
                                    ' PDFsharp's default orientation.
                                    PageNext.Orientation = PageOrientation.Portrait
                                    ' From here on every drawing call targets the new page.
                                    L_Gfx = XGraphics.FromPdfPage(PageNext)

                                    ' Continuation bands are 20 high and show only the period
                                    ' title, without the user line of the first page.
                                    L_Gfx.DrawRectangle(XBrushes.WhiteSmoke, New XRect(L_PosX, L_PosY, TotalColWith, 20))
                                    L_Gfx.DrawString(TitreDetail, New XFont(FontName, 14, XFontStyleEx.Bold), XBrushes.Black, New XRect(L_PosX, L_PosY, TotalColWith, 20), XStringFormats.Center)
                                    ' Continuation pages show the document-wide page count. The
                                    ' first page of each period is always labelled 1, so in the
                                    ' multi-period report the two numbers can differ.
                                    L_Gfx.DrawString(Lang.Page & " " & L_Doc.PageCount, New XFont(FontName, 8, XFontStyleEx.Regular), XBrushes.Black, New XRect(TotalColWith - 30, L_PosY, 60, 20), XStringFormats.Center)
                                    ' 20 covers the band and 5 leaves a gap before the repeated
                                    ' column headers.
                                    L_PosY += 25

                                    ' The column headers are repeated so that each page's part of
                                    ' the table can be read on its own.
                                    L_PosXChange = 0
                                    For k As Integer = 0 To MaxCol
                                        L_PosWith = ColWith(k)
                                        L_Gfx.DrawRectangle(XPens.Black, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 20))
                                        L_Gfx.DrawString(TCol(k), New XFont(FontName, 10, XFontStyleEx.Bold), XBrushes.Black, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 20), XStringFormats.Center)
                                        L_PosXChange += L_PosWith
                                    Next
                                    L_PosY += 20

                                    ' The next frame must begin below the repeated header,
                                    ' otherwise it would enclose the header rows.
                                    L_PosYStart = L_PosY

                                End If
                            End If
                        Next

                        ' Closes the frame for the rows on the last page of this period. A
                        ' non-empty Data(0) means at least one row was drawn.
                        L_Gfx.DrawRectangle(XPens.Black, New XRect(L_PosX, L_PosYStart, TotalColWith, L_PosY - L_PosYStart))
                        ' With the default widths the last separator is at x 325. The 250-wide
                        ' designation cell then runs to the frame's right edge at 575.
                        L_PosXChange = L_PosX
                        For i As Integer = 0 To MaxCol - 1
                            L_PosWith = ColWith(i)
                            L_Gfx.DrawLine(XPens.Black, L_PosXChange + L_PosWith, L_PosYStart, L_PosXChange + L_PosWith, L_PosY)
                            L_PosXChange += L_PosWith
                        Next

                        ' The totals table has eight category columns (upper bound 7), minus one
                        ' for each disabled optional category. Work, break and meal are always
                        ' present. With absence and RTT off, MaxCol is 5 and the table has six
                        ' columns.
                        MaxCol = 7
                        ' Each disabled optional category removes one column. Work, break and meal
                        ' are never removed, so MaxCol stays between 2 and 7.
                        If Params.ActiveAbsence = False Then
                            MaxCol -= 1
                        End If
                        If Params.ActiveMaladie = False Then
                            MaxCol -= 1
                        End If
                        If Params.ActiveConge = False Then
                            MaxCol -= 1
                        End If
                        If Params.ActiveRecup = False Then
                            MaxCol -= 1
                        End If
                        If Params.ActiveRTT = False Then
                            MaxCol -= 1
                        End If

                        ' These arrays are sized from the reduced MaxCol, so the totals table has
                        ' exactly one cell per category shown.
                        Dim LigneTotal(MaxCol) As String
                        Dim ColWithTotal(MaxCol) As Integer
                        Dim ColTypeTotal(MaxCol) As Integer
                        Dim TColTotal(MaxCol) As String
                        ReDim LigneTotal(MaxCol)
                        For i As Integer = 0 To MaxCol
                            ' The Double quotient is rounded when stored in an Integer, so the
                            ' widths may not add up to 560. Six columns get 93 each (560 / 6 =
                            ' 93.33), which is 558 in all. Eight columns get 70 each.
                            ColWithTotal(i) = 560 / (MaxCol + 1)
                            ' Every total cell is type 0, so totals are centred and never cropped.
                            ColTypeTotal(i) = 0
                        Next

                        ' The first three total columns are fixed. Work, break and meal take
                        ' indices 0, 1 and 2 whatever the settings.
                        TColTotal(0) = Lang.Work
                        TColTotal(1) = Lang.Pause
                        TColTotal(2) = Lang.Repas
                        ' Optional columns are filled in the fixed order absence, sick, leave,
                        ' recovery, RTT, skipping disabled ones. The value fill further down uses
                        ' the same order, which keeps each label over its value.
                        Dim IdxColTotal As Integer = 3
                        ' Each enabled optional category takes the next free index. With absence
                        ' off and sick leave on, sick leave lands at index 3.
                        If Params.ActiveAbsence Then
                            TColTotal(IdxColTotal) = Lang.Absence
                            IdxColTotal += 1
                        End If
                        If Params.ActiveMaladie Then
                            TColTotal(IdxColTotal) = Lang.Maladie
                            IdxColTotal += 1
                        End If
                        If Params.ActiveConge Then
                            TColTotal(IdxColTotal) = Lang.Conge
                            IdxColTotal += 1
                        End If
                        If Params.ActiveRecup Then
                            TColTotal(IdxColTotal) = Lang.RecoveryTime
                            IdxColTotal += 1
                        End If
                        If Params.ActiveRTT Then
                            ' RTT is always the last caption when enabled, so no increment follows
                            ' it.
                            TColTotal(IdxColTotal) = Lang.RTT
                        End If

                        ' For the totals table TotalColWith becomes the sum of the equal widths,
                        ' for example 6 × 93 = 558. Frame and cells can therefore end a little
                        ' before the detail table's 560.
                        TotalColWith = 0
                        For i As Integer = 0 To ColWithTotal.Count - 1
                            TotalColWith += ColWithTotal(i)
                        Next

                        ' TotalGlobal keeps one fixed slot per type here (absence 3 through RTT
                        ' 7), while LigneTotal is packed. IdxColTotal maps one onto the other, so
                        ' a disabled category is still summed but never shown.
                        LigneTotal(0) = Conv_Text_Minute(TotalGlobal(0), False, 3)
                        LigneTotal(1) = Conv_Text_Minute(TotalGlobal(1), False, 3)
                        LigneTotal(2) = Conv_Text_Minute(TotalGlobal(2), False, 3)
                        IdxColTotal = 3
                        If Params.ActiveAbsence Then
                            LigneTotal(IdxColTotal) = Conv_Text_Minute(TotalGlobal(3), False, 3)
                            IdxColTotal += 1
                        End If
                        If Params.ActiveMaladie Then
                            LigneTotal(IdxColTotal) = Conv_Text_Minute(TotalGlobal(4), False, 3)
                            IdxColTotal += 1
                        End If
                        If Params.ActiveConge Then
                            LigneTotal(IdxColTotal) = Conv_Text_Minute(TotalGlobal(5), False, 3)
                            IdxColTotal += 1
                        End If
                        If Params.ActiveRecup Then
                            LigneTotal(IdxColTotal) = Conv_Text_Minute(TotalGlobal(6), False, 3)
                            IdxColTotal += 1
                        End If
                        If Params.ActiveRTT Then
                            LigneTotal(IdxColTotal) = Conv_Text_Minute(TotalGlobal(7), False, 3)
                        End If

                        ' This leaves a 15-unit gap between the detail table and the totals
                        ' header.
                        L_PosY += 15

                        ' The totals header uses the equal widths, so its borders do not line up
                        ' with the detail columns above.
                        L_PosXChange = 0
                        For i As Integer = 0 To ColWithTotal.Count - 1
                            L_PosWith = ColWithTotal(i)
                            L_Gfx.DrawRectangle(XPens.Black, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 20))
                            L_Gfx.DrawString(TColTotal(i), New XFont(FontName, 10, XFontStyleEx.Bold), XBrushes.Black, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 20), XStringFormats.Center)
                            L_PosXChange += L_PosWith
                        Next
                        L_PosY += 20
                        L_PosYStart = L_PosY

                        ' A single row of values follows, each under the caption with the same
                        ' index.
                        For i As Integer = 0 To ColWithTotal.Count - 1

                            ' The same offset rule as the detail cells applies: advance by the
                            ' previous width, then load the current one.
                            If i = 0 Then
                                L_PosXChange = 0
                            Else
                                L_PosXChange += L_PosWith
                            End If
                            L_PosWith = ColWithTotal(i)
                            Select Case ColTypeTotal(i)
                                Case 0
                                    L_Gfx.DrawString(LigneTotal(i), New XFont(FontName, L_PosFontSize, XFontStyleEx.Regular), L_ColorR, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 15), XStringFormats.Center)
                                Case 1
                                    L_Gfx.DrawString(" " & LigneTotal(i), New XFont(FontName, L_PosFontSize, XFontStyleEx.Regular), L_ColorR, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 15), XStringFormats.CenterLeft)
                                Case 2
                                    L_Gfx.DrawString(CropString(LigneTotal(i), New XFont(FontName, L_PosFontSize, XFontStyleEx.Regular), ColWithTotal(i), L_Gfx), New XFont(FontName, L_PosFontSize, XFontStyleEx.Regular), L_ColorR, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 15), XStringFormats.Center)
                                Case 3
                                    L_Gfx.DrawString(CropString(" " & LigneTotal(i), New XFont(FontName, L_PosFontSize, XFontStyleEx.Regular), ColWithTotal(i), L_Gfx), New XFont(FontName, L_PosFontSize, XFontStyleEx.Regular), L_ColorR, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 15), XStringFormats.CenterLeft)
                            End Select
                        Next
                        ' The value row is 15 high.
                        L_PosY += 15

                        ' The frame encloses only the value row, since each header cell above
                        ' already has its own outline.
                        L_Gfx.DrawRectangle(XPens.Black, New XRect(L_PosX, L_PosYStart, TotalColWith, L_PosY - L_PosYStart))
                        L_PosXChange = L_PosX
                        ' The loop runs to the last index, so a line is drawn at every column's
                        ' right edge. The final line lies on the frame's right side.
                        For i As Integer = 0 To ColWithTotal.Count - 1
                            L_PosWith = ColWithTotal(i)
                            L_Gfx.DrawLine(XPens.Black, L_PosXChange + L_PosWith, L_PosYStart, L_PosXChange + L_PosWith, L_PosY)
                            L_PosXChange += L_PosWith
                        Next

                        ' Extra net-work box, drawn only when at least one deduction is enabled.
                        ' Net time is work minus breaks and/or meals. For example, 2400 work, 150
                        ' break and 300 meal minutes with both deductions on gives 1950.
                        If Params.ActiveDeductionMeal OrElse Params.ActiveDeductionBreaks Then
                            ' 280 is half the 560 detail width, and the net box sits flush with
                            ' the left margin.
                            Dim TColWith As Integer = 280
                            Dim TxtWorkTotal As String = Lang.Work
                            ' With both deductions on, the caption is Lang.Work, then " -" and
                            ' Lang.Pause, then " -" and Lang.Repas. Breaks always come before
                            ' meals.
                            If Params.ActiveDeductionBreaks Then TxtWorkTotal &= " -" & Lang.Pause
                            If Params.ActiveDeductionMeal Then TxtWorkTotal &= " -" & Lang.Repas
                            TColTotal(0) = TxtWorkTotal
                            TotalColWith = 0
                            ' The frame drawn below uses TotalColWith, so it is set to the single
                            ' 280-unit box instead of the totals table width.
                            TotalColWith += TColWith
                            ' TotalMinutes takes its type, Double, from TotalGlobal. It drops
                            ' below zero when the deducted time exceeds the work time, and it is
                            ' formatted as it stands.
                            Dim TotalMinutes = TotalGlobal(0)
                            If Params.ActiveDeductionBreaks Then
                                TotalMinutes -= TotalGlobal(1)
                            End If
                            If Params.ActiveDeductionMeal Then
                                TotalMinutes -= TotalGlobal(2)
                            End If
                            Dim NewTimeTotal As String = Conv_Text_Minute(TotalMinutes, False, 3)

                            ' This leaves a 15-unit gap below the totals table.
                            L_PosY += 15

                            L_PosXChange = 0
                            L_PosWith = TColWith
                            ' The caption cell is 280 by 20 at the left margin.
                            L_Gfx.DrawRectangle(XPens.Black, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 20))
                            L_Gfx.DrawString(TxtWorkTotal, New XFont(FontName, 10, XFontStyleEx.Bold), XBrushes.Black, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 20), XStringFormats.Center)

                            L_PosY += 20
                            L_PosYStart = L_PosY

                            ' The net value is bold here, while the single-range report draws the
                            ' same value in regular weight.
                            L_Gfx.DrawString(NewTimeTotal, New XFont(FontName, L_PosFontSize, XFontStyleEx.Bold), L_ColorR, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 15), XStringFormats.Center)
                            L_PosY += 15

                            ' The frame is 280 wide because TotalColWith was set to TColWith
                            ' above, and it encloses only the value row.
                            L_Gfx.DrawRectangle(XPens.Black, New XRect(L_PosX, L_PosYStart, TotalColWith, L_PosY - L_PosYStart))
                            L_PosXChange = L_PosX
                            ' x is 15 + 280 = 295, which is the frame's right edge.
                            L_Gfx.DrawLine(XPens.Black, L_PosXChange + L_PosWith, L_PosYStart, L_PosXChange + L_PosWith, L_PosY)
                        End If

                        ' The credit line sits 20 below whatever was drawn last, either the totals
                        ' table or the net box.
                        L_PosY += 20
                        ' The text is drawn at a point, so L_PosY is the baseline of this 6-point
                        ' line.
                        L_Gfx.DrawString(Lang.DocMadeBy & " " & Lang.TitreSoftware & " (c) " & Now.Year, New XFont(FontName, 6, XFontStyleEx.Regular), XBrushes.Black, L_PosX, L_PosY)
                        ' The test looks only at the period index, not at whether later periods
                        ' hold records. When every remaining period is empty, the document ends
                        ' with an empty page.
                        If j <> DebutPeriode.Count - 1 Then
                            ' The next period's band then lands at y 30 after the 15-unit step at
                            ' the top of the period block.
                            L_PosY = 15
                            L_Page = L_Doc.AddPage()
                            ' All later drawing for the following periods goes to this new page.
                            L_Gfx = XGraphics.FromPdfPage(L_Page)
                        End If
                    End If
                Next

                ' The name is POINT_, the user text, then the start and end dates as yyyyMMdd
                ' each. StrDup(2 - Len(...), "0") pads month and day to two digits, so month 3
                ' becomes "03". The same user text and range always give the same name.
                Dim NameF As String = "POINT_" & User & "_" & Date_Debut.Year.ToString & StrDup(2 - Len(Date_Debut.Month.ToString), "0") & Date_Debut.Month.ToString & StrDup(2 - Len(Date_Debut.Day.ToString), "0") & Date_Debut.Day.ToString & Date_Fin.Year.ToString & StrDup(2 - Len(Date_Fin.Month.ToString), "0") & Date_Fin.Month.ToString & StrDup(2 - Len(Date_Fin.Day.ToString), "0") & Date_Fin.Day.ToString & ".pdf"

                ' This call comes just before the document is written, with the same folder that
                ' Save uses.
                TestDirectoryPDF(Params.Repertoire_PDF, True)

                ' These options take effect when the document is written, so they are set before
                ' Save.
                L_Doc.Options.UseFlateDecoderForJpegImages = PdfUseFlateDecoderForJpegImages.Automatic
                ' BestCompression asks for the strongest Deflate level for every stream that is
                ' compressed.
                L_Doc.Options.FlateEncodeMode = PdfFlateEncodeMode.BestCompression
                L_Doc.Options.EnableCcittCompressionForBilevelImages = True
                ' Compressing the content streams shrinks the page drawing instructions, which
                ' make up most of these table-only documents.
                L_Doc.Options.CompressContentStreams = True
                L_Doc.Options.NoCompression = False

                ' The user text is part of the file name, so a character the file system rejects
                ' makes Save throw and ends in the Catch. Another run with the same arguments
                ' writes to the same name and replaces the earlier file.
                L_Doc.Save(Path.Combine(Params.Repertoire_PDF, NameF))
                ' Only the file name is returned. Callers join it with Params.Repertoire_PDF to
                ' reach the file.
                Return NameF
            End Using
        Catch ex As Exception
            ' Any failure, from the query through to Save, is logged and reported as an empty
            ' string. Callers must treat String.Empty as meaning no file was made.
            Log_Write("Error Generate PDF Statistique User Auto : " & ex.Message)
            ' Only the message text reaches the log, and the exception is not rethrown.
            Return String.Empty
        End Try

    End Function

    ''' <summary>
    ''' Returns the matching records between Deb and Fin as one string. Each record is
    ''' Date;Start;End;TypeCode;TypeLabel;Minutes;Designation followed by "§". An empty string means
    ''' there were no records.
    ''' </summary>
    Private Function Return_Base(Deb As DateTime, Fin As DateTime, Personnel_Base As String) As String
        ' Every record is appended to this one string. StatistiqueUserPDFAuto splits it again on
        ' "§" and then on ";".
        Dim CSVLine As String = String.Empty
        ' Total is in whole minutes. The two Unix-second values are integers, so dividing their
        ' difference by 60 is integer division and drops leftover seconds: 08:00 to 12:30 gives
        ' 16200 / 60 = 270. A record with no Fin gives a Total of 0 and an empty end. A record belongs to the
        ' period in which its Debut falls, even if it ends after Fin.
        Dim strSQL As String = "SELECT Debut,Fin, IFNULL((strftime('%s',fin) -strftime('%s',debut))/60, 0) as Total, Pointages.Type as PType, Designation FROM Pointages, Personnels WHERE Pointages.IDUtilisateur=Personnels.ID AND Personnels.Name LIKE @Personnel_Base AND (Debut Between @Dateactiondeb and @Dateactionfin) AND Etat='False' ORDER BY Debut ASC"

        ' Each call opens and closes its own connection, so the weekly or monthly report opens one
        ' connection per period.
        Using L_Connect As New SQLiteConnection
            ' DataDB is the database file path, and the connection string carries no other
            ' options.
            L_Connect.ConnectionString = "Data Source=" & DataDB
            L_Connect.Open()
            Using L_Commande As New SQLiteCommand(strSQL, L_Connect)
                ' The bounds are bound as DateTime values. Between is inclusive, so a record
                ' starting exactly at Fin belongs to this period.
                L_Commande.Parameters.AddWithValue("@Dateactiondeb", Deb)
                L_Commande.Parameters.AddWithValue("@Dateactionfin", Fin)
                ' The text is wrapped in % for LIKE, so every person whose name contains it
                ' contributes rows, merged in start-time order. SQLite's LIKE ignores case for
                ' ASCII letters only.
                L_Commande.Parameters.AddWithValue("@Personnel_Base", "%" & Personnel_Base & "%")
                ' Rows arrive in Debut order, so the string, and with it the table, is
                ' chronological.
                Using L_reader As SQLiteDataReader = L_Commande.ExecuteReader
                    Do While L_reader.Read
                        If L_reader.HasRows Then
                            ' The date and the times use the current culture's short formats, and
                            ' the short time format drops seconds.
                            CSVLine &= CType(L_reader("Debut"), Date).ToShortDateString & ";" &
                                CType(L_reader("Debut"), Date).ToShortTimeString & ";" &
                                If(L_reader("Fin") Is DBNull.Value, "", CType(L_reader("Fin"), Date).ToShortTimeString) & ";" &
                                L_reader("PType").ToString & ";"
                            ' The raw column value is compared with the EcStatut members, and the
                            ' match decides which Lang label is written.
                            Select Case L_reader("PType")
                                Case EcStatut.Travail
                                    CSVLine &= Lang.Work & ";" & L_reader("Total").ToString & ";"
                                Case EcStatut.Pause
                                    CSVLine &= Lang.Pause & ";" & L_reader("Total").ToString & ";"
                                Case EcStatut.Repas
                                    CSVLine &= Lang.Repas & ";" & L_reader("Total").ToString & ";"
                                Case EcStatut.Absence
                                    CSVLine &= Lang.Absence & ";" & L_reader("Total").ToString & ";"
                                Case EcStatut.Maladie
                                    CSVLine &= Lang.Maladie & ";" & L_reader("Total").ToString & ";"
                                Case EcStatut.Congé
                                    CSVLine &= Lang.Conge & ";" & L_reader("Total").ToString & ";"
                                Case EcStatut.Recup
                                    CSVLine &= Lang.RecoveryTime & ";" & L_reader("Total").ToString & ";"
                                Case EcStatut.RTT
                                    CSVLine &= Lang.RTT & ";" & L_reader("Total").ToString & ";"
                                Case Else
                                    ' Unknown codes still carry their Total, so the caller
                                    ' receives the minutes even though it adds them to no total.
                                    CSVLine &= "???;" & L_reader("Total").ToString & ";"
                            End Select
                            ' Semicolons in the designation become commas because the caller
                            ' splits each record on ";" and expects the designation to be the
                            ' seventh field.
                            CSVLine &= L_reader("Designation").ToString.Replace(";", ",") & "§"
                        End If
                    Loop
                End Using
            End Using
        End Using

        ' The result is empty when no row matched, which the caller detects through Data(0).
        Return CSVLine
    End Function

    'Rapport Pointage Personnel
    Public Function StatistiqueUserPDF(Date_Debut As Date, Date_Fin As Date, IDUser As Integer) As String
        ' Like the automatic report, this builder logs any failure and turns it into String.Empty.
        Try
            ' Single-user report for the whole range in one table, selected by ID. Slots 0 to 7
            ' follow the order Travail, Pause, Repas, Absence, Maladie, Congé, Recup, RTT.
            Dim TotalGlobal(0 To 7) As Double
            ' The document is disposed at the end of the Using, after Save.
            Using L_Doc As New PdfDocument
                L_Doc.Info.Title = Lang.DocMadeBy & " TELBELIX-Software"
                Dim L_Page As PdfPage = L_Doc.AddPage()
                Dim L_Gfx As XGraphics = XGraphics.FromPdfPage(L_Page)
                ' The full name is used both in the page header and in the file name.
                Dim PersonnelFullName As String = ModSQLite.SelectRecord("Personnels", "ID", IDUser, "=", "Name", "*", "", "", "=", "", "", "", "", "")
                ' Unlike the automatic report, the title shows the requested dates exactly as
                ' passed in.
                Dim TitreDetail As String = Lang.PointageFrom & " " & Date_Debut.ToShortDateString & " " & Lang.PointageTo & " " & Date_Fin.ToShortDateString
                Dim L_PosX As Integer = 15
                Dim L_PosY As Integer = 15
                Dim L_PosXChange As Integer = 0
                Dim L_PosWith As Integer = 0
                ' Six detail columns, indices 0 to 5, with the same widths, types and captions as
                ' the automatic report.
                Dim MaxCol As Integer = 5
                Dim ColWith(MaxCol) As Integer
                Dim ColType(MaxCol) As Integer
                Dim TCol(MaxCol) As String

                ' The widths total 560, so the table runs from x 15 to 575.
                ColWith(0) = 60
                ColWith(1) = 65
                ColWith(2) = 65
                ColWith(3) = 60
                ColWith(4) = 60
                ColWith(5) = 250

                'Type 0=Text;1=Text+2Espace;2=Crop-Text;3=Crop-Text+2Espace
                ColType(0) = 0
                ColType(1) = 0
                ColType(2) = 0
                ColType(3) = 0
                ColType(4) = 0
                ' Only the designation column is cropped, with one leading space and left
                ' alignment.
                ColType(5) = 3

                TCol(0) = Lang.DateName
                TCol(1) = Lang.HeureDeb
                TCol(2) = Lang.HeureEnd
                TCol(3) = Lang.ColType
                TCol(4) = Lang.Temps
                TCol(5) = Lang.Commentaire

                ' The sum is computed before the heading because the band width and the page label
                ' position depend on it.
                Dim TotalColWith As Integer = 0
                For i As Integer = 0 To ColWith.Count - 1
                    TotalColWith += ColWith(i)
                Next

                ' The company name sits on the baseline at (15, 15), and the date follows at x 400
                ' on the same baseline.
                L_Gfx.DrawString(Params.Company, New XFont(FontName, 18, XFontStyleEx.Bold), XBrushes.Black, L_PosX, L_PosY)
                L_PosX = 400
                L_Gfx.DrawString(Lang.DateName & " : " & Now.ToLongDateString, New XFont(FontName, 10, XFontStyleEx.Regular), XBrushes.Black, L_PosX, L_PosY)
                ' L_PosX returns to the left margin before the title band, because the date line
                ' moved it to 400.
                L_PosX = 15
                L_PosY += 15
                ' The grey band is 40 high, with the full name in its top half and the range in
                ' its bottom half.
                L_Gfx.DrawRectangle(XBrushes.WhiteSmoke, New XRect(L_PosX, L_PosY, TotalColWith, 40))
                L_Gfx.DrawString(PersonnelFullName, New XFont(FontName, 14, XFontStyleEx.Bold), XBrushes.Black, New XRect(L_PosX, L_PosY, TotalColWith, 20), XStringFormats.Center)
                L_Gfx.DrawString(TitreDetail, New XFont(FontName, 14, XFontStyleEx.Regular), XBrushes.Black, New XRect(L_PosX, L_PosY + 20, TotalColWith, 20), XStringFormats.Center)
                ' With TotalColWith 560 the label box spans x 530 to 590, centred at 560.
                L_Gfx.DrawString(Lang.Page & " 1", New XFont(FontName, 8, XFontStyleEx.Regular), XBrushes.Black, New XRect(TotalColWith - 30, L_PosY, 60, 40), XStringFormats.Center)
                ' 40 covers the band and 5 leaves a gap before the headers.
                L_PosY += 45

                ' The header row has one outlined 20-high box per column with a bold centred
                ' caption.
                L_PosXChange = 0
                For i As Integer = 0 To MaxCol
                    L_PosWith = ColWith(i)
                    L_Gfx.DrawRectangle(XPens.Black, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 20))
                    L_Gfx.DrawString(TCol(i), New XFont(FontName, 10, XFontStyleEx.Bold), XBrushes.Black, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 20), XStringFormats.Center)
                    L_PosXChange += L_PosWith
                Next
                L_PosY += 20

                ' This is the top of the framed row area. The frame and separators are drawn only
                ' once the rows below are known.
                Dim L_PosYStart As Integer = L_PosY
                Dim L_ChgColor As Boolean = False
                Dim L_PosFontSize As Integer = 8
                Dim L_ColorR As XBrush = XBrushes.Black

                ' The connection stays open while rows are drawn, because drawing happens inside
                ' the read loop.
                Using L_Connect As New SQLiteConnection
                    L_Connect.ConnectionString = "Data Source=" & DataDB
                    L_Connect.Open()
                    ' Uses the same minute arithmetic and Etat filter as Return_Base, but matches
                    ' on IDUtilisateur, so only this one person's records appear.
                    Dim strSQL As String = "SELECT Debut,Fin, IFNULL((strftime('%s',fin) -strftime('%s',debut))/60, 0) as Total, Type, Designation FROM Pointages WHERE IDUtilisateur=@Personnel_Base AND Etat='False' AND (Debut Between @Dateactiondeb and @Dateactionfin) ORDER BY Debut ASC"
                    Using L_Commande As New SQLiteCommand(strSQL, L_Connect)
                        ' The bounds are DateTime values. Between is inclusive, so a record
                        ' starting exactly at Date_Fin is listed.
                        L_Commande.Parameters.AddWithValue("@Dateactiondeb", Date_Debut)
                        L_Commande.Parameters.AddWithValue("@Dateactionfin", Date_Fin)
                        ' Matching by ID selects only this person's records, unlike the name
                        ' search of the automatic report.
                        L_Commande.Parameters.AddWithValue("@Personnel_Base", IDUser)
                        ' Rows arrive in Debut order, so the table is chronological.
                        Using L_reader As SQLiteDataReader = L_Commande.ExecuteReader
                            Do While L_reader.Read
                                If L_reader.HasRows Then
                                    ' A new row array is made for each record, and Ligne(k) feeds
                                    ' column k.
                                    Dim Ligne(MaxCol) As String
                                    ' The date and the start time both come from Debut, in the
                                    ' current culture's short formats.
                                    Ligne(0) = CType(L_reader("Debut"), Date).ToShortDateString
                                    Ligne(1) = CType(L_reader("Debut"), Date).ToShortTimeString
                                    ' An empty end cell marks a record without Fin.
                                    Ligne(2) = If(L_reader("Fin") Is DBNull.Value, "", CType(L_reader("Fin"), Date).ToShortTimeString)
                                    ' The column is read as Type because this query has no join.
                                    ' The automatic report's query names it PType.
                                    Select Case L_reader("Type")
                                        Case EcStatut.Travail
                                            Ligne(3) = Lang.Work
                                            ' Total is whole minutes from the SQL integer
                                            ' division, so the running sums hold whole numbers in
                                            ' Double.
                                            TotalGlobal(0) += L_reader("Total")
                                        Case EcStatut.Pause
                                            Ligne(3) = Lang.Pause
                                            TotalGlobal(1) += L_reader("Total")
                                        Case EcStatut.Repas
                                            Ligne(3) = Lang.Repas
                                            TotalGlobal(2) += L_reader("Total")
                                        Case EcStatut.Absence
                                            Ligne(3) = Lang.Absence
                                            TotalGlobal(3) += L_reader("Total")
                                        Case EcStatut.Maladie
                                            Ligne(3) = Lang.Maladie
                                            TotalGlobal(4) += L_reader("Total")
                                        Case EcStatut.Congé
                                            Ligne(3) = Lang.Conge
                                            TotalGlobal(5) += L_reader("Total")
                                        Case EcStatut.Recup
                                            Ligne(3) = Lang.RecoveryTime
                                            TotalGlobal(6) += L_reader("Total")
                                        Case EcStatut.RTT
                                            Ligne(3) = Lang.RTT
                                            TotalGlobal(7) += L_reader("Total")
                                        Case Else
                                            ' Unknown codes are shown but added to no total.
                                            Ligne(3) = "???"
                                    End Select
                                    ' Total is 0 when Fin is NULL (IFNULL), and the row then shows
                                    ' "000:00". A NULL designation shows as an empty cell.
                                    If L_reader("Total") IsNot DBNull.Value Then
                                        Ligne(4) = Conv_Text_Minute(L_reader("Total"), False, 3)
                                    Else
                                        Ligne(4) = "000:00"
                                    End If
                                    If L_reader("Designation") IsNot DBNull.Value Then
                                        Ligne(5) = L_reader("Designation").ToString()
                                    Else
                                        Ligne(5) = ""
                                    End If

                                    ' The same alternation as the automatic report applies: the
                                    ' first row is plain, the second grey, and so on.
                                    If L_ChgColor Then
                                        L_Gfx.DrawRectangle(XBrushes.WhiteSmoke, New XRect(L_PosX, L_PosY, TotalColWith, 15))
                                        L_ChgColor = False
                                    Else
                                        L_ChgColor = True
                                    End If

                                    ' The offset advances by the previous column's width before
                                    ' the current width is loaded, as in the automatic report.
                                    For j As Integer = 0 To MaxCol
                                        If j = 0 Then
                                            L_PosXChange = 0
                                        Else
                                            L_PosXChange += L_PosWith
                                        End If
                                        L_PosWith = ColWith(j)
                                        Select Case ColType(j)
                                            Case 0
                                                L_Gfx.DrawString(Ligne(j), New XFont(FontName, L_PosFontSize, XFontStyleEx.Regular), L_ColorR, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 15), XStringFormats.Center)
                                            Case 1
                                                L_Gfx.DrawString(" " & Ligne(j), New XFont(FontName, L_PosFontSize, XFontStyleEx.Regular), L_ColorR, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 15), XStringFormats.CenterLeft)
                                            Case 2
                                                L_Gfx.DrawString(CropString(Ligne(j), New XFont(FontName, L_PosFontSize, XFontStyleEx.Regular), ColWith(j), L_Gfx), New XFont(FontName, L_PosFontSize, XFontStyleEx.Regular), L_ColorR, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 15), XStringFormats.Center)
                                            Case 3
                                                ' The space is measured together with the text, so
                                                ' the crop leaves room for it.
                                                L_Gfx.DrawString(CropString(" " & Ligne(j), New XFont(FontName, L_PosFontSize, XFontStyleEx.Regular), ColWith(j), L_Gfx), New XFont(FontName, L_PosFontSize, XFontStyleEx.Regular), L_ColorR, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 15), XStringFormats.CenterLeft)
                                        End Select
                                    Next
                                    ' Each data row is 15 high.
                                    L_PosY += 15

                                    ' The test runs after drawing, so the row just drawn stays on
                                    ' this page. When no break happens, at least 50 units remain
                                    ' below the next row's top.
                                    If L_PosY + 50 > L_Gfx.PageSize.Height Then

                                        ' This closes the frame for the rows on this page before
                                        ' switching pages.
                                        L_Gfx.DrawRectangle(XPens.Black, New XRect(L_PosX, L_PosYStart, TotalColWith, L_PosY - L_PosYStart))

                                        L_PosXChange = L_PosX
                                        ' The designation column needs no separator of its own,
                                        ' because its right edge is the frame.
                                        For i As Integer = 0 To MaxCol - 1
                                            L_PosWith = ColWith(i)
                                            L_Gfx.DrawLine(XPens.Black, L_PosXChange + L_PosWith, L_PosYStart, L_PosXChange + L_PosWith, L_PosY)
                                            L_PosXChange += L_PosWith
                                        Next

                                        ' Continuation pages start at the top margin without the
                                        ' company heading.
                                        L_PosY = 15
                                        L_PosX = 15
                                        Dim PageNext As PdfPage = L_Doc.AddPage()
                                        PageNext.Orientation = PageOrientation.Portrait
                                        ' From here on all drawing goes to the new page.
                                        L_Gfx = XGraphics.FromPdfPage(PageNext)

                                        ' The continuation band is 20 high and shows only the date
                                        ' range.
                                        L_Gfx.DrawRectangle(XBrushes.WhiteSmoke, New XRect(L_PosX, L_PosY, TotalColWith, 20))
                                        L_Gfx.DrawString(TitreDetail, New XFont(FontName, 14, XFontStyleEx.Bold), XBrushes.Black, New XRect(L_PosX, L_PosY, TotalColWith, 20), XStringFormats.Center)
                                        ' The page number is the document's page count, which
                                        ' equals this page's position because pages are only
                                        ' appended.
                                        L_Gfx.DrawString(Lang.Page & " " & L_Doc.PageCount, New XFont(FontName, 8, XFontStyleEx.Regular), XBrushes.Black, New XRect(TotalColWith - 30, L_PosY, 60, 20), XStringFormats.Center)
                                        L_PosY += 25

                                        ' The column headers are repeated at the top of each
                                        ' continuation page.
                                        L_PosXChange = 0
                                        For i As Integer = 0 To MaxCol
                                            L_PosWith = ColWith(i)
                                            L_Gfx.DrawRectangle(XPens.Black, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 20))
                                            L_Gfx.DrawString(TCol(i), New XFont(FontName, 10, XFontStyleEx.Bold), XBrushes.Black, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 20), XStringFormats.Center)
                                            L_PosXChange += L_PosWith
                                        Next
                                        L_PosY += 20

                                        ' The next frame starts below the repeated headers.
                                        L_PosYStart = L_PosY

                                    End If
                                End If
                            Loop
                        End Using
                    End Using
                End Using

                ' With no records L_PosY still equals L_PosYStart, so the frame has zero height
                ' and the totals below are formatted from zeros.
                L_Gfx.DrawRectangle(XPens.Black, New XRect(L_PosX, L_PosYStart, TotalColWith, L_PosY - L_PosYStart))

                ' The separators for the last page of rows start again from the margin.
                L_PosXChange = L_PosX
                For i As Integer = 0 To MaxCol - 1
                    L_PosWith = ColWith(i)
                    L_Gfx.DrawLine(XPens.Black, L_PosXChange + L_PosWith, L_PosYStart, L_PosXChange + L_PosWith, L_PosY)
                    L_PosXChange += L_PosWith
                Next

                ' 7 is the upper bound for all eight categories before optional ones are removed.
                ' Work, break and meal always remain.
                MaxCol = 7
                If Params.ActiveAbsence = False Then
                    MaxCol -= 1
                End If
                If Params.ActiveMaladie = False Then
                    MaxCol -= 1
                End If
                If Params.ActiveConge = False Then
                    MaxCol -= 1
                End If
                If Params.ActiveRecup = False Then
                    MaxCol -= 1
                End If
                If Params.ActiveRTT = False Then
                    MaxCol -= 1
                End If

                ' One text cell is made for each category shown.
                Dim LigneTotal(MaxCol) As String
                Dim ColWithTotal(MaxCol) As Integer
                Dim ColTypeTotal(MaxCol) As Integer
                Dim TColTotal(MaxCol) As String
                ReDim LigneTotal(MaxCol)
                For i As Integer = 0 To MaxCol
                    ' Each column gets 560 divided by the number of categories shown, stored as an
                    ' Integer. Five columns get 112 each.
                    ColWithTotal(i) = 560 / (MaxCol + 1)
                    ColTypeTotal(i) = 0
                Next

                ' Work, break and meal always fill indices 0 to 2.
                TColTotal(0) = Lang.Work
                TColTotal(1) = Lang.Pause
                TColTotal(2) = Lang.Repas
                ' This is the next free index for the optional captions.
                Dim IdxColTotal As Integer = 3
                If Params.ActiveAbsence Then
                    TColTotal(IdxColTotal) = Lang.Absence
                    IdxColTotal += 1
                End If
                If Params.ActiveMaladie Then
                    TColTotal(IdxColTotal) = Lang.Maladie
                    IdxColTotal += 1
                End If
                If Params.ActiveConge Then
                    TColTotal(IdxColTotal) = Lang.Conge
                    IdxColTotal += 1
                End If
                If Params.ActiveRecup Then
                    TColTotal(IdxColTotal) = Lang.RecoveryTime
                    IdxColTotal += 1
                End If
                If Params.ActiveRTT Then
                    TColTotal(IdxColTotal) = Lang.RTT
                End If

                ' The totals width is the sum of the rounded widths, so it can fall a few units
                ' short of 560. Seven columns give 80 each, exactly 560, while six give 558.
                TotalColWith = 0
                For i As Integer = 0 To ColWithTotal.Count - 1
                    TotalColWith += ColWithTotal(i)
                Next

                ' The three fixed totals read the fixed slots 0 to 2.
                LigneTotal(0) = Conv_Text_Minute(TotalGlobal(0), False, 3)
                LigneTotal(1) = Conv_Text_Minute(TotalGlobal(1), False, 3)
                LigneTotal(2) = Conv_Text_Minute(TotalGlobal(2), False, 3)
                ' The optional values are packed in the same order as their captions, while
                ' TotalGlobal keeps one fixed slot per type.
                IdxColTotal = 3
                If Params.ActiveAbsence Then
                    LigneTotal(IdxColTotal) = Conv_Text_Minute(TotalGlobal(3), False, 3)
                    IdxColTotal += 1
                End If
                If Params.ActiveMaladie Then
                    LigneTotal(IdxColTotal) = Conv_Text_Minute(TotalGlobal(4), False, 3)
                    IdxColTotal += 1
                End If
                If Params.ActiveConge Then
                    LigneTotal(IdxColTotal) = Conv_Text_Minute(TotalGlobal(5), False, 3)
                    IdxColTotal += 1
                End If
                If Params.ActiveRecup Then
                    LigneTotal(IdxColTotal) = Conv_Text_Minute(TotalGlobal(6), False, 3)
                    IdxColTotal += 1
                End If
                If Params.ActiveRTT Then
                    LigneTotal(IdxColTotal) = Conv_Text_Minute(TotalGlobal(7), False, 3)
                End If

                ' This leaves a 15-unit gap below the detail table.
                L_PosY += 15

                ' The totals header has bold captions in outlined 20-high boxes.
                L_PosXChange = 0
                For i As Integer = 0 To ColWithTotal.Count - 1
                    L_PosWith = ColWithTotal(i)
                    L_Gfx.DrawRectangle(XPens.Black, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 20))
                    L_Gfx.DrawString(TColTotal(i), New XFont(FontName, 10, XFontStyleEx.Bold), XBrushes.Black, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 20), XStringFormats.Center)
                    L_PosXChange += L_PosWith
                Next
                L_PosY += 20
                ' The value frame begins below the totals header.
                L_PosYStart = L_PosY

                ' A single row of centred values follows, under their captions.
                For i As Integer = 0 To ColWithTotal.Count - 1

                    If i = 0 Then
                        L_PosXChange = 0
                    Else
                        L_PosXChange += L_PosWith
                    End If
                    L_PosWith = ColWithTotal(i)
                    Select Case ColTypeTotal(i)
                        Case 0
                            L_Gfx.DrawString(LigneTotal(i), New XFont(FontName, L_PosFontSize, XFontStyleEx.Regular), L_ColorR, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 15), XStringFormats.Center)
                        Case 1
                            L_Gfx.DrawString(" " & LigneTotal(i), New XFont(FontName, L_PosFontSize, XFontStyleEx.Regular), L_ColorR, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 15), XStringFormats.CenterLeft)
                        Case 2
                            L_Gfx.DrawString(CropString(LigneTotal(i), New XFont(FontName, L_PosFontSize, XFontStyleEx.Regular), ColWithTotal(i), L_Gfx), New XFont(FontName, L_PosFontSize, XFontStyleEx.Regular), L_ColorR, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 15), XStringFormats.Center)
                        Case 3
                            L_Gfx.DrawString(CropString(" " & LigneTotal(i), New XFont(FontName, L_PosFontSize, XFontStyleEx.Regular), ColWithTotal(i), L_Gfx), New XFont(FontName, L_PosFontSize, XFontStyleEx.Regular), L_ColorR, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 15), XStringFormats.CenterLeft)
                    End Select
                Next
                L_PosY += 15

                ' The frame encloses only the value row.
                L_Gfx.DrawRectangle(XPens.Black, New XRect(L_PosX, L_PosYStart, TotalColWith, L_PosY - L_PosYStart))
                L_PosXChange = L_PosX
                ' The loop runs through the last column, so the final line lies on the frame's
                ' right edge.
                For i As Integer = 0 To ColWithTotal.Count - 1
                    L_PosWith = ColWithTotal(i)
                    L_Gfx.DrawLine(XPens.Black, L_PosXChange + L_PosWith, L_PosYStart, L_PosXChange + L_PosWith, L_PosY)
                    L_PosXChange += L_PosWith
                Next

                ' The net work box is drawn when either deduction is on, and not otherwise.
                If Params.ActiveDeductionMeal OrElse Params.ActiveDeductionBreaks Then
                    ' The box is half the detail table width.
                    Dim TColWith As Integer = 280
                    Dim TxtWorkTotal As String = Lang.Work
                    If Params.ActiveDeductionBreaks Then TxtWorkTotal &= " -" & Lang.Pause
                    If Params.ActiveDeductionMeal Then TxtWorkTotal &= " -" & Lang.Repas
                    TColTotal(0) = TxtWorkTotal
                    TotalColWith = 0
                    TotalColWith += TColWith
                    ' The calculation starts from total work in slot 0 and subtracts each enabled
                    ' deduction. The result can drop below zero.
                    Dim TotalMinutes = TotalGlobal(0)
                    If Params.ActiveDeductionBreaks Then
                        TotalMinutes -= TotalGlobal(1)
                    End If
                    If Params.ActiveDeductionMeal Then
                        TotalMinutes -= TotalGlobal(2)
                    End If
                    Dim NewTimeTotal As String = Conv_Text_Minute(TotalMinutes, False, 3)

                    ' This leaves a 15-unit gap below the totals table.
                    L_PosY += 15

                    L_PosXChange = 0
                    L_PosWith = TColWith
                    ' The caption cell sits at the left margin.
                    L_Gfx.DrawRectangle(XPens.Black, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 20))
                    L_Gfx.DrawString(TxtWorkTotal, New XFont(FontName, 10, XFontStyleEx.Bold), XBrushes.Black, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 20), XStringFormats.Center)

                    L_PosY += 20
                    L_PosYStart = L_PosY

                    ' The net value is in regular weight in this report, while the automatic
                    ' report uses bold.
                    L_Gfx.DrawString(NewTimeTotal, New XFont(FontName, L_PosFontSize, XFontStyleEx.Regular), L_ColorR, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 15), XStringFormats.Center)
                    L_PosY += 15

                    ' The frame is 280 wide and encloses only the value.
                    L_Gfx.DrawRectangle(XPens.Black, New XRect(L_PosX, L_PosYStart, TotalColWith, L_PosY - L_PosYStart))
                    L_PosXChange = L_PosX
                    ' The line is at x 295, on the frame's right edge.
                    L_Gfx.DrawLine(XPens.Black, L_PosXChange + L_PosWith, L_PosYStart, L_PosXChange + L_PosWith, L_PosY)
                End If

                ' The credit line sits 20 below the last block drawn.
                L_PosY += 20
                ' L_PosY is the baseline of the 6-point credit text.
                L_Gfx.DrawString(Lang.DocMadeBy & " " & Lang.TitreSoftware & " (c) " & Now.Year, New XFont(FontName, 6, XFontStyleEx.Regular), XBrushes.Black, L_PosX, L_PosY)

                ' Here the dates come first, followed by "_" and the person's full name from the
                ' database.
                Dim NameF As String = "POINT_" & Date_Debut.Year.ToString & StrDup(2 - Len(Date_Debut.Month.ToString), "0") & Date_Debut.Month.ToString & StrDup(2 - Len(Date_Debut.Day.ToString), "0") & Date_Debut.Day.ToString & Date_Fin.Year.ToString & StrDup(2 - Len(Date_Fin.Month.ToString), "0") & Date_Fin.Month.ToString & StrDup(2 - Len(Date_Fin.Day.ToString), "0") & Date_Fin.Day.ToString & "_" & PersonnelFullName & ".pdf"

                ' The folder check uses the same folder that Save uses.
                TestDirectoryPDF(Params.Repertoire_PDF, True)

                ' These are the same output options as in the other PDF builders.
                L_Doc.Options.UseFlateDecoderForJpegImages = PdfUseFlateDecoderForJpegImages.Automatic
                L_Doc.Options.FlateEncodeMode = PdfFlateEncodeMode.BestCompression
                L_Doc.Options.EnableCcittCompressionForBilevelImages = True
                L_Doc.Options.CompressContentStreams = True
                L_Doc.Options.NoCompression = False

                ' The name includes the person's full name, so two people with identical names and
                ' the same range write to one file, and the later run replaces it.
                L_Doc.Save(Path.Combine(Params.Repertoire_PDF, NameF))
                ' Only the name is returned, and the file lies in Params.Repertoire_PDF.
                Return NameF
            End Using
        Catch ex As Exception
            ' The log prefix differs from the other builders, so the log shows which one failed.
            Log_Write("Error Generate PDF Statistique User : " & ex.Message)
            Return String.Empty
        End Try

    End Function

    ''' <summary>
    ''' Writes the same records as StatistiqueUserPDF, as semicolon-separated text without totals.
    ''' The file goes to Params.Repertoire_PDF and only its name is returned.
    ''' </summary>
    Public Function StatistiqueUserCSV(Date_Debut As Date, Date_Fin As Date, IDUser As Integer) As String
        ' Any failure is logged and returns String.Empty, as in the PDF builders.
        Try
            ' This is the same lookup as the PDF report. The name goes into the heading and the
            ' file name.
            Dim PersonnelFullName As String = ModSQLite.SelectRecord("Personnels", "ID", IDUser, "=", "Name", "*", "", "", "=", "", "", "", "", "")
            ' Each line has six fields, indices 0 to 5.
            Dim MaxCol As Integer = 5

            ' The pattern matches the single-user PDF but ends in .csv, so both exports of one
            ' range sit side by side in the folder.
            Dim NameF As String = "POINT_" & Date_Debut.Year.ToString & StrDup(2 - Len(Date_Debut.Month.ToString), "0") & Date_Debut.Month.ToString & StrDup(2 - Len(Date_Debut.Day.ToString), "0") & Date_Debut.Day.ToString & Date_Fin.Year.ToString & StrDup(2 - Len(Date_Fin.Month.ToString), "0") & Date_Fin.Month.ToString & StrDup(2 - Len(Date_Fin.Day.ToString), "0") & Date_Fin.Day.ToString & "_" & PersonnelFullName & ".csv"

            ' With append set to False, an existing file of the same name is replaced.
            ' Encoding.UTF8 makes StreamWriter write a byte-order mark at the start.
            TestDirectoryPDF(Params.Repertoire_PDF, True)
            Using sw As New StreamWriter(Path.Combine(Params.Repertoire_PDF, NameF), False, System.Text.Encoding.UTF8)
                ' Seven heading lines come before the column header, so a program reading the file
                ' as a table must skip them.
                sw.WriteLine(Lang.Etablissement & " : " & Params.Company)
                sw.WriteLine("")
                sw.WriteLine(Lang.TitleDetail & " : " & PersonnelFullName)
                sw.WriteLine(Lang.DateName & " : " & Now.ToLongDateString)
                sw.WriteLine("")
                sw.WriteLine(Lang.PointageFrom & " " & Date_Debut.ToShortDateString & " " & Lang.PointageTo & " " & Date_Fin.ToShortDateString)
                sw.WriteLine("")
                ' The column header uses ";" as separator, like the data lines.
                sw.WriteLine(Lang.DateName & ";" & Lang.HeureDeb & ";" & Lang.HeureEnd & ";" & Lang.ColType & ";" & Lang.Temps & ";" & Lang.Commentaire)

                Using L_Connect As New SQLiteConnection
                    L_Connect.ConnectionString = "Data Source=" & DataDB
                    L_Connect.Open()
                    ' This query has no IFNULL, so Total comes back NULL for a record without Fin.
                    ' The DBNull test below turns that into "000:00".
                    Dim strSQL As String = "SELECT Debut,Fin, ((strftime('%s',fin) -strftime('%s',debut))/60) as Total, Type, Designation FROM Pointages WHERE IDUtilisateur=@Personnel_Base AND Etat='False' AND (Debut Between @Dateactiondeb and @Dateactionfin) ORDER BY Debut ASC"
                    Using L_Commande As New SQLiteCommand(strSQL, L_Connect)
                        ' The range and ID filter are the same as in the PDF version, so both list
                        ' the same records.
                        L_Commande.Parameters.AddWithValue("@Dateactiondeb", Date_Debut)
                        L_Commande.Parameters.AddWithValue("@Dateactionfin", Date_Fin)
                        L_Commande.Parameters.AddWithValue("@Personnel_Base", IDUser)
                        Using L_reader As SQLiteDataReader = L_Commande.ExecuteReader
                            Do While L_reader.Read
                                If L_reader.HasRows Then
                                    Dim Ligne(MaxCol) As String
                                    ' The date and the start time come from Debut, in the current
                                    ' culture's short formats.
                                    Ligne(0) = CType(L_reader("Debut"), Date).ToShortDateString
                                    Ligne(1) = CType(L_reader("Debut"), Date).ToShortTimeString
                                    ' The field is empty for a record without Fin.
                                    Ligne(2) = If(L_reader("Fin") Is DBNull.Value, "", CType(L_reader("Fin"), Date).ToShortTimeString)
                                    ' Only the label is chosen here, because the CSV has no
                                    ' totals.
                                    Select Case L_reader("Type")
                                        Case EcStatut.Travail
                                            Ligne(3) = Lang.Work
                                        Case EcStatut.Pause
                                            Ligne(3) = Lang.Pause
                                        Case EcStatut.Repas
                                            Ligne(3) = Lang.Repas
                                        Case EcStatut.Absence
                                            Ligne(3) = Lang.Absence
                                        Case EcStatut.Maladie
                                            Ligne(3) = Lang.Maladie
                                        Case EcStatut.Congé
                                            Ligne(3) = Lang.Conge
                                        Case EcStatut.Recup
                                            Ligne(3) = Lang.RecoveryTime
                                        Case EcStatut.RTT
                                            Ligne(3) = Lang.RTT
                                        Case Else
                                            Ligne(3) = "???"
                                    End Select
                                    If L_reader("Total") IsNot DBNull.Value Then
                                        Ligne(4) = Conv_Text_Minute(L_reader("Total"), False, 3)
                                    Else
                                        Ligne(4) = "000:00"
                                    End If
                                    If L_reader("Designation") IsNot DBNull.Value Then
                                        ' Semicolons inside the designation become commas, so the
                                        ' line keeps its six fields.
                                        Ligne(5) = L_reader("Designation").ToString().Replace(";", ",")
                                    Else
                                        Ligne(5) = ""
                                    End If
                                    ' One line is written per record, in Debut order, with ";"
                                    ' between the six fields and none at the end.
                                    sw.WriteLine(Ligne(0) & ";" & Ligne(1) & ";" & Ligne(2) & ";" & Ligne(3) & ";" & Ligne(4) & ";" & Ligne(5))
                                End If
                            Loop
                        End Using
                    End Using
                End Using
                ' Close flushes and closes the file. The Using then disposes the writer, which is
                ' allowed after Close.
                sw.Close()
            End Using
            ' The returned name is relative, and callers combine it with Params.Repertoire_PDF.
            Return NameF
        Catch ex As Exception
            ' The log prefix identifies the single-user CSV export.
            Log_Write("Error Generate CSV Statistique User : " & ex.Message)
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' One row per Personnels record with that person's minutes per category between the two dates,
    ''' followed by a totals row. Setting Aff_Util to True removes the Statuts&lt;&gt;99 condition
    ''' from the sums.
    ''' </summary>
    Public Function StatistiqueGlobalPDF(Date_Debut As Date, Date_Fin As Date, Optional Aff_Util As Boolean = False) As String
        ' Any failure is logged and reported as String.Empty.
        Try
            ' This holds the column totals over all people, accumulated as each row is drawn.
            Dim TotalGlobal(0 To 7) As Double
            Using L_Doc As New PdfDocument
                L_Doc.Info.Title = Lang.DocMadeBy & " TELBELIX-Software"
                Dim L_Page As PdfPage = L_Doc.AddPage()
                Dim L_Gfx As XGraphics = XGraphics.FromPdfPage(L_Page)
                ' The range is shown exactly as passed in.
                Dim TitreDetail As String = Lang.PointageFrom & " " & Date_Debut.ToShortDateString & " " & Lang.PointageTo & " " & Date_Fin.ToShortDateString
                Dim L_PosX As Integer = 15
                Dim L_PosY As Integer = 15
                Dim L_PosXChange As Integer = 0
                Dim L_PosWith As Integer = 0
                ' The upper bound covers the name plus eight categories, minus one per disabled
                ' optional category. With everything on there are nine columns.
                Dim MaxCol As Integer = 8

                ' Each disabled optional category removes one column, leaving an upper bound
                ' between 3 and 8.
                If Params.ActiveAbsence = False Then
                    MaxCol -= 1
                End If
                If Params.ActiveMaladie = False Then
                    MaxCol -= 1
                End If
                If Params.ActiveConge = False Then
                    MaxCol -= 1
                End If
                If Params.ActiveRecup = False Then
                    MaxCol -= 1
                End If
                If Params.ActiveRTT = False Then
                    MaxCol -= 1
                End If

                ' ColWith, ColType and TCol are indexed by column, and column 0 is the name.
                Dim ColWith(MaxCol) As Integer
                Dim ColType(MaxCol) As Integer
                Dim TCol(MaxCol) As String

                ' With seven or eight value columns, the name column shrinks so that each value
                ' column gets 60. Eight columns leave 560 - 480 = 80 for the name; seven leave
                ' 140. With six or fewer, the name keeps 200.
                If MaxCol > 6 Then
                    ColWith(0) = 560 - MaxCol * 60
                Else
                    ColWith(0) = 200
                End If
                ' The name column is cropped to its width, with one leading space and left
                ' alignment. This matters most when the column shrinks to 80.
                ColType(0) = 3
                For i As Integer = 1 To MaxCol
                    ' The value columns share what is left. Five columns get (560 - 200) / 5 = 72
                    ' each, three get 120, and eight get (560 - 80) / 8 = 60.
                    ColWith(i) = (560 - ColWith(0)) / MaxCol
                    ' Value columns are centred and never cropped.
                    ColType(i) = 0
                Next

                ' These are the captions for the fixed columns: name, then work, break and meal.
                TCol(0) = Lang.Name
                TCol(1) = Lang.Work
                TCol(2) = Lang.Pause
                TCol(3) = Lang.Repas
                ' The index starts at 4 because column 0 is the name and 1 to 3 are work, break
                ' and meal. The order must match the IdxColLigne fills below.
                Dim IdxColTotal As Integer = 4
                If Params.ActiveAbsence Then
                    TCol(IdxColTotal) = Lang.Absence
                    IdxColTotal += 1
                End If
                If Params.ActiveMaladie Then
                    TCol(IdxColTotal) = Lang.Maladie
                    IdxColTotal += 1
                End If
                If Params.ActiveConge Then
                    TCol(IdxColTotal) = Lang.Conge
                    IdxColTotal += 1
                End If
                If Params.ActiveRecup Then
                    TCol(IdxColTotal) = Lang.RecoveryTime
                    IdxColTotal += 1
                End If
                If Params.ActiveRTT Then
                    ' RTT is the last caption when enabled, so no increment follows it.
                    TCol(IdxColTotal) = Lang.RTT
                End If

                ' With the widths above the sum is 560 in every case: 200 + 3 × 120, 200 + 4 × 90,
                ' 200 + 5 × 72, 200 + 6 × 60, 140 + 7 × 60 or 80 + 8 × 60.
                Dim TotalColWith As Integer = 0
                For i As Integer = 0 To ColWith.Count - 1
                    TotalColWith += ColWith(i)
                Next

                ' The company name sits on the baseline at (15, 15). This report has no person
                ' band.
                L_Gfx.DrawString(Params.Company, New XFont(FontName, 18, XFontStyleEx.Bold), XBrushes.Black, L_PosX, L_PosY)
                L_PosX = 400
                ' The date is drawn at x 400 on the same baseline as the company name.
                L_Gfx.DrawString(Lang.DateName & " : " & Now.ToLongDateString, New XFont(FontName, 10, XFontStyleEx.Regular), XBrushes.Black, L_PosX, L_PosY)
                ' L_PosX returns to the margin before the title band.
                L_PosX = 15
                L_PosY += 15
                ' A single 20-high band holds the range title.
                L_Gfx.DrawRectangle(XBrushes.WhiteSmoke, New XRect(L_PosX, L_PosY, TotalColWith, 20))
                L_Gfx.DrawString(TitreDetail, New XFont(FontName, 14, XFontStyleEx.Bold), XBrushes.Black, New XRect(L_PosX, L_PosY, TotalColWith, 20), XStringFormats.Center)
                ' The label box starts at TotalColWith - 30, which is 530 here because
                ' TotalColWith is 560.
                L_Gfx.DrawString(Lang.Page & " 1", New XFont(FontName, 8, XFontStyleEx.Regular), XBrushes.Black, New XRect(TotalColWith - 30, L_PosY, 60, 20), XStringFormats.Center)
                ' 20 covers the band and 5 leaves a gap.
                L_PosY += 25

                ' The header row has one outlined box for each column shown.
                L_PosXChange = 0
                For i As Integer = 0 To MaxCol
                    L_PosWith = ColWith(i)
                    L_Gfx.DrawRectangle(XPens.Black, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 20))
                    L_Gfx.DrawString(TCol(i), New XFont(FontName, 10, XFontStyleEx.Bold), XBrushes.Black, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 20), XStringFormats.Center)
                    L_PosXChange += L_PosWith
                Next
                L_PosY += 20

                ' This is the top of the framed row area.
                Dim L_PosYStart As Integer = L_PosY
                Dim L_ChgColor As Boolean = False
                Dim L_PosFontSize As Integer = 8
                Dim L_ColorR As XBrush = XBrushes.Black

                ' The connection stays open while all rows are read and drawn.
                Using L_Connect As New SQLiteConnection
                    L_Connect.ConnectionString = "Data Source=" & DataDB
                    L_Connect.Open()

                    ' The string is filled by one of the two forms below, chosen by Aff_Util.
                    Dim strSQL As String = ""
                    ' Both forms return one row per Personnels record, including people with no
                    ' records in the range. A category with no records comes back as NULL and is
                    ' read as 0 below. Each subquery sums one Type code, 1 to 8, in the alias
                    ' order TTravail to TRTT. The first form adds Statuts<>99 to every sum.
                    If Aff_Util = False Then
                        ' Every subquery uses the same two parameters, so one pair of bindings
                        ' serves all eight sums.
                        strSQL = "Select Name,"
                        ' Minutes are truncated for each record before the Sum, so two records of
                        ' 90 seconds give 1 + 1 = 2 minutes, not 3. A record without Fin yields
                        ' NULL, which Sum ignores.
                        strSQL &= "(Select Sum((strftime('%s',fin) -strftime('%s',debut))/60) as Total from Pointages WHERE Etat='False' AND  Personnels.ID= Pointages.IDUtilisateur  And Statuts<>99  AND (Debut Between @Dateactiondeb and @Dateactionfin) and Type=1 Group By IDUtilisateur) as TTravail,"
                        strSQL &= "(Select Sum((strftime('%s',fin) -strftime('%s',debut))/60) as Total from Pointages WHERE Etat='False' AND  Personnels.ID= Pointages.IDUtilisateur  And Statuts<>99  AND (Debut Between @Dateactiondeb and @Dateactionfin) and Type=2 Group By IDUtilisateur) as TPause,"
                        strSQL &= "(Select Sum((strftime('%s',fin) -strftime('%s',debut))/60) as Total from Pointages WHERE Etat='False' AND  Personnels.ID= Pointages.IDUtilisateur  And Statuts<>99  AND (Debut Between @Dateactiondeb and @Dateactionfin) and Type=3 Group By IDUtilisateur) as TRepas,"
                        strSQL &= "(Select Sum((strftime('%s',fin) -strftime('%s',debut))/60) as Total from Pointages WHERE Etat='False' AND  Personnels.ID= Pointages.IDUtilisateur  And Statuts<>99  AND (Debut Between @Dateactiondeb and @Dateactionfin) and Type=4 Group By IDUtilisateur) as TAbsence,"
                        strSQL &= "(Select Sum((strftime('%s',fin) -strftime('%s',debut))/60) as Total from Pointages WHERE Etat='False' AND  Personnels.ID= Pointages.IDUtilisateur  And Statuts<>99  AND (Debut Between @Dateactiondeb and @Dateactionfin) and Type=5 Group By IDUtilisateur) as TMaladie,"
                        strSQL &= "(Select Sum((strftime('%s',fin) -strftime('%s',debut))/60) as Total from Pointages WHERE Etat='False' AND  Personnels.ID= Pointages.IDUtilisateur  And Statuts<>99  AND (Debut Between @Dateactiondeb and @Dateactionfin) and Type=6 Group By IDUtilisateur) as TConge,"
                        strSQL &= "(Select Sum((strftime('%s',fin) -strftime('%s',debut))/60) as Total from Pointages WHERE Etat='False' AND  Personnels.ID= Pointages.IDUtilisateur  And Statuts<>99  AND (Debut Between @Dateactiondeb and @Dateactionfin) and Type=7 Group By IDUtilisateur) as TRecup,"
                        strSQL &= "(Select Sum((strftime('%s',fin) -strftime('%s',debut))/60) as Total from Pointages WHERE Etat='False' AND  Personnels.ID= Pointages.IDUtilisateur  And Statuts<>99  AND (Debut Between @Dateactiondeb and @Dateactionfin) and Type=8 Group By IDUtilisateur) as TRTT"
                        ' The query returns one row per Personnels record. No ORDER BY is given,
                        ' so the row order is whatever SQLite returns.
                        strSQL &= " From Personnels"
                    Else
                        ' This form is the same query without the Statuts<>99 condition.
                        strSQL = "Select Name,"
                        strSQL &= "(Select Sum((strftime('%s',fin) -strftime('%s',debut))/60) as Total from Pointages WHERE Etat='False' AND  Personnels.ID= Pointages.IDUtilisateur  AND (Debut Between @Dateactiondeb and @Dateactionfin) and Type=1 Group By IDUtilisateur) as TTravail,"
                        strSQL &= "(Select Sum((strftime('%s',fin) -strftime('%s',debut))/60) as Total from Pointages WHERE Etat='False' AND  Personnels.ID= Pointages.IDUtilisateur  AND (Debut Between @Dateactiondeb and @Dateactionfin) and Type=2 Group By IDUtilisateur) as TPause,"
                        strSQL &= "(Select Sum((strftime('%s',fin) -strftime('%s',debut))/60) as Total from Pointages WHERE Etat='False' AND  Personnels.ID= Pointages.IDUtilisateur  AND (Debut Between @Dateactiondeb and @Dateactionfin) and Type=3 Group By IDUtilisateur) as TRepas,"
                        strSQL &= "(Select Sum((strftime('%s',fin) -strftime('%s',debut))/60) as Total from Pointages WHERE Etat='False' AND  Personnels.ID= Pointages.IDUtilisateur  AND (Debut Between @Dateactiondeb and @Dateactionfin) and Type=4 Group By IDUtilisateur) as TAbsence,"
                        strSQL &= "(Select Sum((strftime('%s',fin) -strftime('%s',debut))/60) as Total from Pointages WHERE Etat='False' AND  Personnels.ID= Pointages.IDUtilisateur  AND (Debut Between @Dateactiondeb and @Dateactionfin) and Type=5 Group By IDUtilisateur) as TMaladie,"
                        strSQL &= "(Select Sum((strftime('%s',fin) -strftime('%s',debut))/60) as Total from Pointages WHERE Etat='False' AND  Personnels.ID= Pointages.IDUtilisateur  AND (Debut Between @Dateactiondeb and @Dateactionfin) and Type=6 Group By IDUtilisateur) as TConge,"
                        strSQL &= "(Select Sum((strftime('%s',fin) -strftime('%s',debut))/60) as Total from Pointages WHERE Etat='False' AND  Personnels.ID= Pointages.IDUtilisateur  AND (Debut Between @Dateactiondeb and @Dateactionfin) and Type=7 Group By IDUtilisateur) as TRecup,"
                        strSQL &= "(Select Sum((strftime('%s',fin) -strftime('%s',debut))/60) as Total from Pointages WHERE Etat='False' AND  Personnels.ID= Pointages.IDUtilisateur  AND (Debut Between @Dateactiondeb and @Dateactionfin) and Type=8 Group By IDUtilisateur) as TRTT"
                        strSQL &= " From Personnels"
                    End If

                    Using L_Commande As New SQLiteCommand(strSQL, L_Connect)
                        L_Commande.Parameters.AddWithValue("@Dateactiondeb", Date_Debut)
                        L_Commande.Parameters.AddWithValue("@Dateactionfin", Date_Fin)
                        Using L_reader As SQLiteDataReader = L_Commande.ExecuteReader
                            Do While L_reader.Read
                                If L_reader.HasRows Then
                                    ' One row array is made per person. Index 0 is the name and
                                    ' the rest follow the caption order.
                                    Dim Ligne(MaxCol) As String
                                    ' The name is printed as stored.
                                    Ligne(0) = L_reader("Name").ToString
                                    ' Each category starts at 0 and is replaced only when its
                                    ' subquery found records.
                                    Dim TTravail As Double = 0
                                    If L_reader("TTravail") IsNot DBNull.Value Then
                                        ' The summed value is read as an object and converted to
                                        ' Double by CType.
                                        TTravail = CType(L_reader("TTravail"), Double)
                                    End If
                                    Dim TPause As Double = 0
                                    If L_reader("TPause") IsNot DBNull.Value Then
                                        TPause = CType(L_reader("TPause"), Double)
                                    End If
                                    Dim TRepas As Double = 0
                                    If L_reader("TRepas") IsNot DBNull.Value Then
                                        TRepas = CType(L_reader("TRepas"), Double)
                                    End If
                                    Dim TAbsence As Double = 0
                                    If L_reader("TAbsence") IsNot DBNull.Value Then
                                        TAbsence = CType(L_reader("TAbsence"), Double)
                                    End If
                                    Dim TMaladie As Double = 0
                                    If L_reader("TMaladie") IsNot DBNull.Value Then
                                        TMaladie = CType(L_reader("TMaladie"), Double)
                                    End If
                                    Dim TConge As Double = 0
                                    If L_reader("TConge") IsNot DBNull.Value Then
                                        TConge = CType(L_reader("TConge"), Double)
                                    End If
                                    Dim TRecup As Double = 0
                                    If L_reader("TRecup") IsNot DBNull.Value Then
                                        TRecup = CType(L_reader("TRecup"), Double)
                                    End If
                                    Dim TRTT As Double = 0
                                    If L_reader("TRTT") IsNot DBNull.Value Then
                                        TRTT = CType(L_reader("TRTT"), Double)
                                    End If

                                    ' The deductions change the displayed work time and, through
                                    ' TotalGlobal(0), the footer total. The break and meal columns
                                    ' still show their own time: 2400 - 150 - 300 = 1950 minutes
                                    ' of work with both deductions on.
                                    If Params.ActiveDeductionBreaks Then
                                        TTravail -= TPause
                                    End If
                                    If Params.ActiveDeductionMeal Then
                                        TTravail -= TRepas
                                    End If
                                    ' The work time here already has any enabled deductions
                                    ' applied.
                                    Ligne(1) = Conv_Text_Minute(TTravail, False, 3)
                                    Ligne(2) = Conv_Text_Minute(TPause, False, 3)
                                    Ligne(3) = Conv_Text_Minute(TRepas, False, 3)
                                    ' The first optional category goes to index 4, after name,
                                    ' work, break and meal, in the same order as the captions.
                                    Dim IdxColLigne As Integer = 4
                                    If Params.ActiveAbsence Then
                                        Ligne(IdxColLigne) = Conv_Text_Minute(TAbsence, False, 3)
                                        IdxColLigne += 1
                                    End If
                                    If Params.ActiveMaladie Then
                                        Ligne(IdxColLigne) = Conv_Text_Minute(TMaladie, False, 3)
                                        IdxColLigne += 1
                                    End If
                                    If Params.ActiveConge Then
                                        Ligne(IdxColLigne) = Conv_Text_Minute(TConge, False, 3)
                                        IdxColLigne += 1
                                    End If
                                    If Params.ActiveRecup Then
                                        Ligne(IdxColLigne) = Conv_Text_Minute(TRecup, False, 3)
                                        IdxColLigne += 1
                                    End If
                                    If Params.ActiveRTT Then
                                        Ligne(IdxColLigne) = Conv_Text_Minute(TRTT, False, 3)
                                    End If

                                    ' Rows alternate, the first plain and the next grey.
                                    If L_ChgColor Then
                                        L_Gfx.DrawRectangle(XBrushes.WhiteSmoke, New XRect(L_PosX, L_PosY, TotalColWith, 15))
                                        L_ChgColor = False
                                    Else
                                        L_ChgColor = True
                                    End If

                                    ' The same offset rule as the other tables applies: advance by
                                    ' the previous width, then load the current one.
                                    For j As Integer = 0 To MaxCol
                                        If j = 0 Then
                                            L_PosXChange = 0
                                        Else
                                            L_PosXChange += L_PosWith
                                        End If
                                        L_PosWith = ColWith(j)
                                        Select Case ColType(j)
                                            Case 0
                                                L_Gfx.DrawString(Ligne(j), New XFont(FontName, L_PosFontSize, XFontStyleEx.Regular), L_ColorR, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 15), XStringFormats.Center)
                                            Case 1
                                                L_Gfx.DrawString(" " & Ligne(j), New XFont(FontName, L_PosFontSize, XFontStyleEx.Regular), L_ColorR, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 15), XStringFormats.CenterLeft)
                                            Case 2
                                                L_Gfx.DrawString(CropString(Ligne(j), New XFont(FontName, L_PosFontSize, XFontStyleEx.Regular), ColWith(j), L_Gfx), New XFont(FontName, L_PosFontSize, XFontStyleEx.Regular), L_ColorR, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 15), XStringFormats.Center)
                                            Case 3
                                                ' The name column uses this case, and the space is
                                                ' measured together with the name.
                                                L_Gfx.DrawString(CropString(" " & Ligne(j), New XFont(FontName, L_PosFontSize, XFontStyleEx.Regular), ColWith(j), L_Gfx), New XFont(FontName, L_PosFontSize, XFontStyleEx.Regular), L_ColorR, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 15), XStringFormats.CenterLeft)
                                        End Select
                                    Next
                                    ' Each row is 15 high.
                                    L_PosY += 15

                                    ' The test runs after the row is drawn, so each person's row
                                    ' stays whole on one page.
                                    If L_PosY + 50 > L_Gfx.PageSize.Height Then

                                        ' This closes the frame for this page's rows.
                                        L_Gfx.DrawRectangle(XPens.Black, New XRect(L_PosX, L_PosYStart, TotalColWith, L_PosY - L_PosYStart))

                                        L_PosXChange = L_PosX
                                        ' Only inner separators are drawn, because the frame gives
                                        ' the outer edges.
                                        For i As Integer = 0 To MaxCol - 1
                                            L_PosWith = ColWith(i)
                                            L_Gfx.DrawLine(XPens.Black, L_PosXChange + L_PosWith, L_PosYStart, L_PosXChange + L_PosWith, L_PosY)
                                            L_PosXChange += L_PosWith
                                        Next

                                        ' Continuation pages start at the top without the company
                                        ' heading.
                                        L_PosY = 15
                                        L_PosX = 15
                                        Dim PageNext As PdfPage = L_Doc.AddPage()
                                        PageNext.Orientation = PageOrientation.Portrait
                                        ' The new page receives all later drawing.
                                        L_Gfx = XGraphics.FromPdfPage(PageNext)

                                        ' The continuation band repeats only the range title.
                                        L_Gfx.DrawRectangle(XBrushes.WhiteSmoke, New XRect(L_PosX, L_PosY, TotalColWith, 20))
                                        L_Gfx.DrawString(TitreDetail, New XFont(FontName, 14, XFontStyleEx.Bold), XBrushes.Black, New XRect(L_PosX, L_PosY, TotalColWith, 20), XStringFormats.Center)
                                        ' The page number is the document's page count.
                                        L_Gfx.DrawString(Lang.Page & " " & L_Doc.PageCount, New XFont(FontName, 8, XFontStyleEx.Regular), XBrushes.Black, New XRect(TotalColWith - 30, L_PosY, 60, 20), XStringFormats.Center)
                                        L_PosY += 25

                                        L_PosXChange = 0
                                        ' The column headers are repeated on the new page.
                                        For i As Integer = 0 To MaxCol
                                            L_PosWith = ColWith(i)
                                            L_Gfx.DrawRectangle(XPens.Black, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 20))
                                            L_Gfx.DrawString(TCol(i), New XFont(FontName, 10, XFontStyleEx.Bold), XBrushes.Black, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 20), XStringFormats.Center)
                                            L_PosXChange += L_PosWith
                                        Next
                                        L_PosY += 20

                                        ' The next frame starts below the repeated headers.
                                        L_PosYStart = L_PosY
                                    End If

                                    ' TotalGlobal is packed here, unlike in the per-user reports.
                                    ' Slots 3 upward are filled only for enabled categories, in
                                    ' the same order as the columns. For example, with absence off
                                    ' and sick leave on, sick time goes to slot 3 and is shown in
                                    ' column 4.
                                    TotalGlobal(0) += TTravail
                                    ' Break and meal always use slots 1 and 2.
                                    TotalGlobal(1) += TPause
                                    TotalGlobal(2) += TRepas
                                    ' The index is reset for each person, so every row fills the
                                    ' optional slots from 3 upward.
                                    IdxColLigne = 3
                                    If Params.ActiveAbsence Then
                                        TotalGlobal(IdxColLigne) += TAbsence
                                        IdxColLigne += 1
                                    End If
                                    If Params.ActiveMaladie Then
                                        TotalGlobal(IdxColLigne) += TMaladie
                                        IdxColLigne += 1
                                    End If
                                    If Params.ActiveConge Then
                                        TotalGlobal(IdxColLigne) += TConge
                                        IdxColLigne += 1
                                    End If
                                    If Params.ActiveRecup Then
                                        TotalGlobal(IdxColLigne) += TRecup
                                        IdxColLigne += 1
                                    End If
                                    If Params.ActiveRTT Then
                                        TotalGlobal(IdxColLigne) += TRTT
                                    End If

                                End If
                            Loop
                        End Using
                    End Using
                End Using
                ' This closes the frame for the last page of rows.
                L_Gfx.DrawRectangle(XPens.Black, New XRect(L_PosX, L_PosYStart, TotalColWith, L_PosY - L_PosYStart))
                ' The separators start again from the margin, because DrawLine takes page
                ' coordinates.
                L_PosXChange = L_PosX
                For i As Integer = 0 To MaxCol - 1
                    L_PosWith = ColWith(i)
                    L_Gfx.DrawLine(XPens.Black, L_PosXChange + L_PosWith, L_PosYStart, L_PosXChange + L_PosWith, L_PosY)
                    L_PosXChange += L_PosWith
                Next

                ' The footer row uses bold cells with the same widths as the table, and the label
                ' goes in the name column.
                Dim InfoDetail(MaxCol) As String
                ' The totals label takes the place of the name in column 0.
                InfoDetail(0) = Lang.Totaux
                ' Column 1 shows slot 0, and each later column shows the slot one below its own
                ' index.
                InfoDetail(1) = Conv_Text_Minute(TotalGlobal(0), False, 3)
                InfoDetail(2) = Conv_Text_Minute(TotalGlobal(1), False, 3)
                InfoDetail(3) = Conv_Text_Minute(TotalGlobal(2), False, 3)
                ' Column i shows TotalGlobal(i - 1) because column 0 holds the label and the slots
                ' were filled in column order. With every category on, MaxCol is 8 and slots 3 to
                ' 7 fill columns 4 to 8. This only lines up while the fill order above and the
                ' header order stay the same.
                For i As Integer = 4 To MaxCol
                    InfoDetail(i) = Conv_Text_Minute(TotalGlobal(i - 1), False, 3)
                Next

                ' This leaves a 15-unit gap below the table.
                L_PosY += 15

                L_PosXChange = 0
                ' The totals cells are outlined 20-high boxes in bold 10, matching the header row.
                For i As Integer = 0 To MaxCol
                    L_PosWith = ColWith(i)
                    L_Gfx.DrawRectangle(XPens.Black, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 20))
                    L_Gfx.DrawString(InfoDetail(i), New XFont(FontName, 10, XFontStyleEx.Bold), XBrushes.Black, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 20), XStringFormats.Center)
                    L_PosXChange += L_PosWith
                Next

                ' The credit baseline is 30 below the totals row top, which leaves 10 under its
                ' 20-unit height.
                L_PosY += 30
                L_Gfx.DrawString(Lang.DocMadeBy & " " & Lang.TitreSoftware & " (c) " & Now.Year, New XFont(FontName, 6, XFontStyleEx.Regular), XBrushes.Black, L_PosX, L_PosY)

                ' The name is GPOINT followed by both dates as yyyyMMdd, with no separator.
                Dim NameF As String = "GPOINT" & Date_Debut.Year.ToString & StrDup(2 - Len(Date_Debut.Month.ToString), "0") & Date_Debut.Month.ToString & StrDup(2 - Len(Date_Debut.Day.ToString), "0") & Date_Debut.Day.ToString & Date_Fin.Year.ToString & StrDup(2 - Len(Date_Fin.Month.ToString), "0") & Date_Fin.Month.ToString & StrDup(2 - Len(Date_Fin.Day.ToString), "0") & Date_Fin.Day.ToString & ".pdf"

                ' The folder check uses the same folder that Save uses.
                TestDirectoryPDF(Params.Repertoire_PDF, True)

                ' These are the same output options as in the other PDF builders.
                L_Doc.Options.UseFlateDecoderForJpegImages = PdfUseFlateDecoderForJpegImages.Automatic
                L_Doc.Options.FlateEncodeMode = PdfFlateEncodeMode.BestCompression
                L_Doc.Options.EnableCcittCompressionForBilevelImages = True
                L_Doc.Options.CompressContentStreams = True
                L_Doc.Options.NoCompression = False

                ' Aff_Util does not change the name, so both forms for one range write to the same
                ' file and the later one replaces it.
                L_Doc.Save(Path.Combine(Params.Repertoire_PDF, NameF))
                ' Only the name is returned, and the file lies in Params.Repertoire_PDF.
                Return NameF
            End Using
        Catch ex As Exception
            ' The log prefix identifies the global PDF.
            Log_Write("Error Generate PDF Statistique Global : " & ex.Message)
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' The CSV always has the nine columns named in its header. A disabled category is written as
    ''' "--" so every column keeps its position whatever the settings. Break and meal follow
    ''' ActivePause and ActiveRepas here, which the global PDF does not consult.
    ''' </summary>
    Public Function StatistiqueGlobalCSV(Date_Debut As Date, Date_Fin As Date, Optional Aff_Util As Boolean = False) As String
        ' Any failure is logged and returns String.Empty.
        Try
            ' The array has one fixed slot per type, work in 0 through RTT in 7.
            Dim TotalGlobal(0 To 7) As Double

            ' The name is POINT followed by both dates with no separator. The file is written to
            ' Params.Repertoire_PDF, like the per-user CSV.
            Dim NameF As String = "POINT" & Date_Debut.Year.ToString & StrDup(2 - Len(Date_Debut.Month.ToString), "0") & Date_Debut.Month.ToString & StrDup(2 - Len(Date_Debut.Day.ToString), "0") & Date_Debut.Day.ToString & Date_Fin.Year.ToString & StrDup(2 - Len(Date_Fin.Month.ToString), "0") & Date_Fin.Month.ToString & StrDup(2 - Len(Date_Fin.Day.ToString), "0") & Date_Fin.Day.ToString & ".csv"
            ' The writer is opened without a TestDirectoryPDF call first. If the folder does not
            ' exist, the StreamWriter constructor throws and the Catch returns String.Empty.
            Using sw As New StreamWriter(Path.Combine(Params.Repertoire_PDF, NameF), False, System.Text.Encoding.UTF8)
                ' Six heading lines come before the column header, so a program reading the file
                ' as a table must skip them.
                sw.WriteLine(Lang.Etablissement & " : " & Params.Company)
                sw.WriteLine("")
                sw.WriteLine(Lang.DateName & " : " & Now.ToLongDateString)
                sw.WriteLine("")
                sw.WriteLine(Lang.PointageFrom & " " & Date_Debut.ToShortDateString & " " & Lang.PointageTo & " " & Date_Fin.ToShortDateString)
                sw.WriteLine("")
                ' The header always names all nine columns, whatever categories are enabled.
                sw.WriteLine(Lang.Name & ";" & Lang.Work & ";" & Lang.Pause & ";" & Lang.Repas & ";" & Lang.Absence & ";" & Lang.Maladie & ";" & Lang.Conge & ";" & Lang.RecoveryTime & ";" & Lang.RTT)

                Using L_Connect As New SQLiteConnection
                    L_Connect.ConnectionString = "Data Source=" & DataDB
                    L_Connect.Open()

                    ' These are the same two query forms as the global PDF, and Aff_Util drops the
                    ' Statuts<>99 condition.
                    Dim strSQL As String = ""
                    If Aff_Util = False Then
                        strSQL = "Select Name,"
                        ' Minutes are truncated for each record before summing, as in the PDF
                        ' version.
                        strSQL &= "(Select Sum((strftime('%s',fin) -strftime('%s',debut))/60) as Total from Pointages WHERE Etat='False' AND  Personnels.ID= Pointages.IDUtilisateur  And Statuts<>99  AND (Debut Between @Dateactiondeb and @Dateactionfin) and Type=1 Group By IDUtilisateur) as TTravail,"
                        strSQL &= "(Select Sum((strftime('%s',fin) -strftime('%s',debut))/60) as Total from Pointages WHERE Etat='False' AND  Personnels.ID= Pointages.IDUtilisateur  And Statuts<>99  AND (Debut Between @Dateactiondeb and @Dateactionfin) and Type=2 Group By IDUtilisateur) as TPause,"
                        strSQL &= "(Select Sum((strftime('%s',fin) -strftime('%s',debut))/60) as Total from Pointages WHERE Etat='False' AND  Personnels.ID= Pointages.IDUtilisateur  And Statuts<>99  AND (Debut Between @Dateactiondeb and @Dateactionfin) and Type=3 Group By IDUtilisateur) as TRepas,"
                        strSQL &= "(Select Sum((strftime('%s',fin) -strftime('%s',debut))/60) as Total from Pointages WHERE Etat='False' AND  Personnels.ID= Pointages.IDUtilisateur  And Statuts<>99  AND (Debut Between @Dateactiondeb and @Dateactionfin) and Type=4 Group By IDUtilisateur) as TAbsence,"
                        strSQL &= "(Select Sum((strftime('%s',fin) -strftime('%s',debut))/60) as Total from Pointages WHERE Etat='False' AND  Personnels.ID= Pointages.IDUtilisateur  And Statuts<>99  AND (Debut Between @Dateactiondeb and @Dateactionfin) and Type=5 Group By IDUtilisateur) as TMaladie,"
                        strSQL &= "(Select Sum((strftime('%s',fin) -strftime('%s',debut))/60) as Total from Pointages WHERE Etat='False' AND  Personnels.ID= Pointages.IDUtilisateur  And Statuts<>99  AND (Debut Between @Dateactiondeb and @Dateactionfin) and Type=6 Group By IDUtilisateur) as TConge,"
                        strSQL &= "(Select Sum((strftime('%s',fin) -strftime('%s',debut))/60) as Total from Pointages WHERE Etat='False' AND  Personnels.ID= Pointages.IDUtilisateur  And Statuts<>99  AND (Debut Between @Dateactiondeb and @Dateactionfin) and Type=7 Group By IDUtilisateur) as TRecup,"
                        strSQL &= "(Select Sum((strftime('%s',fin) -strftime('%s',debut))/60) as Total from Pointages WHERE Etat='False' AND  Personnels.ID= Pointages.IDUtilisateur  And Statuts<>99  AND (Debut Between @Dateactiondeb and @Dateactionfin) and Type=8 Group By IDUtilisateur) as TRTT"
                        strSQL &= " From Personnels"
                    Else
                        strSQL = "Select Name,"
                        strSQL &= "(Select Sum((strftime('%s',fin) -strftime('%s',debut))/60) as Total from Pointages WHERE Etat='False' AND  Personnels.ID= Pointages.IDUtilisateur  AND (Debut Between @Dateactiondeb and @Dateactionfin) and Type=1 Group By IDUtilisateur) as TTravail,"
                        strSQL &= "(Select Sum((strftime('%s',fin) -strftime('%s',debut))/60) as Total from Pointages WHERE Etat='False' AND  Personnels.ID= Pointages.IDUtilisateur  AND (Debut Between @Dateactiondeb and @Dateactionfin) and Type=2 Group By IDUtilisateur) as TPause,"
                        strSQL &= "(Select Sum((strftime('%s',fin) -strftime('%s',debut))/60) as Total from Pointages WHERE Etat='False' AND  Personnels.ID= Pointages.IDUtilisateur  AND (Debut Between @Dateactiondeb and @Dateactionfin) and Type=3 Group By IDUtilisateur) as TRepas,"
                        strSQL &= "(Select Sum((strftime('%s',fin) -strftime('%s',debut))/60) as Total from Pointages WHERE Etat='False' AND  Personnels.ID= Pointages.IDUtilisateur  AND (Debut Between @Dateactiondeb and @Dateactionfin) and Type=4 Group By IDUtilisateur) as TAbsence,"
                        strSQL &= "(Select Sum((strftime('%s',fin) -strftime('%s',debut))/60) as Total from Pointages WHERE Etat='False' AND  Personnels.ID= Pointages.IDUtilisateur  AND (Debut Between @Dateactiondeb and @Dateactionfin) and Type=5 Group By IDUtilisateur) as TMaladie,"
                        strSQL &= "(Select Sum((strftime('%s',fin) -strftime('%s',debut))/60) as Total from Pointages WHERE Etat='False' AND  Personnels.ID= Pointages.IDUtilisateur  AND (Debut Between @Dateactiondeb and @Dateactionfin) and Type=6 Group By IDUtilisateur) as TConge,"
                        strSQL &= "(Select Sum((strftime('%s',fin) -strftime('%s',debut))/60) as Total from Pointages WHERE Etat='False' AND  Personnels.ID= Pointages.IDUtilisateur  AND (Debut Between @Dateactiondeb and @Dateactionfin) and Type=7 Group By IDUtilisateur) as TRecup,"
                        strSQL &= "(Select Sum((strftime('%s',fin) -strftime('%s',debut))/60) as Total from Pointages WHERE Etat='False' AND  Personnels.ID= Pointages.IDUtilisateur  AND (Debut Between @Dateactiondeb and @Dateactionfin) and Type=8 Group By IDUtilisateur) as TRTT"
                        strSQL &= " From Personnels"
                    End If

                    Using L_Commande As New SQLiteCommand(strSQL, L_Connect)
                        ' The same two parameters serve all eight subqueries.
                        L_Commande.Parameters.AddWithValue("@Dateactiondeb", Date_Debut)
                        L_Commande.Parameters.AddWithValue("@Dateactionfin", Date_Fin)
                        Using L_reader As SQLiteDataReader = L_Commande.ExecuteReader
                            Do While L_reader.Read
                                If L_reader.HasRows Then
                                    ' The name is used as the first field, as stored.
                                    Dim User As String = L_reader("Name").ToString
                                    ' A category with no records stays at 0.
                                    Dim TTravail As Double = 0
                                    If L_reader("TTravail") IsNot DBNull.Value Then
                                        TTravail = CType(L_reader("TTravail"), Double)
                                    End If
                                    Dim TPause As Double = 0
                                    If L_reader("TPause") IsNot DBNull.Value Then
                                        TPause = CType(L_reader("TPause"), Double)
                                    End If
                                    Dim TRepas As Double = 0
                                    If L_reader("TRepas") IsNot DBNull.Value Then
                                        TRepas = CType(L_reader("TRepas"), Double)
                                    End If
                                    Dim TAbsence As Double = 0
                                    If L_reader("TAbsence") IsNot DBNull.Value Then
                                        TAbsence = CType(L_reader("TAbsence"), Double)
                                    End If
                                    Dim TMaladie As Double = 0
                                    If L_reader("TMaladie") IsNot DBNull.Value Then
                                        TMaladie = CType(L_reader("TMaladie"), Double)
                                    End If
                                    Dim TConge As Double = 0
                                    If L_reader("TConge") IsNot DBNull.Value Then
                                        TConge = CType(L_reader("TConge"), Double)
                                    End If
                                    Dim TRecup As Double = 0
                                    If L_reader("TRecup") IsNot DBNull.Value Then
                                        TRecup = CType(L_reader("TRecup"), Double)
                                    End If
                                    Dim TRTT As Double = 0
                                    If L_reader("TRTT") IsNot DBNull.Value Then
                                        TRTT = CType(L_reader("TRTT"), Double)
                                    End If

                                    If Params.ActiveDeductionBreaks Then
                                        TTravail -= TPause
                                    End If
                                    If Params.ActiveDeductionMeal Then
                                        TTravail -= TRepas
                                    End If

                                    ' Work time here already has the enabled deductions applied.
                                    Dim L_DataLine As String = User & ";" & Conv_Text_Minute(TTravail, False, 3) & ";"
                                    ' Break time is written only when ActivePause is set, but it
                                    ' is still deducted from work above whenever
                                    ' ActiveDeductionBreaks is set.
                                    If Params.ActivePause Then
                                        L_DataLine &= Conv_Text_Minute(TPause, False, 3) & ";"
                                    Else
                                        L_DataLine &= "--;"
                                    End If
                                    ' Meal time follows ActiveRepas in the same way, independently
                                    ' of ActiveDeductionMeal.
                                    If Params.ActiveRepas Then
                                        L_DataLine &= Conv_Text_Minute(TRepas, False, 3) & ";"
                                    Else
                                        L_DataLine &= "--;"
                                    End If
                                    If Params.ActiveAbsence Then
                                        L_DataLine &= Conv_Text_Minute(TAbsence, False, 3) & ";"
                                    Else
                                        L_DataLine &= "--;"
                                    End If
                                    If Params.ActiveMaladie Then
                                        L_DataLine &= Conv_Text_Minute(TMaladie, False, 3) & ";"
                                    Else
                                        L_DataLine &= "--;"
                                    End If
                                    If Params.ActiveConge Then
                                        L_DataLine &= Conv_Text_Minute(TConge, False, 3) & ";"
                                    Else
                                        L_DataLine &= "--;"
                                    End If
                                    If Params.ActiveRecup Then
                                        L_DataLine &= Conv_Text_Minute(TRecup, False, 3) & ";"
                                    Else
                                        L_DataLine &= "--;"
                                    End If
                                    If Params.ActiveRTT Then
                                        ' The last field has no trailing separator, so each line
                                        ' has nine fields, like the header.
                                        L_DataLine &= Conv_Text_Minute(TRTT, False, 3)
                                    Else
                                        L_DataLine &= "--"
                                    End If
                                    ' One line is written per Personnels record, in the order the
                                    ' query returns them.
                                    sw.WriteLine(L_DataLine)

                                    ' Unlike the PDF, every category is summed into its fixed slot
                                    ' (work 0 through RTT 7), including disabled ones. The footer
                                    ' decides what is shown.
                                    TotalGlobal(0) += TTravail
                                    TotalGlobal(1) += TPause
                                    TotalGlobal(2) += TRepas
                                    TotalGlobal(3) += TAbsence
                                    TotalGlobal(4) += TMaladie
                                    TotalGlobal(5) += TConge
                                    TotalGlobal(6) += TRecup
                                    TotalGlobal(7) += TRTT
                                End If
                            Loop
                        End Using
                    End Using
                End Using

                ' The footer follows the same per-category rules as the person lines, so its
                ' fields stay under the same headers.
                Dim LignePied As String = Lang.Totaux & ";" & Conv_Text_Minute(TotalGlobal(0), False, 3) & ";"
                ' The footer's break and meal totals follow ActivePause and ActiveRepas, like the
                ' person lines.
                If Params.ActivePause Then
                    LignePied &= Conv_Text_Minute(TotalGlobal(1), False, 3) & ";"
                Else
                    LignePied &= "--;"
                End If
                If Params.ActiveRepas Then
                    LignePied &= Conv_Text_Minute(TotalGlobal(2), False, 3) & ";"
                Else
                    LignePied &= "--;"
                End If
                If Params.ActiveAbsence Then
                    LignePied &= Conv_Text_Minute(TotalGlobal(3), False, 3) & ";"
                Else
                    LignePied &= "--;"
                End If
                If Params.ActiveMaladie Then
                    LignePied &= Conv_Text_Minute(TotalGlobal(4), False, 3) & ";"
                Else
                    LignePied &= "--;"
                End If
                If Params.ActiveConge Then
                    LignePied &= Conv_Text_Minute(TotalGlobal(5), False, 3) & ";"
                Else
                    LignePied &= "--;"
                End If
                If Params.ActiveRecup Then
                    LignePied &= Conv_Text_Minute(TotalGlobal(6), False, 3) & ";"
                Else
                    LignePied &= "--;"
                End If
                If Params.ActiveRTT Then
                    LignePied &= Conv_Text_Minute(TotalGlobal(7), False, 3)
                Else
                    LignePied &= "--"
                End If

                ' The totals line is the last line of the file.
                sw.WriteLine(LignePied)

                ' Close flushes the file, and the Using disposes the writer afterwards.
                sw.Close()
            End Using
            ' Only the name is returned, and the file lies in Params.Repertoire_PDF.
            Return NameF
        Catch ex As Exception
            Log_Write("Error Generate CSV Statistique Global : " & ex.Message)
            Return String.Empty
        End Try

    End Function

    ''' <summary>
    ''' Returns Texte unchanged if it fits within TWith in TFont. Otherwise it shortens the text.
    ''' </summary>
    Private Function CropString(Texte As String, TFont As XFont, TWith As Integer, GFX As XGraphics) As String
        ' The text is measured with the font the caller will draw with, and the width is compared
        ' with TWith in the same units.
        Dim TSize As XSize = GFX.MeasureString(Texte, TFont)

        ' A width equal to TWith counts as fitting, so such text is returned unchanged. An empty
        ' Texte measures 0 and is returned unchanged for any non-negative TWith.
        If TSize.Width > TWith Then
            ' This starting value is always replaced inside the loop, as the reasoning below
            ' shows.
            Dim PosLetter As Integer = 0
            ' Texte is already wider than TWith here, so adding "..." to the whole string is wider
            ' too. The loop therefore always sets PosLetter before it ends, at the latest at
            ' Len(Texte).
            For I As Integer = 1 To Len(Texte)
                ' Each step measures one more character plus "...", so the number of measurements
                ' grows with the characters tried.
                TSize = GFX.MeasureString(Texte.Substring(0, I) & "...", TFont)
                If TSize.Width > TWith Then
                    ' This is the first prefix length that no longer fits. If the limit is too
                    ' narrow even for one character plus "...", it is 1, and the result is just
                    ' ".".
                    PosLetter = I
                    Exit For
                End If
            Next
            ' Keeps the first PosLetter - 1 characters and ends them with a single period. PosLetter
            ' is the length of the shortest prefix that was too wide with "..." added, so the
            ' prefix one character shorter fits with "..." and so with ".".
            Texte = Texte.Substring(0, PosLetter - 1) & "."
        End If
        ' The result is either the original or the shortened text, and callers draw it without
        ' further checks.
        Return Texte
    End Function

    ''' <summary>
    ''' Prints the first three columns of listV as a table, taking the header texts from listV's
    ''' columns. It needs at least three columns and three subitems per row; otherwise the index
    ''' error goes to the catch and is shown in the dialog.
    ''' </summary>
    Public Sub ListUserPDF(listV As ListView)

        ' Errors are shown to the user in the dialog rather than logged, since this Sub returns
        ' nothing.
        Try
            ' The Using disposes the document after Save and after any mail dialogs.
            Using L_Doc As New PdfDocument
                L_Doc.Info.Title = Lang.DocMadeBy & " TELBELIX Pointeuse"
                Dim L_Page As PdfPage = L_Doc.AddPage
                ' Portrait is set explicitly on the first page as well.
                L_Page.Orientation = PageOrientation.Portrait
                Dim L_Gfx As XGraphics = XGraphics.FromPdfPage(L_Page)

                ' The same title is used on every page.
                Dim TitreDetail As String = Lang.ListUser
                Dim L_PosX As Integer = 15
                Dim L_PosY As Integer = 15
                Dim L_PosXChange As Integer = 0
                Dim L_PosWith As Integer = 0
                ' There are three columns, indices 0 to 2.
                Dim MaxCol As Integer = 2
                Dim ColWith(MaxCol) As Integer
                Dim ColType(MaxCol) As Integer
                Dim TCol(MaxCol) As String

                ' The column widths add up to 400 + 80 + 90 = 570 units.
                ColWith(0) = 400
                ColWith(1) = 80
                ColWith(2) = 90

                'Type 0=Text;1=Text+2Espace;2=Crop-Text;3=Crop-Text+2Espace
                ColType(0) = 3
                ' Columns 1 and 2 are cropped and centred, without a leading space.
                ColType(1) = 2
                ColType(2) = 2

                ' Header captions are taken from listV, so the PDF follows the list's own column
                ' titles.
                For i As Integer = 0 To MaxCol
                    ' Only the first three list columns are read, and any further ones are
                    ' ignored.
                    TCol(i) = listV.Columns.Item(i).Text
                Next

                ' The total is 570, so the table runs from x 15 to 585.
                Dim TotalColWith As Integer = 0
                For i As Integer = 0 To ColWith.Count - 1
                    TotalColWith += ColWith(i)
                Next

                ' This document has no date line, only the company name.
                L_Gfx.DrawString(Params.Company, New XFont(FontName, 18, XFontStyleEx.Bold), XBrushes.Black, L_PosX, L_PosY)
                ' The margin is set to 15 again so the band starts there.
                L_PosX = 15
                L_PosY += 15
                ' A 20-high band holds the list title.
                L_Gfx.DrawRectangle(XBrushes.WhiteSmoke, New XRect(L_PosX, L_PosY, TotalColWith, 20))
                L_Gfx.DrawString(TitreDetail, New XFont(FontName, 14, XFontStyleEx.Bold), XBrushes.Black, New XRect(L_PosX, L_PosY, TotalColWith, 20), XStringFormats.Center)
                ' The label box runs from 540 to 600, centred at 570.
                L_Gfx.DrawString(Lang.Page & " 1", New XFont(FontName, 8, XFontStyleEx.Regular), XBrushes.Black, New XRect(TotalColWith - 30, L_PosY, 60, 20), XStringFormats.Center)
                ' 20 covers the band and 5 leaves a gap.
                L_PosY += 25

                ' The header row has one outlined box per column with the caption taken from
                ' listV.
                L_PosXChange = 0
                For i As Integer = 0 To MaxCol
                    L_PosWith = ColWith(i)
                    L_Gfx.DrawRectangle(XPens.Black, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 20))
                    L_Gfx.DrawString(TCol(i), New XFont(FontName, 10, XFontStyleEx.Bold), XBrushes.Black, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 20), XStringFormats.Center)
                    L_PosXChange += L_PosWith
                Next
                L_PosY += 20

                ' This is the top of the framed row area.
                Dim L_PosYStart As Integer = L_PosY
                Dim L_ChgColor As Boolean = False
                Dim L_PosFontSize As Integer = 8
                Dim L_ColorR As XBrush = XBrushes.Black

                ' One table row per list item, in list order, with the same shading and page-break
                ' rules as the reports.
                For i As Integer = 0 To listV.Items.Count - 1
                    ' Rows alternate, the first plain and the next grey.
                    If L_ChgColor Then
                        L_Gfx.DrawRectangle(XBrushes.WhiteSmoke, New XRect(L_PosX, L_PosY, TotalColWith, 15))
                        L_ChgColor = False
                    Else
                        L_ChgColor = True
                    End If

                    ' Table column j takes subitem j of the list item. In a ListView, subitem 0 is
                    ' the item's own text.
                    For j As Integer = 0 To MaxCol
                        If j = 0 Then
                            L_PosXChange = 0
                        Else
                            ' The offset advances by the previous width before the current one is
                            ' loaded.
                            L_PosXChange += L_PosWith
                        End If
                        L_PosWith = ColWith(j)
                        Select Case ColType(j)
                            Case 0
                                L_Gfx.DrawString(listV.Items(i).SubItems(j).Text, New XFont(FontName, L_PosFontSize, XFontStyleEx.Regular), L_ColorR, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 15), XStringFormats.Center)
                            Case 1
                                L_Gfx.DrawString(" " & listV.Items(i).SubItems(j).Text, New XFont(FontName, L_PosFontSize, XFontStyleEx.Regular), L_ColorR, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 15), XStringFormats.CenterLeft)
                            Case 2
                                ' The value is cropped to the column width and centred.
                                L_Gfx.DrawString(CropString(listV.Items(i).SubItems(j).Text, New XFont(FontName, L_PosFontSize, XFontStyleEx.Regular), ColWith(j), L_Gfx), New XFont(FontName, L_PosFontSize, XFontStyleEx.Regular), L_ColorR, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 15), XStringFormats.Center)
                            Case 3
                                ' Column 0 gets a leading space, is cropped to 400 units and is
                                ' drawn left-aligned.
                                L_Gfx.DrawString(CropString(" " & listV.Items(i).SubItems(j).Text, New XFont(FontName, L_PosFontSize, XFontStyleEx.Regular), ColWith(j), L_Gfx), New XFont(FontName, L_PosFontSize, XFontStyleEx.Regular), L_ColorR, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 15), XStringFormats.CenterLeft)
                        End Select
                    Next
                    ' Each row is 15 high.
                    L_PosY += 15

                    ' The test runs after the row is drawn, so each item stays whole on one page.
                    If L_PosY + 50 > L_Gfx.PageSize.Height Then

                        ' This closes the frame for this page's rows.
                        L_Gfx.DrawRectangle(XPens.Black, New XRect(L_PosX, L_PosYStart, TotalColWith, L_PosY - L_PosYStart))

                        L_PosXChange = L_PosX
                        For j As Integer = 0 To MaxCol - 1
                            L_PosWith = ColWith(j)
                            L_Gfx.DrawLine(XPens.Black, L_PosXChange + L_PosWith, L_PosYStart, L_PosXChange + L_PosWith, L_PosY)
                            L_PosXChange += L_PosWith
                        Next

                        ' Continuation pages omit the company name.
                        L_PosY = 15
                        L_PosX = 15
                        Dim PageNext As PdfPage = L_Doc.AddPage()
                        PageNext.Orientation = PageOrientation.Portrait
                        ' Later rows are drawn on the new page.
                        L_Gfx = XGraphics.FromPdfPage(PageNext)

                        ' The band repeats the list title.
                        L_Gfx.DrawRectangle(XBrushes.WhiteSmoke, New XRect(L_PosX, L_PosY, TotalColWith, 20))
                        L_Gfx.DrawString(TitreDetail, New XFont(FontName, 14, XFontStyleEx.Bold), XBrushes.Black, New XRect(L_PosX, L_PosY, TotalColWith, 20), XStringFormats.Center)
                        ' The page number is the document's page count.
                        L_Gfx.DrawString(Lang.Page & " " & L_Doc.PageCount, New XFont(FontName, 8, XFontStyleEx.Regular), XBrushes.Black, New XRect(TotalColWith - 30, L_PosY, 60, 20), XStringFormats.Center)
                        L_PosY += 25

                        L_PosXChange = 0
                        ' The column headers are repeated.
                        For j As Integer = 0 To MaxCol
                            L_PosWith = ColWith(j)
                            L_Gfx.DrawRectangle(XPens.Black, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 20))
                            L_Gfx.DrawString(TCol(j), New XFont(FontName, 10, XFontStyleEx.Bold), XBrushes.Black, New XRect(L_PosX + L_PosXChange, L_PosY, L_PosWith, 20), XStringFormats.Center)
                            L_PosXChange += L_PosWith
                        Next
                        L_PosY += 20

                        ' The next frame starts below the repeated headers.
                        L_PosYStart = L_PosY

                    End If
                Next

                ' With an empty list the frame has zero height, directly under the header row.
                L_Gfx.DrawRectangle(XPens.Black, New XRect(L_PosX, L_PosYStart, TotalColWith, L_PosY - L_PosYStart))
                L_PosXChange = L_PosX
                ' Separators are drawn at the right edges of columns 0 and 1.
                For i As Integer = 0 To MaxCol - 1
                    L_PosWith = ColWith(i)
                    L_Gfx.DrawLine(XPens.Black, L_PosXChange + L_PosWith, L_PosYStart, L_PosXChange + L_PosWith, L_PosY)
                    L_PosXChange += L_PosWith
                Next

                ' The credit baseline is 15 below the last row.
                L_PosY += 15
                L_Gfx.DrawString(Lang.DocMadeBy & " " & Lang.TitreSoftware & " (c) " & Now.Year, New XFont(FontName, 6, XFontStyleEx.Regular), XBrushes.Black, L_PosX, L_PosY)

                ' The name uses today's date, so a second run on the same day gives the same name.
                TestDirectoryPDF(Params.Repertoire_PDF, True)
                ' Unlike the report builders, NameF holds the full path here, so Save uses it
                ' directly.
                Dim NameF As String = Path.Combine(Params.Repertoire_PDF, "ListStaff_" & Now.Year.ToString & StrDup(2 - Len(Now.Month.ToString), "0") & Now.Month.ToString & StrDup(2 - Len(Now.Day.ToString), "0") & Now.Day.ToString & ".pdf")

                ' These are the same output options as the report builders.
                L_Doc.Options.UseFlateDecoderForJpegImages = PdfUseFlateDecoderForJpegImages.Automatic
                L_Doc.Options.FlateEncodeMode = PdfFlateEncodeMode.BestCompression
                L_Doc.Options.EnableCcittCompressionForBilevelImages = True
                L_Doc.Options.CompressContentStreams = True
                L_Doc.Options.NoCompression = False

                ' The file is written before any dialog opens, so it exists when the mail form
                ' attaches it.
                L_Doc.Save(NameF)

                ' The mail offer appears only when a main address is set. The PDF is opened
                ' afterwards either way.
                If Params.Email <> String.Empty Then
                    ' Texte and Type are set before every ShowDialog on this form.
                    FrmDialog.Texte = Lang.DoYouWantSendMail
                    FrmDialog.Type = EcDialog.Question
                    FrmDialog.ShowDialog()
                    ' Only OK leads on to the mail. Any other result just disposes the dialog.
                    If FrmDialog.DialogResult = Windows.Forms.DialogResult.OK Then
                        ' FrmDialog is the VB default instance. After Dispose, the next reference
                        ' builds a new form, which is why Texte and Type are set again before each
                        ' ShowDialog.
                        FrmDialog.Dispose()
                        ' Internet is checked only after the user agrees to send. Without it, a
                        ' message is shown instead of the mail form.
                        If Internet Then
                            ' New recipient and attachment lists are built for this one mail.
                            Dim MailTo As New Collection(Of String)
                            Dim FileTo As New Collection(Of String)
                            MailTo.Clear()
                            FileTo.Clear()
                            ' The main address is always first in the recipient list.
                            MailTo.Add(Params.Email)
                            ' Extra addresses are added only when the field is not empty.
                            If Params.Autre_Email <> String.Empty Then
                                ' Commas are turned into semicolons so that either can separate
                                ' the extra addresses. Each piece is added as it is.
                                Dim MailToAdd() As String = Split(Params.Autre_Email.Replace(",", ";"), ";")
                                ' Every piece is added, so a value ending in a separator, such as
                                ' "A,B;", gives three pieces, the last one empty.
                                For i As Integer = 0 To MailToAdd.Count - 1
                                    MailTo.Add(MailToAdd(i))
                                Next
                            End If
                            ' NameF is already a full path. Path.Combine returns its second
                            ' argument unchanged when that argument is rooted, so this checks and
                            ' attaches the same file that Save just wrote.
                            If File.Exists(Path.Combine(Params.Repertoire_PDF, NameF)) Then
                                FileTo.Add(Path.Combine(Params.Repertoire_PDF, NameF))
                            End If
                            FrmSendMail.Auto = True
                            ' The subject is the list title followed by a fixed suffix.
                            FrmSendMail.Objet = Lang.ListUser & " : TELBELIX Pointeuse"
                            ' Both mail-sending builders use the same fixed sender.
                            FrmSendMail.MailFrom = "software@mailer.example"
                            FrmSendMail.MailTo = MailTo
                            ' The attachment list is empty if the file was not found.
                            FrmSendMail.PiecesTo = FileTo
                            ' Both an HTML body and a plain-text body are set, each with the same
                            ' greeting, text and company name.
                            FrmSendMail.MessageHTML = Lang.MessageHello & ",<br><br>" & Lang.MessageCorps & "<br><br>" & Lang.MessageEnd & ",<br><br>" & Params.Company
                            FrmSendMail.Message = Lang.MessageHello & "," & vbCrLf & vbCrLf & Lang.MessageCorps & vbCrLf & vbCrLf & Lang.MessageEnd & "," & vbCrLf & vbCrLf & Params.Company
                            ' The mail form is modal, so the code below runs only after it closes.
                            FrmSendMail.ShowDialog()
                            ' Disposing the default instance means the next use of FrmSendMail
                            ' gets a fresh form.
                            FrmSendMail.Dispose()
                        Else
                            ' This message is shown when Internet is False, after the user has
                            ' agreed to send.
                            FrmDialog.Type = EcDialog.Erreur
                            FrmDialog.Texte = Lang.NoInternet
                            FrmDialog.ShowDialog()
                            FrmDialog.Dispose()
                        End If
                    Else
                        ' The dialog is disposed on the refusal path too, so the next use starts
                        ' from a new instance.
                        FrmDialog.Dispose()
                    End If
                End If

                ' Runs only after the modal mail dialogs have closed. The file opens in whatever
                ' program the system associates with .pdf.
                If File.Exists(Path.Combine(Params.Repertoire_PDF, NameF)) Then
                    ' Any exception from Process.Start is reported through the Catch dialog.
                    Process.Start(Path.Combine(Params.Repertoire_PDF, NameF))
                End If
            End Using

        Catch ex As Exception
            ' The exception text is shown as it is, and nothing is written to the log.
            FrmDialog.Texte = ex.Message
            FrmDialog.Type = EcDialog.Erreur
            FrmDialog.ShowDialog()
            FrmDialog.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Badge cards, two per row and five rows per page, for every person whose Statuts is not 99.
    ''' </summary>
    Public Sub CardUserPDF()

        ' Errors are shown in the dialog, including index or image errors caused by unexpected
        ' person fields.
        Try
            Using L_Doc As New PdfDocument
                ' This sets only the metadata title, and no page heading is drawn.
                L_Doc.Info.Title = Lang.DocMadeBy & " TELBELIX Pointeuse"
                Dim L_Page As PdfPage = L_Doc.AddPage
                ' Portrait is set explicitly on the first page.
                L_Page.Orientation = PageOrientation.Portrait
                Dim L_Gfx As XGraphics = XGraphics.FromPdfPage(L_Page)

                ' The name is drawn in bold 14, while the service and company use 14 - 4 = 10.
                Dim L_FontSize As Integer = 14

                ' Each person takes five consecutive fields in the order Name, Sex, Images,
                ' Service, Barcode. This is why the loop uses Step 5 and the offsets i + 1 to i +
                ' 4.
                Dim Utilisateurs() As String = Split(SelectRecord("Personnels", "Statuts", "99", "<>", "Name;Sex;Images;Service;Barcode", "*", "", "", "=", "", "", "", "", ""), ";")
                ' Five rows of two cards fill a page.
                Dim MaxLigne As Integer = 5
                ' This counts rows on the current page.
                Dim IdxLigne As Integer = 0
                ' True means the next card goes in the left column.
                Dim ChgColum As Boolean = True
                ' Each step handles one person. If the lookup returns an empty string, Split still
                ' yields one element, the body runs once, and the i + 1 access raises an index
                ' error that the Catch shows.
                For i As Integer = 0 To Utilisateurs.Count - 1 Step 5
                    ' X is set by the column toggle below.
                    Dim X As Integer
                    ' Rows are 155 apart for cards 150 high, so rows start at 15, 170, 325, 480
                    ' and 635, and the fifth card ends at 785.
                    Dim Y As Integer = IdxLigne * 155 + 15
                    ' ChgColum alternates left cards (x 15) and right cards (x 300). A left card
                    ' ends at 295, leaving a 5-unit gap.
                    If ChgColum Then
                        X = 15
                        ChgColum = False
                    Else
                        X = 300
                        ChgColum = True
                    End If

                    ' The card outline is 280 by 150, with 5-by-5 corner ellipses.
                    L_Gfx.DrawRoundedRectangle(XPens.Black, New XRect(X, Y, 280, 150), New XSize(5, 5))

                    ' imgBody is assigned inside the stream block and used after it.
                    Dim imgBody As XImage
                    ' The stream is disposed at End Using, after the XImage has been created from
                    ' it.
                    Using ImgSelect As New MemoryStream

                        ' Sex chooses the image list (0, 1 or 2) and Images is the index inside
                        ' it. The picture is copied as PNG into a stream because the XImage is
                        ' built from a stream.
                        Select Case CInt(Utilisateurs(i + 1))
                            ' Images is parsed with CInt and used as the index into the chosen
                            ' list. A Sex value outside 0 to 2 matches no case, and nothing is
                            ' written to the stream.
                            Case 0
                                FrmMain.ImagesHomme.Images.Item(CInt(Utilisateurs(i + 2))).Save(ImgSelect, Imaging.ImageFormat.Png)
                            Case 1
                                FrmMain.ImagesFemme.Images.Item(CInt(Utilisateurs(i + 2))).Save(ImgSelect, Imaging.ImageFormat.Png)
                            Case 2
                                FrmMain.ImagesAutre.Images.Item(CInt(Utilisateurs(i + 2))).Save(ImgSelect, Imaging.ImageFormat.Png)
                        End Select

                        imgBody = XImage.FromStream(ImgSelect)
                    End Using
                    ' The photo is 70 by 70 in the card's top-left corner. Name and service sit to
                    ' its right in boxes 210 wide (x + 70 to x + 280), 30 high each.
                    L_Gfx.DrawImage(imgBody, X, Y, 70, 70)

                    ' The name comes from the person's first field. It is drawn in bold 14,
                    ' centred in the 210-wide box right of the photo.
                    L_Gfx.DrawString(CropString(Utilisateurs(i), New XFont(FontName, L_FontSize, XFontStyleEx.Bold), 280, L_Gfx), New XFont(FontName, L_FontSize, XFontStyleEx.Bold), XBrushes.Black, New XRect(X + 70, Y, 210, 30), XStringFormats.Center)
                    ' The service comes from the fourth field and is drawn in size 10, one line
                    ' below the name.
                    L_Gfx.DrawString(CropString(Utilisateurs(i + 3), New XFont(FontName, L_FontSize - 4, XFontStyleEx.Regular), 280, L_Gfx), New XFont(FontName, L_FontSize - 4, XFontStyleEx.Regular), XBrushes.Black, New XRect(X + 70, Y + 30, 210, 30), XStringFormats.Center)


                    ' With barcodes on, the lower part of the card holds the barcode, 260 by 70
                    ' and 10 in from the card edge. If MakeBarCodeImg returns Nothing, that area
                    ' stays empty. With barcodes off, the company name is shown there instead.
                    If Params.ActiveBarcode Then
                        ' The Barcode field is passed as text, and MakeBarCodeImg produces the
                        ' picture.
                        Dim CodeBar As System.Drawing.Image = MakeBarCodeImg(Utilisateurs(i + 4))
                        If CodeBar IsNot Nothing Then
                            Dim imgQrCode As XImage
                            Using ImgSelect As New MemoryStream
                                ' The bitmap is written as PNG into a fresh stream, the same route
                                ' the photo takes.
                                CodeBar.Save(ImgSelect, Imaging.ImageFormat.Png)
                                ' The System.Drawing image is disposed once its PNG bytes are in
                                ' the stream. Only the XImage is used afterwards.
                                CodeBar.Dispose()
                                imgQrCode = XImage.FromStream(ImgSelect)
                            End Using
                            ' The barcode spans Y + 72 to Y + 142, ending 8 units above the card's
                            ' bottom edge.
                            L_Gfx.DrawImage(imgQrCode, X + 10, Y + 70 + 2, 260, 70)
                        End If
                    Else
                        ' The company name is centred across the full card width, from Y + 100 to
                        ' Y + 130.
                        L_Gfx.DrawString(CropString(Params.Company, New XFont(FontName, L_FontSize, XFontStyleEx.Regular), 280, L_Gfx), New XFont(FontName, L_FontSize - 4, XFontStyleEx.Regular), XBrushes.Black, New XRect(X, Y + 70 + 30, 280, 30), XStringFormats.Center)
                    End If

                    ' The credit line sits 2 units above the card's bottom edge in size 4.
                    L_Gfx.DrawString(Lang.DocMadeBy & " " & Lang.TitreSoftware & " (c) " & Now.Year, New XFont(FontName, 4, XFontStyleEx.Regular), XBrushes.Black, X + 2, Y + 150 - 2)

                    ' The row advances only after a right-hand card, when ChgColum has flipped
                    ' back to True.
                    If ChgColum Then IdxLigne += 1
                    ' After five rows, or ten cards, the following cards go to a new page starting
                    ' again at the top.
                    If IdxLigne >= MaxLigne Then
                        ' The row counter restarts for the new page.
                        IdxLigne = 0
                        ' When the number of people is an exact multiple of ten, this page is
                        ' added after the last card and stays empty.
                        Dim PageNext As PdfPage = L_Doc.AddPage()
                        PageNext.Orientation = PageOrientation.Portrait
                        ' Later cards are drawn on the new page.
                        L_Gfx = XGraphics.FromPdfPage(PageNext)
                    End If
                Next

                ' The folder is checked just before saving.
                TestDirectoryPDF(Params.Repertoire_PDF, True)
                ' The path is full and dated today, so a second run on the same day writes to the
                ' same name and replaces the earlier file.
                Dim NameF As String = Path.Combine(Params.Repertoire_PDF, "CardStaff_" & Now.Year.ToString & StrDup(2 - Len(Now.Month.ToString), "0") & Now.Month.ToString & StrDup(2 - Len(Now.Day.ToString), "0") & Now.Day.ToString & ".pdf")

                ' These are the same output options as the other builders.
                L_Doc.Options.UseFlateDecoderForJpegImages = PdfUseFlateDecoderForJpegImages.Automatic
                L_Doc.Options.FlateEncodeMode = PdfFlateEncodeMode.BestCompression
                L_Doc.Options.EnableCcittCompressionForBilevelImages = True
                L_Doc.Options.CompressContentStreams = True
                L_Doc.Options.NoCompression = False

                L_Doc.Save(NameF)

                ' The mail flow is the same as for the staff list, with the card title in the
                ' subject.
                If Params.Email <> String.Empty Then
                    FrmDialog.Texte = Lang.DoYouWantSendMail
                    FrmDialog.Type = EcDialog.Question
                    FrmDialog.ShowDialog()
                    ' Only OK continues to the mail.
                    If FrmDialog.DialogResult = Windows.Forms.DialogResult.OK Then
                        ' The question dialog is disposed before the mail form opens.
                        FrmDialog.Dispose()
                        ' Internet is read only on the path where the user agreed to send.
                        If Internet Then
                            Dim MailTo As New Collection(Of String)
                            Dim FileTo As New Collection(Of String)
                            MailTo.Clear()
                            FileTo.Clear()
                            ' The main address comes first.
                            MailTo.Add(Params.Email)
                            If Params.Autre_Email <> String.Empty Then
                                ' Commas and semicolons both separate the extra addresses.
                                Dim MailToAdd() As String = Split(Params.Autre_Email.Replace(",", ";"), ";")
                                For i As Integer = 0 To MailToAdd.Count - 1
                                    MailTo.Add(MailToAdd(i))
                                Next
                            End If
                            ' NameF is already rooted, so Path.Combine yields NameF itself and the
                            ' attachment is the file that was just saved.
                            If File.Exists(Path.Combine(Params.Repertoire_PDF, NameF)) Then
                                FileTo.Add(Path.Combine(Params.Repertoire_PDF, NameF))
                            End If
                            FrmSendMail.Auto = True
                            ' The subject uses the card title.
                            FrmSendMail.Objet = Lang.CardUser & " : TELBELIX Pointeuse"
                            ' The sender is the same fixed one as for the staff list.
                            FrmSendMail.MailFrom = "software@mailer.example"
                            FrmSendMail.MailTo = MailTo
                            FrmSendMail.PiecesTo = FileTo
                            FrmSendMail.MessageHTML = Lang.MessageHello & ",<br><br>" & Lang.MessageCorps & "<br><br>" & Lang.MessageEnd & ",<br><br>" & Params.Company
                            FrmSendMail.Message = Lang.MessageHello & "," & vbCrLf & vbCrLf & Lang.MessageCorps & vbCrLf & vbCrLf & Lang.MessageEnd & "," & vbCrLf & vbCrLf & Params.Company
                            ' The mail form is modal, so the file opens only after it closes.
                            FrmSendMail.ShowDialog()
                            ' The next use of FrmSendMail gets a fresh form.
                            FrmSendMail.Dispose()
                        Else
                            ' This message is shown when there is no connection.
                            FrmDialog.Type = EcDialog.Erreur
                            FrmDialog.Texte = Lang.NoInternet
                            FrmDialog.ShowDialog()
                            FrmDialog.Dispose()
                        End If
                    Else
                        ' The refusal path disposes the dialog as well.
                        FrmDialog.Dispose()
                    End If
                End If

                ' NameF is rooted, so this checks the file that was just saved.
                If File.Exists(Path.Combine(Params.Repertoire_PDF, NameF)) Then
                    ' Exceptions here go to the Catch dialog.
                    Process.Start(Path.Combine(Params.Repertoire_PDF, NameF))
                End If
            End Using

        Catch ex As Exception
            ' The message text is shown as it is, and nothing is logged.
            FrmDialog.Texte = ex.Message
            FrmDialog.Type = EcDialog.Erreur
            FrmDialog.ShowDialog()
            FrmDialog.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Computes the size that fits image inside size. An image already within both limits keeps its
    ''' pixel size, so nothing is ever enlarged. Without preserveAspectRatio, a larger image is
    ''' stretched to exactly size.
    ''' </summary>
    Private Function ResizeXImage(image As XImage, size As Size, Optional preserveAspectRatio As Boolean = True) As Size
        Dim newWidth As Integer
        Dim newHeight As Integer
        ' Scaling starts when either side exceeds its limit. An image 120 by 80 against 100 by 100
        ' is scaled because of its width alone.
        If image.PixelHeight > size.Height OrElse image.PixelWidth > size.Width Then
            If preserveAspectRatio Then
                ' Pixel sizes are used, not the image's point size.
                Dim originalWidth As Double = image.PixelWidth
                Dim originalHeight As Double = image.PixelHeight
                ' Single division: 100 / 400 gives 0.25.
                Dim percentWidth As Single = size.Width / CSng(originalWidth)
                Dim percentHeight As Single = size.Height / CSng(originalHeight)
                ' The smaller factor makes both sides fit. Fitting 400 by 200 into 100 by 100
                ' gives factors 0.25 and 0.5, so 0.25 is used and the result is 100 by 50.
                Dim percent As Single = If(percentHeight < percentWidth, percentHeight, percentWidth)
                ' CInt rounds to the nearest integer, halves to even. Fitting 300 by 200 into 100
                ' by 100 uses a factor of about 0.333, which gives 100 by 67.
                newWidth = CInt(originalWidth * percent)
                newHeight = CInt(originalHeight * percent)
            Else
                ' The aspect ratio is not kept, so a 400 by 200 image becomes exactly size.
                newWidth = size.Width
                newHeight = size.Height
            End If
        Else
            ' An image within both limits keeps its pixel size.
            newWidth = image.PixelWidth
            newHeight = image.PixelHeight
        End If
        ' Only a Size is returned, and the image itself is left unchanged.
        Return New Size(newWidth, newHeight)
    End Function

End Module
End Namespace
