' Draws two twelve-house chart layouts onto a GDI+ Graphics. South_chart draws a square grid whose
' twelve border cells carry fixed sign labels. North_chart draws a diamond-in-square layout whose
' houses are fixed while the sign numbers rotate from the ascendant. Both read entries 1 to 12 of
' a list of chartSummary records and turn each into text through a small private formatter. Each
' entry is placed at a position computed as a fraction of the width and height, and colours come
' from four gradient brushes built from the native object's Colorsetting. The addhouse helpers
' append text to a two-column array, where column 0 holds a house's accumulated text and column 1
' is a toggle that decides whether the next item follows a space or a line break.
Imports System.Drawing.Drawing2D

Public Class draw
    ''' <summary>
    ''' Groups items two per line for the eight indices in the first test. From an unset toggle, the
    ''' first item gets no separator and sets 1, the next gets a space and sets 2, and the next gets
    ''' a line break and sets 1 again. Indices 3, 5, 9 and 11 get one item per line, with the break
    ''' after it and the toggle untouched. Any other i leaves the array unchanged.
    ''' </summary>
    Public Function addhouse_n(ByVal houses As System.Array, ByVal i As Integer, ByVal content As String)
        If i = 1 Or i = 4 Or i = 7 Or i = 10 Or i = 2 Or i = 12 Or i = 6 Or i = 8 Then
            Dim form As String = ""
            If houses(i, 1) = 1 Then form = " "
            If houses(i, 1) = 2 Then form = vbCrLf
            houses(i, 0) = houses(i, 0) + form + content
            ' Any toggle other than 1, including an unset one, flips to 1, which is what makes the
            ' first append separator-free.
            If houses(i, 1) = 1 Then
                houses(i, 1) = 2
            Else
                houses(i, 1) = 1
            End If
        End If
        If i = 3 Or i = 5 Or i = 9 Or i = 11 Then
            houses(i, 0) = houses(i, 0) + content + vbCrLf
        End If
    End Function
    ''' <summary>
    ''' Applies the same two-per-line grouping to every index, but advances the toggle before
    ''' appending. Tracing A, B, C, D from an unset toggle gives "A", then "A B", then "A B" newline
    ''' "C", then "A B" newline "C D".
    ''' </summary>
    Public Function addhouse_s(ByVal houses As System.Array, ByVal i As Integer, ByVal content As String)
        Dim form As String = ""
        If houses(i, 1) = 1 Then
            form = " "
            houses(i, 1) = 2
        ElseIf houses(i, 1) = 2 Then
            form = vbCrLf
            houses(i, 1) = 1
        End If

        ' This runs after the branch above, so a toggle of 1 or 2 never reaches it. Only a value
        ' equal to Nothing, which under VB comparison includes 0, is started at 1 here.
        If houses(i, 1) = Nothing Then houses(i, 1) = 1
        houses(i, 0) = houses(i, 0) + form + content
    End Function
    ''' <summary>
    ''' Lays out a 4x4 grid: the twelve border cells are coloured and labelled, and the middle 2x2
    ''' block keeps the WhiteSmoke background. ChartSummeryList must hold at least 13 chartSummary
    ''' items. Item k (1 to 12) goes into the k-th label cell, running clockwise from the Ar cell,
    ''' which is second from the left on the top row.
    ''' </summary>
    Public Sub South_chart(ByRef gr As Graphics, ByVal width As Short, ByVal height As Short, ByVal Chart As native, ByVal Ascendant As Short, ByVal isBig As Boolean, ByVal showDegree As Boolean, ByVal ChartSummeryList As ArrayList)
        gr.FillRectangle(Brushes.WhiteSmoke, 0, 0, width - 1, height - 1)

        ' w and the w-based values follow the width, while h and the
        ' h-based values follow the height. For 400 x 320: w3=100, w2=200, w1=300, h3=80, h2=160,
        ' h1=240.
        Dim w As Short = width
        Dim h As Short = height

        ' Dividing with / yields a Double, and assigning it to Integer rounds to nearest with ties
        ' to even. For a height of 322, h1 = 242 (from 241.5) and h3 = 80 (from 80.5), so odd
        ' sizes can make neighbouring rows differ by a pixel.
        Dim h1 As Integer = (h * 3 / 4)
        Dim h2 As Integer = h / 2
        Dim h3 As Integer = h / 4

        Dim w1 As Integer = (w * 3 / 4)
        Dim w2 As Integer = w / 2
        Dim w3 As Integer = w / 4


        Dim w_, h_ As Integer

        ' w_ and h_ are an eighth of the size, which is half a cell. w_ is therefore the x centre
        ' of the first column, and width/2 minus or plus w_ are the centres of the middle two. A
        ' 400 x 320 chart gives 50 and 40.
        w_ = (w / 8)
        h_ = (h / 8)
        Dim font As Integer = 8
        Dim f8 As Font = New Font("Tahoma", font)
        Dim format As New StringFormat
        format.Alignment = StringAlignment.Center
        format.LineAlignment = StringAlignment.Center

        Dim f As Font = New Font("Tahoma", 7)


        '画图并填充颜色
        Dim rec As Rectangle = New Rectangle(1, 1, w2, h2)

        ' Each brush spans only the top-left quarter (rec), and a LinearGradientBrush tiles
        ' outside its rectangle by default. The vertical gradient therefore repeats every h2
        ' pixels, so rows one and three show its upper half and rows two and four its lower half.
        Dim Dbrush As LinearGradientBrush = New LinearGradientBrush( _
            rec, Chart.Colorsetting.Dcolor2, Chart.Colorsetting.Dcolor1, LinearGradientMode.Vertical)
        Dim Mbrush As LinearGradientBrush = New LinearGradientBrush( _
            rec, Chart.Colorsetting.Mcolor2, Chart.Colorsetting.Mcolor1, LinearGradientMode.Vertical)
        Dim Kbrush As LinearGradientBrush = New LinearGradientBrush( _
            rec, Chart.Colorsetting.Kcolor2, Chart.Colorsetting.Kcolor1, LinearGradientMode.Vertical)
        Dim Abrush As LinearGradientBrush = New LinearGradientBrush( _
            rec, Chart.Colorsetting.Acolor2, Chart.Colorsetting.Acolor1, LinearGradientMode.Vertical)

        Dim Fmode As FillMode = Drawing.Drawing2D.FillMode.Winding

        ' Each brush colours three of the twelve border cells, and the inner block is never
        ' filled. The top-row second cell uses w1 - w2 as its width, which equals w3 up to
        ' rounding.
        gr.FillRectangle(Mbrush, 1, 1, w3, h3)
        gr.FillRectangle(Abrush, 1, h2, w3, h3)
        gr.FillRectangle(Kbrush, 1, h3, w3, h3)
        gr.FillRectangle(Dbrush, w3, 1, w1 - w2, h3)
        gr.FillRectangle(Abrush, w2, 1, w3, h3)
        gr.FillRectangle(Kbrush, w1, 1, w3, h3)
        gr.FillRectangle(Dbrush, w1, h2, w3, h3)
        gr.FillRectangle(Mbrush, w1, h3, w3, h3)
        gr.FillRectangle(Abrush, w1, h1, w3, h3)
        gr.FillRectangle(Kbrush, w2, h1, w3, h3)
        gr.FillRectangle(Mbrush, w3, h1, w3, h3)
        gr.FillRectangle(Dbrush, 1, h1, w3, h3)

        '画文字

        gr.DrawString(drawSouthChart(ChartSummeryList.Item(13 - 1)), f8, Brushes.Black, w_, h_, format)
        gr.DrawString(drawSouthChart(ChartSummeryList.Item(2 - 1)), f8, Brushes.Black, width / 2 - w_, h_, format)
        gr.DrawString(drawSouthChart(ChartSummeryList.Item(3 - 1)), f8, Brushes.Black, width / 2 + w_, h_, format)
        gr.DrawString(drawSouthChart(ChartSummeryList.Item(4 - 1)), f8, Brushes.Black, width - w_, h_, format)

        gr.DrawString(drawSouthChart(ChartSummeryList.Item(10 - 1)), f8, Brushes.Black, w_, height - h_, format)
        gr.DrawString(drawSouthChart(ChartSummeryList.Item(9 - 1)), f8, Brushes.Black, width / 2 - w_, height - h_, format)
        gr.DrawString(drawSouthChart(ChartSummeryList.Item(7 - 1)), f8, Brushes.Black, width - w_, height - h_, format)
        gr.DrawString(drawSouthChart(ChartSummeryList.Item(8 - 1)), f8, Brushes.Black, width / 2 + w_, height - h_, format)

        gr.DrawString(drawSouthChart(ChartSummeryList.Item(11 - 1)), f8, Brushes.Black, w_, height / 2 + h_, format)
        gr.DrawString(drawSouthChart(ChartSummeryList.Item(12 - 1)), f8, Brushes.Black, w_, height / 2 - h_, format)
        gr.DrawString(drawSouthChart(ChartSummeryList.Item(6 - 1)), f8, Brushes.Black, width - w_, height / 2 + h_, format)
        gr.DrawString(drawSouthChart(ChartSummeryList.Item(5 - 1)), f8, Brushes.Black, width - w_, height / 2 - h_, format)


        ' Lines are stroked after the fills so they stay visible. The h2 and w2 lines stop at the
        ' border columns and rows, which leaves the centre 2x2 block undivided.
        gr.DrawRectangle(Pens.Black, 1, 1, width - 2, height - 2)
        gr.DrawLine(Pens.Black, 1, h1, w, h1)
        gr.DrawLine(Pens.Black, 1, h2, w3, h2)
        gr.DrawLine(Pens.Black, w1, h2, w, h2)
        gr.DrawLine(Pens.Black, 1, h3, w, h3)
        gr.DrawLine(Pens.Black, w1, 1, w1, h)
        gr.DrawLine(Pens.Black, w3, 1, w3, h)
        gr.DrawLine(Pens.Black, w2, 1, w2, h3)
        gr.DrawLine(Pens.Black, w2, h1, w2, h)

        ' The tick is width/13 by height/13, so 400 x 320 gives 31 x 25 after rounding.
        Dim tickW As Integer = width / 13
        Dim tickH As Integer = height / 13

        ' The tick is a short diagonal across the bottom-left corner of the ascendant's sign cell,
        ' the same corner the labels below anchor to. Ascendant 1 marks the Ar cell, and a value
        ' outside 1 to 12 draws no tick.
        If Ascendant = 1 Then gr.DrawLine(Pens.Black, w3 + tickW, h3, w3, h3 - tickH)
        If Ascendant = 2 Then gr.DrawLine(Pens.Black, w2 + tickW, h3, w2, h3 - tickH)
        If Ascendant = 3 Then gr.DrawLine(Pens.Black, w1 + tickW, h3, w1, h3 - tickH)
        If Ascendant = 4 Then gr.DrawLine(Pens.Black, w1 + tickW, h2, w1, h2 - tickH)
        If Ascendant = 5 Then gr.DrawLine(Pens.Black, w1 + tickW, h1, w1, h1 - tickH)
        If Ascendant = 6 Then gr.DrawLine(Pens.Black, w1 + tickW, h, w1, h - tickH)
        If Ascendant = 7 Then gr.DrawLine(Pens.Black, w2 + tickW, h, w2, h - tickH)
        If Ascendant = 8 Then gr.DrawLine(Pens.Black, w3 + tickW, h, w3, h - tickH)
        If Ascendant = 9 Then gr.DrawLine(Pens.Black, 1 + tickW, h, 1, h - tickH)
        If Ascendant = 10 Then gr.DrawLine(Pens.Black, 1 + tickW, h1, 1, h1 - tickH)
        If Ascendant = 11 Then gr.DrawLine(Pens.Black, 1 + tickW, h2, 1, h2 - tickH)
        If Ascendant = 12 Then gr.DrawLine(Pens.Black, 1 + tickW, h3, 1, h3 - tickH)

        ' With Near/Far alignment, each label's bottom-left sits at the given point, so the label
        ' lands in the lower-left of the cell whose corner that point is. For example, Ar at (w3,
        ' h3) falls in the top row's second cell.
        Dim formatL As New StringFormat
        formatL.Alignment = StringAlignment.Near
        formatL.LineAlignment = StringAlignment.Far
        gr.DrawString("Ar", f, Brushes.Black, w3, h3, formatL)
        gr.DrawString("Ta", f, Brushes.Black, w2, h3, formatL)
        gr.DrawString("Ge", f, Brushes.Black, w1, h3, formatL)
        gr.DrawString("Cn", f, Brushes.Black, w1, h2, formatL)
        gr.DrawString("Le", f, Brushes.Black, w1, h1, formatL)
        gr.DrawString("Vi", f, Brushes.Black, w1, h, formatL)
        gr.DrawString("Li", f, Brushes.Black, w2, h, formatL)
        gr.DrawString("Sc", f, Brushes.Black, w3, h, formatL)
        gr.DrawString("Sg", f, Brushes.Black, 0, h, formatL)
        gr.DrawString("Cp", f, Brushes.Black, 0, h1, formatL)
        gr.DrawString("Aq", f, Brushes.Black, 0, h2, formatL)
        gr.DrawString("Pi", f, Brushes.Black, 0, h3, formatL)
        f8.Dispose() : f.Dispose() : format.Dispose() : formatL.Dispose()
        Dbrush.Dispose() : Mbrush.Dispose() : Kbrush.Dispose() : Abrush.Dispose()
    End Sub
    ''' <summary>
    ''' Puts the planet text above the sign on two lines; with the centred format, both lines centre
    ''' on the cell midpoint.
    ''' </summary>
    Private Function drawSouthChart(ByVal houseData As chartSummary) As String
        Dim s As String
        s = houseData.PlanetName & vbCrLf & houseData.sign
        Return s
    End Function
    ''' <summary>
    ''' The square is split by both diagonals and by the diamond through the edge midpoints into
    ''' four central diamonds and eight corner triangles. Houses run counter-clockwise from the top
    ''' diamond: list item k (1 to 12) goes into house k. The number beside each house's inner
    ''' vertex is its sign, starting with Ascendant in house 1. The list needs at least 13
    ''' chartSummary items.
    ''' </summary>
    Public Sub North_chart(ByRef gr As Graphics, ByVal width As Short, ByVal height As Short, ByVal Chart As native, ByVal Ascendant As Short, ByVal isBig As Boolean, ByVal showDegree As Boolean, ByVal ChartSummeryList As ArrayList)
        ' w and h are the last pixel coordinates, used for far edges, while w1 and h1 halve the
        ' full size. A 400-wide chart gives w = 399 and w1 = 200.
        Dim w As Integer = width - 1
        Dim h As Integer = height - 1

        'h 高度，w宽度
        Dim wi As Integer = 1

        ' w1 is half the width (the x midpoint) and h1 is half the
        ' height (the y midpoint).
        Dim w1 As Integer = width / 2
        Dim h1 As Integer = height / 2
        ' Both gradient rectangles take their y position and height from w1, so the gradients
        ' follow the width even on a non-square chart. rec2 starts half a period below rec1, so
        ' after tiling the M and A gradients run half a cycle out of phase with D and K.
        Dim rec1 As Rectangle = New Rectangle(w1, w1, w1, w1)
        Dim rec2 As Rectangle = New Rectangle(w1 * 3 / 2, w1 * 3 / 2, w1, w1)

        Dim Dbrush As LinearGradientBrush = New LinearGradientBrush( _
         rec1, Chart.Colorsetting.Dcolor2, Chart.Colorsetting.Dcolor1, LinearGradientMode.Vertical)
        Dim Mbrush As LinearGradientBrush = New LinearGradientBrush( _
           rec2, Chart.Colorsetting.Mcolor2, Chart.Colorsetting.Mcolor1, LinearGradientMode.Vertical)
        Dim Kbrush As LinearGradientBrush = New LinearGradientBrush( _
            rec1, Chart.Colorsetting.Kcolor2, Chart.Colorsetting.Kcolor1, LinearGradientMode.Vertical)
        Dim Abrush As LinearGradientBrush = New LinearGradientBrush( _
           rec2, Chart.Colorsetting.Acolor2, Chart.Colorsetting.Acolor1, LinearGradientMode.Vertical)

        ' p1, p6 and p10 are the top corners and top middle; p4, p8 and p11 are the left, centre
        ' and right midpoints; p16, p14 and p3 are the bottom corners and bottom middle. p5, p9,
        ' p2 and p15 are the quarter points where the diagonals cross the inner diamond.
        Dim p1 As PointF = New PointF(wi, wi)
        Dim p4 As PointF = New PointF(wi, h1)
        Dim p5 As PointF = New PointF(w1 / 2, h1 / 2)

        Dim p6 As PointF = New PointF(w1, wi)
        Dim p8 As PointF = New PointF(w1, h1)
        Dim p9 As PointF = New PointF(w * 3 / 4, h1 / 2)

        Dim p10 As PointF = New PointF(w - 1, wi)
        Dim p11 As PointF = New PointF(w, h1)

        Dim p2 As PointF = New PointF(w * 3 / 4, h * 3 / 4)
        Dim p3 As PointF = New PointF(w, h)
        Dim p14 As PointF = New PointF(w1, h)
        Dim p15 As PointF = New PointF(w1 / 2, h * 3 / 4)
        Dim p16 As PointF = New PointF(wi, h)

        ' points3, points12, points9 and points6 are the top, left, bottom and right diamonds
        ' (houses 1, 4, 7 and 10). Each corner is split into two triangles; for example, points1
        ' (top edge) and points2 (left edge) are houses 2 and 3.
        Dim points1() As PointF = {p1, p6, p5}
        Dim points2() As PointF = {p1, p4, p5}
        Dim points3() As PointF = {p5, p6, p9, p8}
        Dim points4() As PointF = {p6, p9, p10}
        Dim points5() As PointF = {p9, p10, p11}
        Dim points6() As PointF = New PointF() {p8, p9, p11, p2}
        Dim points7() As PointF = New PointF() {p2, p11, p3}
        Dim points8() As PointF = New PointF() {p2, p3, p14}
        Dim points9() As PointF = New PointF() {p8, p2, p14, p15}
        Dim points10() As PointF = New PointF() {p16, p15, p14}
        Dim points11() As PointF = New PointF() {p4, p15, p16}
        Dim points12() As PointF = New PointF() {p5, p8, p15, p4}


        '设置多边形的填充模式，是替代模式(Alternate)还是缠绕模式(Winding)
        Dim Fmode As FillMode = Drawing.Drawing2D.FillMode.Winding

        '合理布置Brush（Mbrush,Abrush,Dbrush,Kbrush）的顺序,以确保中心的交接地方严丝无缝。我一般这样排顺序：
        '(1).把中央对角线（两条），画到了最后；
        '(2).中央的筹措位置，顺序无所谓（左上右下，右上左下都可以）
        '(3).八角的每个角的交接位置，一定要严密，让前面的所画的位置，往后面的所画的位置里放置一点。
        '    简单的说就是：左上拜访完后，放置位置是左下和右上，放置量放置一倍长度到左下，放置一倍长度到右上。
        '(4)所有会被放置的位置，一定要在后边画。

        gr.FillPolygon(Mbrush, points4, Fmode)
        gr.FillPolygon(Kbrush, points5, Fmode)
        gr.FillPolygon(Abrush, points6, Fmode)
        gr.FillPolygon(Dbrush, points7, Fmode)
        gr.FillPolygon(Mbrush, points8, Fmode)
        gr.FillPolygon(Kbrush, points9, Fmode)
        gr.FillPolygon(Abrush, points10, Fmode)
        gr.FillPolygon(Dbrush, points11, Fmode)
        gr.FillPolygon(Mbrush, points12, Fmode)
        gr.FillPolygon(Kbrush, points2, Fmode)
        gr.FillPolygon(Abrush, points1, Fmode)
        gr.FillPolygon(Dbrush, points3, Fmode)

        gr.DrawRectangle(Pens.Black, 0, 0, width - 1, height - 1)

        '画斜对角线
        gr.DrawLine(Pens.Black, 0, 0, width - 1, height - 1)
        gr.DrawLine(Pens.Black, width - 1, 0, 0, height - 1)
        ' Together with the two diagonals, these four lines trace the inner diamond and bound all
        ' twelve regions.
        gr.DrawLine(Pens.Black, width - 1, h1, w1, height - 1)

        gr.DrawLine(Pens.Black, w1, 0, width - 1, h1)
        gr.DrawLine(Pens.Black, 0, h1, w1, height - 1)
        gr.DrawLine(Pens.Black, w1, 0, 0, h1)
        '填文字

        Dim format As New StringFormat
        format.Alignment = StringAlignment.Center
        format.LineAlignment = StringAlignment.Center

        Dim formatR As New StringFormat
        formatR.Alignment = StringAlignment.Far
        formatR.LineAlignment = StringAlignment.Center

        Dim formatL As New StringFormat
        formatL.Alignment = StringAlignment.Near
        formatL.LineAlignment = StringAlignment.Center

        Dim font As Integer = 8
        Dim f8 As Font = New Font("Tahoma", font)
        Dim fb As Font = New Font("Tahoma", font, FontStyle.Bold)

        Dim ascen As Short = Ascendant
        ' House 1's planet text is centred halfway down the top diamond, at (w1, h1/2).
        gr.DrawString(drawNorthChart(ChartSummeryList.Item(2 - 1)), f8, Brushes.Black, w1, h1 / 2, format)
        ' h1/5 places corner-house text one tenth of the height from the top or bottom edge.
        gr.DrawString(drawNorthChart(ChartSummeryList.Item(3 - 1)), f8, Brushes.Black, w1 / 2, h1 / 5, format)
        ' Left-aligned text starts a small inset from the left edge: w1/42 is 5 px for a 420-wide
        ' chart. The right-side houses mirror this with Far alignment.
        gr.DrawString(drawNorthChart(ChartSummeryList.Item(4 - 1)), f8, Brushes.Black, w1 / 42, h / 4, formatL)
        ' The left, bottom and right diamonds likewise take their centres: (w1/2, h1), (w1, 3h/4)
        ' and (3w/4, h1).
        gr.DrawString(drawNorthChart(ChartSummeryList.Item(5 - 1)), f8, Brushes.Black, w1 / 2, h1, format)
        gr.DrawString(drawNorthChart(ChartSummeryList.Item(6 - 1)), f8, Brushes.Black, w1 / 42, h * 3 / 4, formatL)
        gr.DrawString(drawNorthChart(ChartSummeryList.Item(7 - 1)), f8, Brushes.Black, w1 / 2, h - h1 / 5, format)
        gr.DrawString(drawNorthChart(ChartSummeryList.Item(8 - 1)), f8, Brushes.Black, w1, h * 3 / 4, format)

        gr.DrawString(drawNorthChart(ChartSummeryList.Item(9 - 1)), f8, Brushes.Black, w - w1 / 2, h - h1 / 5, format)
        gr.DrawString(drawNorthChart(ChartSummeryList.Item(10 - 1)), f8, Brushes.Black, w - w1 / 42, h * 3 / 4, formatR)
        gr.DrawString(drawNorthChart(ChartSummeryList.Item(11 - 1)), f8, Brushes.Black, w * 3 / 4, h1, format)
        gr.DrawString(drawNorthChart(ChartSummeryList.Item(12 - 1)), f8, Brushes.Black, w - w1 / 42, h / 4, formatR)
        gr.DrawString(drawNorthChart(ChartSummeryList.Item(13 - 1)), f8, Brushes.Black, w - w1 / 2, h1 / 5, format)

        ' shiftL is a fixed 11-pixel offset of each sign number from its house's inner vertex, and
        ' it does not scale with the chart size.
        Dim shiftL As Integer = 11

        Dim t As Tools = New Tools
        ' House 1 shows Ascendant as a plain number just above the centre. The other houses pass
        ' ascen + 1 to ascen + 11 to Tools.setsign with no wrap-around applied here, so the
        ' argument reaches 23 when Ascendant is 12.
        gr.DrawString(ascen.ToString, fb, Brushes.Black, w1, h1 - shiftL, format)
        ' Houses 2 and 3 share vertex p5: the number sits shiftL above it for the top triangle and
        ' shiftL to its left for the side triangle. The same pairing repeats at p15, p2 and p9.
        gr.DrawString(t.setsign(ascen + 1).ToString, fb, Brushes.Black, w1 / 2, h1 / 2 - shiftL, format)
        gr.DrawString(t.setsign(ascen + 2).ToString, fb, Brushes.Black, w1 / 2 - shiftL, h1 / 2, format)
        ' The diamond houses 4, 7 and 10 sit shiftL to the left of, below and to the right of the
        ' centre p8, matching house 1 above it.
        gr.DrawString(t.setsign(ascen + 3).ToString, fb, Brushes.Black, w1 - shiftL, h1, format)
        gr.DrawString(t.setsign(ascen + 4).ToString, fb, Brushes.Black, w1 / 2 - shiftL, h - h1 / 2, format)
        gr.DrawString(t.setsign(ascen + 5).ToString, fb, Brushes.Black, w1 / 2, h - h1 / 2 + shiftL, format)
        gr.DrawString(t.setsign(ascen + 6).ToString, fb, Brushes.Black, w1, h1 + shiftL, format)
        gr.DrawString(t.setsign(ascen + 7).ToString, fb, Brushes.Black, w - w1 / 2, h * 3 / 4 + shiftL, format)
        gr.DrawString(t.setsign(ascen + 8).ToString, fb, Brushes.Black, w - w1 / 2 + shiftL, h * 3 / 4, format)
        gr.DrawString(t.setsign(ascen + 9).ToString, fb, Brushes.Black, w1 + shiftL, h1, format)
        gr.DrawString(t.setsign(ascen + 10).ToString, fb, Brushes.Black, w - w1 / 2 + shiftL, h1 / 2, format)
        gr.DrawString(t.setsign(ascen + 11).ToString, fb, Brushes.Black, w - w1 / 2, h1 / 2 - shiftL, format)
        f8.Dispose() : fb.Dispose() : format.Dispose() : formatR.Dispose() : formatL.Dispose()
        Dbrush.Dispose() : Mbrush.Dispose() : Kbrush.Dispose() : Abrush.Dispose()
    End Sub
    ''' <summary>
    ''' Holds one house's entry in ChartSummeryList: drawSouthChart shows PlanetName and sign, while
    ''' drawNorthChart shows only PlanetName, and neither reads degree.
    ''' </summary>
    Public Structure chartSummary
        Dim PlanetName As String
        Dim degree As String
        Dim sign As String
    End Structure
    ''' <summary>
    ''' Returns only the planet text, because North_chart draws each house's sign number separately
    ''' near its inner vertex.
    ''' </summary>
    Private Function drawNorthChart(ByVal houseData As chartSummary) As String
        Return houseData.PlanetName
    End Function
End Class
