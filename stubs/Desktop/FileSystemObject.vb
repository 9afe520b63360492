' Stands in for COM's Scripting.FileSystemObject (Microsoft Scripting Runtime), which the program
' gets with CreateObject("Scripting.FileSystemObject"): Mono's CreateObject finds this class by its
' ProgId in the assemblies beside the program. Its drives are the folders directly under /media,
' each standing for a USB key.
Namespace Scripting
    <System.Runtime.InteropServices.ProgId("Scripting.FileSystemObject")>
    Public Class FileSystemObject
        Private Const REP_MEDIAS As String = "/media"

        Public ReadOnly Property Drives As Drive()
            Get
                If Not IO.Directory.Exists(REP_MEDIAS) Then Return New Drive() {}
                Return IO.Directory.GetDirectories(REP_MEDIAS).OrderBy(Function(rep) rep).Select(Function(rep) New Drive(rep)).ToArray()
            End Get
        End Property
    End Class

    ''' <summary>A folder under /media seen as a removable drive.</summary>
    Public Class Drive
        Private ReadOnly _Path As String

        Friend Sub New(chemin As String)
            _Path = chemin
        End Sub

        ''' <summary>The folder, with no trailing separator (callers add "/").</summary>
        Public ReadOnly Property Path As String
            Get
                Return _Path
            End Get
        End Property

        ''' <summary>1 = Removable in the Scripting Runtime's DriveTypeConst.</summary>
        Public ReadOnly Property DriveType As Integer
            Get
                Return 1
            End Get
        End Property

        Public ReadOnly Property IsReady As Boolean
            Get
                Return IO.Directory.Exists(_Path)
            End Get
        End Property

        Public ReadOnly Property VolumeName As String
            Get
                Return IO.Path.GetFileName(_Path)
            End Get
        End Property

        ''' <summary>Stable for a given folder name (the key's label).</summary>
        Public ReadOnly Property SerialNumber As Integer
            Get
                Using hachage As New System.Security.Cryptography.MD5CryptoServiceProvider
                    Return BitConverter.ToInt32(hachage.ComputeHash(System.Text.Encoding.UTF8.GetBytes(VolumeName)), 0)
                End Using
            End Get
        End Property
    End Class
End Namespace
