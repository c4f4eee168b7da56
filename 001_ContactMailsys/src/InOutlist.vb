' Prints or previews a monthly entry/exit sheet. Print_Sub checks the year-month typed in txtym,
' then hands the PrintDocument to a preview or print dialog. Each PrintPage call draws the grid
' through Hdr_Print and fills up to five card columns from a reader that SQLinoutrecordAccess
' opens on the first page. The reader, the current and column card numbers, the column counter and
' the page count are kept in fields, so each page resumes where the previous one stopped. The
' print and preview buttons set the page count to zero, which makes the first page run the query
' again.
Imports System.Data.SqlServerCe

Public Class InOutlist
    ''' <summary>
    ''' 入退室Read用
    ''' </summary>
    ''' <remarks></remarks>
    Dim SQLinoutrecordAccess As New SQLinoutrecord

    ''' <summary>
    ''' Reader kept open across PrintPage calls. It is opened when wPageCnt is 0 and closed once the
    ''' last row is read or no row is found.
    ''' </summary>
    Dim dtTbl As SqlCeDataReader

    ''' <summary>
    ''' 印刷区分
    ''' </summary>
    ''' <remarks></remarks>
    Dim wPrint As Boolean

    ''' <summary>
    ''' 入退室
    ''' </summary>
    ''' <remarks></remarks>
    Dim wNk As String
    ''' <summary>
    ''' wNk holds the card number of the current record, or "E" once the reader is exhausted. wOk
    ''' holds the card number of the column being drawn, so a difference between them starts the
    ''' next column.
    ''' </summary>
    Dim wOk As String

    ''' <summary>
    ''' wYokoCnt counts card columns on the page (1 to 5) and is forced to 6 at end of data.
    ''' wPageCnt is the header's page number, and zero means the next PrintPage starts a new query.
    ''' </summary>
    Dim wYokoCnt As Integer
    Dim wPageCnt As Integer


    ''' <summary>
    ''' Enter moves focus to the next control and Shift+Enter to the previous one; Ctrl+Enter is
    ''' left alone.
    ''' </summary>
    Private Sub InOutlist_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Not e.Control Then
                Me.SelectNextControl(Me.ActiveControl, Not e.Shift, True, True, True)
            End If
        End If
    End Sub


    Private Sub InOutlist_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        txtym.Text = Format(Date.Now, "yyyyMM")
    End Sub

    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.Close()

    End Sub

    Private Sub Print_Sub()

        ' Validation needs at least seven characters: a four-digit year first and a two-digit
        ' month at positions 5 and 6. All checks compare strings, so a year below "2018" or not
        ' starting with "2" is rejected, and the month must sort strictly between "00" and "13".
        If txtym.Text.Length < 7 Then
            MessageBox.Show("　　　年月が正しく入力されていません。　", "あんしんメール入退室配信ソフト")
            txtym.Focus()
            Exit Sub
        End If

        If txtym.Text.Substring(0, 4) < "2018" Then
            MessageBox.Show("　　　年が正しく入力されていません。　", "あんしんメール入退室配信ソフト")
            txtym.Focus()
            Exit Sub
        End If

        If Not txtym.Text.Substring(0, 1) = "2" Then
            MessageBox.Show("　　　年が正しく入力されていません。　", "あんしんメール入退室配信ソフト")
            txtym.Focus()
            Exit Sub
        End If

        If txtym.Text.Substring(5, 2) > "00" And "13" > txtym.Text.Substring(5, 2) Then
        Else
            MessageBox.Show("　　　月が正しく入力されていません。　", "あんしんメール入退室配信ソフト")
            txtym.Focus()
            Exit Sub
        End If

        ' Picks the first A4 size the printer reports; if there is none, the default paper stays.
        For Each pkSize As System.Drawing.Printing.PaperSize In Me.PrintDocument.PrinterSettings.PaperSizes
            If pkSize.Kind = System.Drawing.Printing.PaperKind.A4 Then
                Me.PrintDocument.DefaultPageSettings.PaperSize = pkSize
                Exit For
            End If
        Next

        If wPrint = False Then
            PrintPreviewDialog.WindowState = FormWindowState.Maximized
            PrintPreviewDialog.Document = PrintDocument
            ' The preview's controller stays on the document under Mono; 印刷 gets the document's own back.
            Dim wController As System.Drawing.Printing.PrintController = PrintDocument.PrintController
            PrintPreviewDialog.ShowDialog()
            PrintDocument.PrintController = wController
        Else
            If PrintDialog.ShowDialog = DialogResult.OK Then
                PrintDocument.Print()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns the first character of the localized weekday name, with weeks counted from Sunday.
    ''' </summary>
    Private Function Youbi_Get(ByVal wDt As Date) As String
        Dim WWyobi As String
        WWyobi = WeekdayName(Weekday(wDt, vbSunday), False, FirstDayOfWeek.Sunday)
        Return WWyobi.Substring(0, 1)
    End Function

    ''' <summary>
    ''' Draws the frame shared by every page: the creation date and page number at the right, the
    ''' month title, five in/out heading pairs 65 units apart, and one 30-unit row per day of the
    ''' month starting at y 138.
    ''' </summary>
    Private Sub Hdr_Print(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal wPageCnt As Integer)
        Dim sf As New StringFormat
        sf.Alignment = StringAlignment.Far

        Dim tFont33 As New Font("ＭＳ 明朝", 16, FontStyle.Regular)
        Dim Font10 As New Font("ＭＳ 明朝", 11, FontStyle.Regular)
        Dim Font10Height As Single
        Font10Height = 30
        Dim wStartDay As Date
        Dim wStartDd As Integer

        Dim XLine As Single


        Dim TateLine As Pen
        Dim YokoLine As Pen
        Dim Tx As Single
        XLine = 0

        TateLine = New Pen(Color.Black, 1)
        YokoLine = New Pen(Color.Black, 1)

        Tx = 35

        e.Graphics.DrawString("作成日:" & Format(Date.Now, "yyyy/MM/dd"), Font10, Brushes.Black, 750, Tx, sf)
        Tx = 50
        e.Graphics.DrawString("PAGE: " & wPageCnt.ToString("##0"), Font10, Brushes.Black, 750, Tx, sf)

        Tx = 40

        Dim TitleDate As String
        TitleDate = Format(DateAdd("D", 0, txtym.Text & "/01"), "yyyy年MM月")
        e.Graphics.DrawString(TitleDate & " 入退室リスト", tFont33, Brushes.Black, 250, Tx)

        Tx = 108
        XLine = 110

        For i = 0 To 4
            e.Graphics.DrawString("入 室", Font10, Brushes.Black, XLine, Tx)
            XLine = XLine + 65
            e.Graphics.DrawString("退 室", Font10, Brushes.Black, XLine, Tx)
            XLine = XLine + 65

        Next
        e.Graphics.DrawString("日", Font10, Brushes.Black, 53, Tx)
        e.Graphics.DrawString("曜", Font10, Brushes.Black, 78, Tx)

        wStartDay = DateAdd("M", 0, txtym.Text & "/01")
        Dim wFirstDay As Date
        wFirstDay = wStartDay.AddDays(-(wStartDay.Day - 1))

        Dim w2Month As Date

        w2Month = wFirstDay.AddMonths(1)

        ' wStartDd is the month's last day minus one and serves as the last zero-based row index.
        ' For a 30-day month it is 29, so rows run 0 to 29 and the bottom line lands at 30*29+160
        ' = 1030.
        wStartDd = CInt(Val(Format(w2Month.AddDays(-1), "yyyyMMdd)").ToString.Substring(6, 2)) - 1)

        Tx = 138
        For i = 0 To wStartDd
            e.Graphics.DrawString((i + 1).ToString, Font10, Brushes.Black, 73, Tx, sf)

            e.Graphics.DrawString(Youbi_Get(DateAdd("D", i, wStartDay)), Font10, Brushes.Black, 78, Tx)
            Tx = Tx + Font10Height
        Next

        Tx = 30 * wStartDd + 160

        TateLine.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        e.Graphics.DrawLine(TateLine, 50, 70, 750, 70)
        e.Graphics.DrawLine(TateLine, 50, 70, 50, Tx)
        e.Graphics.DrawLine(TateLine, 750, 70, 750, Tx)

        e.Graphics.DrawLine(TateLine, 50, Tx, 750, Tx)

        ' Solid verticals at 100, 230, 360, 490 and 620 divide the five 130-wide card columns. The
        ' dotted ones below separate day from weekday, and each column's entry half from its exit
        ' half.
        e.Graphics.DrawLine(TateLine, 100, 70, 100, Tx)
        e.Graphics.DrawLine(TateLine, 230, 70, 230, Tx)
        e.Graphics.DrawLine(TateLine, 360, 70, 360, Tx)
        e.Graphics.DrawLine(TateLine, 490, 70, 490, Tx)
        e.Graphics.DrawLine(TateLine, 620, 70, 620, Tx)

        YokoLine.DashStyle = Drawing2D.DashStyle.Dot

        e.Graphics.DrawLine(YokoLine, 75, 100, 75, Tx)
        e.Graphics.DrawLine(YokoLine, 165, 100, 165, Tx)
        e.Graphics.DrawLine(YokoLine, 295, 100, 295, Tx)
        e.Graphics.DrawLine(YokoLine, 425, 100, 425, Tx)
        e.Graphics.DrawLine(YokoLine, 555, 100, 555, Tx)
        e.Graphics.DrawLine(YokoLine, 685, 100, 685, Tx)

        ' A dotted diagonal marks the corner cell, and the lines at 100 and 130 bound the heading
        ' band. The dotted loop then draws a separator below each day except the last, which the
        ' frame closes.
        e.Graphics.DrawLine(YokoLine, 50, 70, 100, 100)
        e.Graphics.DrawLine(TateLine, 50, 100, 750, 100)
        e.Graphics.DrawLine(TateLine, 50, 130, 750, 130)

        TateLine.DashStyle = Drawing2D.DashStyle.Dot
        Dim lineCnt As Integer
        For lineCnt = 0 To wStartDd - 1
            e.Graphics.DrawLine(TateLine, 50, (lineCnt * 30) + 160, 750, (lineCnt * 30) + 160)
        Next

    End Sub

    Private Sub PrintDocument_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument.PrintPage

        Dim sf As New StringFormat
        sf.Alignment = StringAlignment.Far

        Dim tFont33 As New Font("ＭＳ 明朝", 16, FontStyle.Regular)
        Dim Font10 As New Font("ＭＳ 明朝", 11, FontStyle.Regular)
        Dim Font10Height As Single
        Font10Height = 30

        Dim xline As Integer
        Dim Tx As Single
        Dim wDayTx As Integer


        ' wPageCnt is 0 only on the first page of a run, so the query runs once and later pages
        ' reuse the open reader.
        If wPageCnt = 0 Then

            dtTbl = SQLinoutrecordAccess.InOutrecordNext_Read(txtym.Text)
            If dtTbl.Read = False Then
                dtTbl.Close()
                MessageBox.Show("　　　対象のデータが有りません。　", "あんしんメール入退室配信ソフト")
                e.HasMorePages = False
                Exit Sub
            End If
            wPageCnt = 0
            wNk = dtTbl("CardNo").ToString
            wOk = wNk
        End If

        Do Until wNk = "E"

            wPageCnt = wPageCnt + 1

            Hdr_Print(e, wPageCnt)

            xline = 110
            wYokoCnt = 1
            ' Up to five card columns per page, starting at x 110 and moving 130 each time. The
            ' name printed for a column comes from that card's first record.
            Do While wYokoCnt <= 5
                Tx = 80

                e.Graphics.DrawString(dtTbl("Name").ToString, Font10, Brushes.Black, xline, Tx)

                ' Records are drawn while the card number stays the same. Rows must therefore
                ' arrive grouped by CardNo, or a card appearing again later gets another column.
                Do While wNk = wOk
                    ' The row's y comes from the day digits of InDay at positions 6 and 7. Day 1
                    ' gives 1*30+108 = 138, the same y Hdr_Print uses for day 1.
                    wDayTx = (Val(dtTbl("InDay").ToString.Substring(6, 2)) * 30) + 108


                    ' InOutkbn "1" goes to the entry half of the column; any other value goes to
                    ' the exit half, 65 units to the right.
                    If dtTbl("InOutkbn").ToString = "1" Then
                        e.Graphics.DrawString(dtTbl("InOutroom").ToString, Font10, Brushes.Black, xline, wDayTx)
                    Else
                        ' 退室時刻
                        e.Graphics.DrawString(dtTbl("InOutroom").ToString, Font10, Brushes.Black, xline + 65, wDayTx)
                    End If

                    If dtTbl.Read Then
                        wNk = dtTbl("CardNo").ToString
                    Else
                        ' At end of data the sentinel stops the record loop and wYokoCnt 6 ends
                        ' the column loop. wPageCnt 0 makes the next run query again.
                        wNk = "E"
                        wYokoCnt = 6
                        wPageCnt = 0
                        dtTbl.Close()
                        Exit Do
                    End If
                Loop

                wYokoCnt = wYokoCnt + 1
                wOk = wNk

                xline = xline + 130
            Loop

            ' Rows remain, so another page is requested. The next call resumes with the record
            ' already read, and that card starts the page's first column.
            If Not wNk = "E" Then
                e.HasMorePages = True
                Exit Sub
            End If
        Loop

    End Sub

    Private Sub BtnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrint.Click
        Me.Cursor = Cursors.WaitCursor
        wPrint = True
        ' Setting the page count to zero makes PrintPage open a fresh reader for this run.
        wPageCnt = 0
        Call Print_Sub()
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub BtnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPreview.Click
        Me.Cursor = Cursors.WaitCursor
        wPrint = False
        ' Same reset as printing, so a preview after an earlier run starts from the first record.
        wPageCnt = 0
        Call Print_Sub()
        Me.Cursor = Cursors.Default

    End Sub

End Class
