Imports System.IO

Namespace Cryptage
''' <summary>
''' The personal keys found on the USB keys present.
''' </summary>
Public Class ListeClef
    Public listeclef As New List(Of Clef)

    ''' <summary>
    ''' mode 0: only the keys of licence numLicence (signature); otherwise every key (login).
    ''' </summary>
    Public Sub InitListeFiltre(numLicence As String, mode As Integer)
        listeclef.Clear()
        Try
            Dim fs As Object = CreateObject("Scripting.FileSystemObject")
            For Each lecteur As Object In fs.Drives
                If EstClefUsb(lecteur) AndAlso Directory.Exists(lecteur.path & "/" & Clef.REP_CLEFS) Then
                    For Each fich As String In Directory.GetFiles(lecteur.path & "/" & Clef.REP_CLEFS, "*" & Clef.EXT_CLEF)
                        Dim cle As New Clef
                        If cle.Lit(fich) AndAlso (mode <> 0 OrElse cle.NumLicence = numLicence) Then
                            cle.drive = lecteur
                            cle.ClefMaterielle = Hex(lecteur.SerialNumber)
                            listeclef.Add(cle)
                        End If
                    Next
                End If
            Next
        Catch ex As Exception
            traiterreur(False, "Erreur lecture clefs USB " & ex.Message, True)
        End Try
    End Sub
End Class
End Namespace
