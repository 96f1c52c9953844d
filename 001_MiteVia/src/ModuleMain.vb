Imports System.Xml

Module ModuleMain

    ''' <summary>
    ''' Paths are joined to file names by plain concatenation, so each folder value must end with a
    ''' path separator.
    ''' </summary>
    Public carpetaOrigen As String = ""
    Public carpetaDestino As String = ""
    Public appId As String = ""
    Public appExe As String = ""

    Sub Main()
        ' A missing or malformed setup file ends the program before the form opens.
        If LeerArchivoSetup() = False Then End
        Application.Run(Form1)
    End Sub

    Private Function LeerArchivoSetup() As Boolean
        Dim xmlReader As XmlTextReader = New XmlTextReader(Application.StartupPath & "\SetupLanletecUpdate.xml")
        xmlReader.XmlResolver = Nothing
        Using xmlReader
            Try
                xmlReader.Read()
                ' The four elements must appear in exactly this order. Each Read after ReadString
                ' moves past the closing tag.
                xmlReader.ReadStartElement("configuracion")
                xmlReader.ReadStartElement("carpetaorigen")
                carpetaOrigen = xmlReader.ReadString()
                xmlReader.Read()
                xmlReader.ReadStartElement("carpetadestino")
                carpetaDestino = xmlReader.ReadString()
                xmlReader.Read()
                xmlReader.ReadStartElement("appid")
                appId = xmlReader.ReadString()
                xmlReader.Read()
                xmlReader.ReadStartElement("appexe")
                appExe = xmlReader.ReadString()
                Return True
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End Try
        End Using
        ' Reached only when reading failed.
        Return False
    End Function
End Module
