Option Compare Text

Imports System.Reflection
Imports System.Windows
Imports Microsoft.Win32

Public Class About_NA

    Private Sub About_NA_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Dim vers As String

        ' When the assembly title is empty, the assembly name without its extension is used
        ' instead.
        If My.Application.Info.Title <> "" Then
            Me.Title = String.Format("About {0}", My.Application.Info.Title)
        Else
            Me.Title = String.Format("About {0}", System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName))
        End If
        lbl_ProductName.Content = My.Application.Info.ProductName
        vers = ProjStuf.DB_Access.Get_from_Lists(ProjStuf.NA_Globals.DBType, "Version4", "Number", "1.00.00").Trim
        lbl_Version.Content = "Version: Pgm=" & ProjStuf.ShowVersionNo("5.12.03") _
          & "   DB=" & ProjStuf.ShowVersionNo(vers)
        lbl_Copyright.Content = My.Application.Info.Copyright
        lbl_Company.Content = My.Application.Info.CompanyName
        ' If the two lookups return server.database.windows.net and Sales, the label reads DB:
        ' server.Azure.Sales; the dot added here still lets Replace match the host suffix.
        vers = SharedFns.Get_ParmVal(ProjStuf.NA_Globals.ConnectionStringMain, "Data Source", ";") & "."
        vers = vers.Replace("database.windows.net", "Azure")
        vers = vers & SharedFns.Get_ParmVal(ProjStuf.NA_Globals.ConnectionStringMain, "Initial Catalog", ";")
        lbl_Database.Content = "DB: " & vers
        tb_Description.Text = My.Application.Info.Description

        ' The guide path must match the one opened in cmd_Guide_Click, because the button is
        ' hidden only when this file is absent at load.
        If Not IO.File.Exists(uiAppPath_pgm & "UserGuideV4.pdf") Then cmd_Guide.Visibility = Visibility.Collapsed

    End Sub

    '-------------------------------------------------------------------------------------------------------
    Private Sub cmd_Guide_Click(sender As Object, e As RoutedEventArgs) Handles cmd_Guide.Click
        Call ProjStuf.Shell2App4File(uiAppPath_pgm & "UserGuideV4.pdf")
    End Sub

    '-------------------------------------------------------------------------------------------------------
    Private Sub cmd_OK_Click(sender As Object, e As RoutedEventArgs) Handles cmd_OK.Click
        Me.Close()
    End Sub

    '-------------------------------------------------------------------------------------------------------
    Private Sub cmd_SystemInfo_Click(sender As Object, e As RoutedEventArgs) Handles cmd_SystemInfo.Click
        Try
            Dim msInfoKey As RegistryKey
            Dim sysInfoPath As String
            Dim sysInfoKey As String = "SOFTWARE\Microsoft\Shared Tools\MSInfo\"

            ' If the key is absent, OpenSubKey returns Nothing, so the next line throws and the
            ' Catch shows the unavailable message.
            msInfoKey = Registry.LocalMachine.OpenSubKey(sysInfoKey, False)
            ' A missing Path value falls back to an empty string, which leads to the not-located
            ' message.
            sysInfoPath = msInfoKey.GetValue("Path", "").ToString
            If sysInfoPath.Length > 0 Then
                Process.Start(sysInfoPath)
            Else
                MessageBox.Show("System Information program could not be located on your machine", "No System Info",
                                MessageBoxButton.OK, MessageBoxImage.Information, MessageBoxResult.OK)
            End If
        Catch ex As Exception
            MessageBox.Show("System Information Is Unavailable At This Time", "No System Info",
                            MessageBoxButton.OK, MessageBoxImage.Information, MessageBoxResult.OK)
            Exit Sub
        End Try

    End Sub

End Class
