''' <summary>
''' Affiche le contenu d'une feuille téléchargée du serveur d'archives (XML indenté).
''' </summary>
Public Class Form_info_XML

    ''' <summary>
    ''' Nothing until the property is set; AffXML tests it, its DataXMLue and that document's root
    ''' element before reading any of them.
    ''' </summary>
    Private m_XmlFdme As XMLFeuille = Nothing

    Public Property XmlFdme As XMLFeuille
        Get
            Return m_XmlFdme
        End Get
        Set(value As XMLFeuille)
            m_XmlFdme = value
            ' The setter redraws the text box on every assignment, even for the same sheet or for
            ' Nothing.
            AffXML()
        End Set
    End Property

    Private Sub AffXML()
        TextXML.Clear()
        If IsNothing(m_XmlFdme) OrElse IsNothing(m_XmlFdme.DataXMLue) OrElse IsNothing(m_XmlFdme.DataXMLue.DocumentElement) Then
            Me.Text = "Info Feuille"
            TextXML.Text = "Feuille illisible"
            Exit Sub
        End If
        Me.Text = "Info Feuille " & m_XmlFdme.LitCodeRenc()
        Dim sb As New System.Text.StringBuilder
        Dim param As New System.Xml.XmlWriterSettings
        param.Indent = True
        param.OmitXmlDeclaration = True
        Using wr As System.Xml.XmlWriter = System.Xml.XmlWriter.Create(sb, param)
            ' Only the root element is written, so nodes outside it at document level, such as a
            ' leading comment, are not shown.
            m_XmlFdme.DataXMLue.DocumentElement.WriteTo(wr)
        End Using
        TextXML.Text = sb.ToString
    End Sub

    Private Sub ButtonFerme_Click(sender As Object, e As EventArgs) Handles ButtonFerme.Click
        Me.Close()
    End Sub

End Class
