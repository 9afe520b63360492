' Keeps a timestamped log of actions in a rich text box and can preview or print it. AddAction
' appends numbered lines in alternating colours, with time since the form loaded. BeginPrint
' resets the position and page number, each PrintPage call lays out text from m_nFirstCharOnPage
' and draws a footer, and EndPrint closes the pass. After confirmation, the abort button only sets
' the shared flags ForceFinTelech and erreur_telech.
Imports System.Drawing.Printing


Public Class Form_VisuTelech

    ''' <summary>
    ''' Index of the next character to print; it is carried between PrintPage calls and reset in
    ''' BeginPrint.
    ''' </summary>
    Private m_nFirstCharOnPage As Integer
    Private ipage As Integer = 1
    ''' <summary>
    ''' Tick count taken at load; every logged time is measured from it.
    ''' </summary>
    Private timer0 As Long
    ''' <summary>
    ''' Number of lines logged so far; it gives both the line prefix and the colour parity.
    ''' </summary>
    Private ligne As Integer

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        Dim font1 As New Font("Microsoft Sans Serif", 10)
        Dim bl1 As New Pen(Color.Blue, 2)

        Dim h As Integer = PrintDocument1.PrinterSettings.DefaultPageSettings.PaperSize.Width
        Dim v As Integer = PrintDocument1.PrinterSettings.DefaultPageSettings.PaperSize.Height
        With PrintDocument1.DefaultPageSettings
            ' The width between the side margins places the page number; the height leaves out
            ' only the top margin and positions the footer.
            h = .PaperSize.Width - .Margins.Left - .Margins.Right
            v = .PaperSize.Height - .Margins.Top
        End With
        ' The returned index is where the next page starts, and below it decides whether another
        ' page follows.
        m_nFirstCharOnPage = Me.TextEvol.FormatRange(False, e, m_nFirstCharOnPage, Me.TextEvol.TextLength)
        e.Graphics.DrawLine(bl1, 0, v + 30, PrintDocument1.DefaultPageSettings.PaperSize.Width, v + 30)
        e.Graphics.DrawString("page: " & ipage, font1, Brushes.Blue, h + 90, v + 50)

        If m_nFirstCharOnPage < Me.TextEvol.TextLength Then
            ipage = ipage + 1
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If
        font1.Dispose()
        bl1.Dispose()

    End Sub

    Private Sub btnPrintPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintPreview.Click
        Dim oVISU As New PrintPreviewDialog
        oVISU.WindowState = FormWindowState.Maximized
        oVISU.Document = Me.PrintDocument1
        oVISU.ShowDialog()
        oVISU.Dispose()

    End Sub

    Private Sub btnPrintDocument_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrintDocument.Click
        Call PrintDocument1.Print()
    End Sub

    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        ' Each print or preview pass starts from the first character and from page 1.
        m_nFirstCharOnPage = 0
        ipage = 1
    End Sub

    Private Sub PrintDocument1_EndPrint(ByVal sender As Object, ByVal e As Printing.PrintEventArgs) Handles PrintDocument1.EndPrint
        Me.TextEvol.FormatRangeDone()
    End Sub

    Private Sub Form_VisuTelech_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        TextEvol.Text = ""
        timer0 = Environment.TickCount
    End Sub

    ''' <summary>
    ''' Splits milliseconds into minutes:seconds:milliseconds, e.g. 125042 gives 42 ms, 5 s and 2
    ''' min, so "02:05:042"; minutes wrap at 60, dropping whole hours.
    ''' </summary>
    Function format_timer(ByVal timer As Long)
        Dim s_timer As String = ""
        Dim msec As Integer = timer Mod 1000
        timer = timer \ 1000
        s_timer = Format(msec, "000")
        Dim secd As Integer = timer Mod 60
        timer = timer \ 60

        s_timer = Format(secd, "00") & ":" & s_timer
        s_timer = Format(CInt(timer Mod 60), "00") & ":" & s_timer
        Return s_timer
    End Function

    Sub AddAction(Action As String)
        Dim couleurs() As Color = {Color.Black, Color.Red}

        ' Pending window messages are handled first, so clicks such as the abort button get
        ' through between logged actions.
        My.Application.DoEvents()
        Dim timer As Long = Environment.TickCount - timer0
        TextEvol.AppendText(Format(ligne, "000") & ": ")
        ' The colour applies to text appended after this point, so even lines show black and odd
        ' lines red.
        TextEvol.SelectionColor = couleurs(ligne Mod 2)
        TextEvol.SetSelectionItalic(False)

        TextEvol.SetSelectionBold(True)
        TextEvol.AppendText(format_timer(timer) & "- ")
        TextEvol.SetSelectionBold(False)

        TextEvol.SetSelectionItalic(True)
        TextEvol.AppendText(Action)

        TextEvol.AppendText(vbLf)
        TextEvol.DeselectAll()
        ' Moving the caret to the end and scrolling keeps the newest line visible.
        TextEvol.SelectionStart = TextEvol.TextLength
        TextEvol.ScrollToCaret()
        ligne += 1
        Me.Refresh()
    End Sub

    Private Sub Button_Abandon_Telech_Click(sender As Object, e As EventArgs) Handles Button_Abandon_Telech.Click

        If (MsgBox("Confirmez-Vous l'abandon du téléchargement", MsgBoxStyle.YesNo, "Abandon Téléchargement") = MsgBoxResult.Yes) Then
            ForceFinTelech = True
            erreur_telech = True
        End If

    End Sub
End Class
