''' <summary>
''' When the form loads, it downloads one fixed resource into a local file and writes progress lines
''' to the console. The download is synchronous, so the form appears only after it finishes.
''' </summary>
Public Class Form2

    Private Sub Form2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim remoteUri As String = "http://libgen.in/scimag/get.php?open=1&doi=10.1016%2Fj.neurobiolaging.2014.05.031"

        ' The file name is relative, so the file lands in the current working directory.
        Dim fileName As String = "ms-banner.pdf", myStringWebResource As String = Nothing
        ' Create a new WebClient instance.
        Using myWebClient As New System.Net.WebClient()
            myStringWebResource = remoteUri
            ' The {0} and {1} placeholders are filled with the file name and the URL.
            Console.WriteLine("Downloading File ""{0}"" from ""{1}"" ......." & vbCr & vbCr, fileName, myStringWebResource)
            ' Download the Web resource and save it into the current filesystem folder.
            myWebClient.DownloadFile(myStringWebResource, fileName)
        End Using
        ' This line runs only if DownloadFile returned without throwing.
        Console.WriteLine("Successfully Downloaded file ""{0}"" from ""{1}""", fileName, myStringWebResource)
        Console.WriteLine(vbCr & "Downloaded file saved in the following file system folder:" & vbCr & vbTab & Application.StartupPath)

    End Sub
End Class
