Imports System.Drawing.Printing

''' <summary>
''' Journal des anomalies et des envois : lignes numérotées et horodatées, comme Form_VisuTelech,
''' avec impression. Le texte n'est pas effacé au chargement, car les appelants le remplissent
''' parfois avant ShowDialog.
''' </summary>
Public Class Form_Anomalie

    ''' <summary>
    ''' m_nFirstCharOnPage holds the index of the next character to print. It carries over between
    ''' PrintPage calls and is reset in BeginPrint.
    ''' </summary>
    Private m_nFirstCharOnPage As Integer
    Private ipage As Integer = 1
    ''' <summary>
    ''' timer0 is taken when the form is created, so every timestamp is the time elapsed since then.
    ''' </summary>
    Private timer0 As Long = Environment.TickCount
    Private ligne As Integer

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim font1 As New Font("Microsoft Sans Serif", 10)
        ' The returned value becomes the starting character for the next page.
        m_nFirstCharOnPage = Me.TextEvol.FormatRange(False, e, m_nFirstCharOnPage, Me.TextEvol.TextLength)
        e.Graphics.DrawString("page: " & ipage, font1, Brushes.Blue, e.MarginBounds.Right - 60, e.MarginBounds.Bottom + 20)
        ' More pages are requested while characters remain unprinted.
        If m_nFirstCharOnPage < Me.TextEvol.TextLength Then
            ipage = ipage + 1
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If
    End Sub

    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles PrintDocument1.BeginPrint
        ' The reset lets a preview and a later print each start again from page 1 at the first
        ' character.
        m_nFirstCharOnPage = 0
        ipage = 1
    End Sub

    Private Sub PrintDocument1_EndPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles PrintDocument1.EndPrint
        Me.TextEvol.FormatRangeDone()
    End Sub

    Private Sub btnPrintPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintPreview.Click
        Dim oVISU As New PrintPreviewDialog
        oVISU.WindowState = FormWindowState.Maximized
        oVISU.Document = Me.PrintDocument1
        oVISU.ShowDialog()
    End Sub

    Private Sub btnPrintDocument_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrintDocument.Click
        Call PrintDocument1.Print()
    End Sub

    ''' <summary>
    ''' format_timer turns milliseconds into mm:ss:mmm. For example, 83456 gives 456 ms, 23 s and 1
    ''' min, so "01:23:456". Minutes are taken modulo 60, so they wrap after an hour.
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

        ' Pending UI events are processed before the text is appended.
        My.Application.DoEvents()
        Dim timer As Long = Environment.TickCount - timer0
        TextEvol.AppendText(Format(ligne, "000") & ": ")
        ' The colour is set after the line number is appended, so it applies to the rest of the
        ' line: black on even lines, red on odd ones.
        TextEvol.SelectionColor = couleurs(ligne Mod 2)
        TextEvol.SetSelectionItalic(False)

        TextEvol.SetSelectionBold(True)
        TextEvol.AppendText(format_timer(timer) & "- ")
        TextEvol.SetSelectionBold(False)

        TextEvol.SetSelectionItalic(True)
        TextEvol.AppendText(Action)

        TextEvol.AppendText(vbLf)
        TextEvol.DeselectAll()
        ' The caret moves to the end and scrolls there, so the newest line stays visible.
        TextEvol.SelectionStart = TextEvol.TextLength
        TextEvol.ScrollToCaret()
        ligne += 1
        Me.Refresh()
    End Sub

End Class
