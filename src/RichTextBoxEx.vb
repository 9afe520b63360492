Imports System.Drawing.Printing

Namespace RichtextBoxExV

    ''' <summary>
    ''' RichTextBox qui sait imprimer son texte page par page et changer le gras / l'italique de la
    ''' sélection. L'impression dessine le texte directement sur e.Graphics.
    ''' </summary>
    Public Class RichTextBoxEx
        Inherits RichTextBox

        ''' <summary>
        ''' Dessine les caractères charFrom à charTo dans les marges de la page (ou les mesure
        ''' seulement) et retourne l'index du premier caractère qui n'a pas tenu.
        ''' </summary>
        Public Function FormatRange(ByVal measureOnly As Boolean, ByVal e As PrintPageEventArgs, ByVal charFrom As Integer, ByVal charTo As Integer) As Integer
            Dim texte As String = Me.Text
            If charTo > texte.Length Then charTo = texte.Length
            If charFrom >= charTo Then Return charTo

            Dim morceau As String = texte.Substring(charFrom, charTo - charFrom)
            Dim zone As Rectangle = e.MarginBounds
            Dim nbCar As Integer = 0
            Dim nbLignes As Integer = 0
            Using fmt As New StringFormat(StringFormatFlags.LineLimit)
                fmt.Trimming = StringTrimming.Word
                e.Graphics.MeasureString(morceau, Me.Font, zone.Size, fmt, nbCar, nbLignes)
                ' une page trop petite pour une seule ligne ne doit pas bloquer l'impression
                If nbCar <= 0 Then nbCar = morceau.Length
                If Not measureOnly Then
                    e.Graphics.DrawString(morceau.Substring(0, nbCar), Me.Font, Brushes.Black, zone, fmt)
                End If
            End Using
            Return charFrom + nbCar
        End Function

        ''' <summary>Fin d'impression : rien n'est gardé entre deux pages.</summary>
        Public Sub FormatRangeDone()
        End Sub

        Public Sub SetSelectionBold(ByVal bold As Boolean)
            SetSelectionStyle(FontStyle.Bold, bold)
        End Sub

        Public Sub SetSelectionItalic(ByVal italic As Boolean)
            SetSelectionStyle(FontStyle.Italic, italic)
        End Sub

        Private Sub SetSelectionStyle(ByVal style As FontStyle, ByVal actif As Boolean)
            Dim police As Font = Me.SelectionFont
            If IsNothing(police) Then police = Me.Font
            Dim nouveau As FontStyle = police.Style
            If actif Then
                nouveau = nouveau Or style
            Else
                nouveau = nouveau And Not style
            End If
            Me.SelectionFont = New Font(police, nouveau)
        End Sub

    End Class

End Namespace
