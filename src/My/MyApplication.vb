Imports System
Imports System.Security
Imports System.IO
Imports System.IO.Stream
Imports System.Web
Imports System.Web.UI
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports System.Net.Mail
Imports System.Web.Mail
Imports System.Data.SqlClient
Imports System.Data.SQLite
Imports System.Reflection




Namespace My

    Partial Class MyApplication

        Private Sub MyApplication_Startup(sender As Object, _
                                          e As ApplicationServices.StartupEventArgs) _
                                         Handles Me.Startup

            ' Set the location of application data. 
            Dim strDir = "CytatroLocal"

            ' Set the location of the database. 
            ' It lies beside the executable.
            Dim strFullBasePath = System.Windows.Forms.Application.StartupPath
            Dim strFullPath As String = Path.Combine(strFullBasePath, strDir)
            ' SQLite automatically creates the database if it 
            ' does not exist, so you just need to supply a path.
            Dim strSecureConnection As String = String.Format("Data Source={0}", strFullPath)

            ' Startup runs before the main form is created, so every later connection built from
            ' this setting opens this file.
            My.Settings.CytatroLocalConnectionString = strSecureConnection

            ' Mono saves a user setting that was never assigned as an empty value at exit, so each
            ' setting is assigned its own value once here.
            For Each setting As Configuration.SettingsProperty In My.Settings.Properties
                My.Settings(setting.Name) = My.Settings(setting.Name)
            Next
        End Sub
    End Class

End Namespace
