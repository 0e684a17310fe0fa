' Shows a dialog, opened from Acc_Lvl, where the user picks a server from the caller's ServerList
' and then a database on that server. Choosing a server points the global
' NA_Globals.ConnectionStringMain at it with the credentials typed in the login window, runs
' sp_databases and lists the names that start with N or equal Demo. OK and Cancel both restore the
' connection string captured when this dialog was created, and OK also writes the chosen server
' and database into the caller's DataSource and InitialCatalog. CallingForm must be set before the
' window loads, because Loaded reads it.
Imports System.Windows
Imports System.Windows.Controls
Imports NAV4_Shared
Imports NAV4_GenDB
Imports NAV4_StartDB
Imports System.Data.SqlClient

Public Class dbselect
    Implements IDisposable

    Private lastTop As Integer = 0
    Private lastLeft As Integer = 0
    Private lastHt As Integer = 0
    Private lastWid As Integer = 0

    Private lclCallingForm As Acc_Lvl

    ''' <summary>
    ''' Captured at construction because choosing a server overwrites the global; OK and Cancel put
    ''' this value back.
    ''' </summary>
    Private connString As String = NA_Globals.ConnectionStringMain

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        SetWindow("dbselect", Me)
    End Sub

    Public Property CallingForm() As Acc_Lvl
        Get
            Return lclCallingForm
        End Get
        Set(ByVal Value As Acc_Lvl)
            lclCallingForm = Value
        End Set
    End Property

    Private Sub Form_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        lastTop = Me.Top Mod 10000
        lastLeft = Me.Left Mod 10000
    End Sub

    Private Sub Form_SizeChanged(sender As Object, e As SizeChangedEventArgs) Handles Me.SizeChanged
        lastHt = Me.ActualHeight Mod 10000
        lastWid = Me.ActualWidth Mod 10000
    End Sub

    Private Sub dbselect_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        SetWindowValues("dbselect", lastHt, lastWid, lastTop, lastLeft)
    End Sub


    Private Sub dbselect_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Dim cntr As Integer
        Dim posn As Integer

        ' A "|" is appended if missing so every name ends with a separator, for example
        ' "SRV1|SRV2" splits into "SRV1", "SRV2" and an empty entry, which is skipped.
        Dim loc_server As String = lclCallingForm.ServerList().Trim()
        If loc_server.EndsWith("|", StringComparison.InvariantCultureIgnoreCase) = False Then
            loc_server &= "|"
        End If
        Dim servers() As String = loc_server.Split("|"c)
        Dim upper As Integer = servers.GetUpperBound(0)
        For cntr = 0 To upper
            If servers(cntr).Trim.Length > 0 Then
                Add_cbo_Item(cbo_Server, servers(cntr).Trim)
            End If
        Next

        ' Looks up the caller's current server without regard to case, so "srv2" selects "SRV2".
        ' Setting SelectedIndex raises SelectionChanged, which loads that server's databases; with
        ' no match the database list stays disabled until a server is picked.
        loc_server = lclCallingForm.DataSource()
        posn = -1
        For cntr = 0 To cbo_Server.Items.Count - 1
            If String.Compare(loc_server, CType(cbo_Server.Items(cntr), ComboBoxItem).Content.ToString(), StringComparison.InvariantCultureIgnoreCase) = 0 Then
                posn = cntr
                Exit For
            End If
        Next

        If posn = -1 Then
            cbo_Database.IsEnabled = False
        Else
            cbo_Server.SelectedIndex = posn
        End If
    End Sub

    Private Sub cmd_Cancel_Click(sender As Object, e As RoutedEventArgs) Handles cmd_Cancel.Click
        ' Leaves the caller's DataSource and InitialCatalog untouched.
        NA_Globals.ConnectionStringMain = connString
        Me.Close()
    End Sub

    Private Sub cmd_OK_Click(sender As Object, e As RoutedEventArgs) Handles cmd_OK.Click
        ' Each value is written back only when something is selected, so an empty combo keeps the
        ' caller's previous value.
        If Not cbo_Server.SelectedItem Is Nothing Then
            Dim itm As ComboBoxItem = DirectCast(cbo_Server.SelectedItem, System.Windows.Controls.ComboBoxItem)
            lclCallingForm.DataSource = itm.Content.ToString()
        End If
        If Not cbo_Database.SelectedItem Is Nothing Then
            Dim itm As ComboBoxItem = DirectCast(cbo_Database.SelectedItem, System.Windows.Controls.ComboBoxItem)
            lclCallingForm.InitialCatalog = itm.Content.ToString()
        End If
        NA_Globals.ConnectionStringMain = connString
        Me.Close()
    End Sub

    Private Sub cbo_PreviewTextInput(sender As Object, e As System.Windows.Input.TextCompositionEventArgs) _
                Handles cbo_Database.PreviewTextInput, cbo_Server.PreviewTextInput
        chk_cbo_Input(sender, e)
    End Sub

    Private Sub cbo_Server_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cbo_Server.SelectionChanged
        Dim DtRdr As SqlDataReader = Nothing
        Dim loc_cnString As String
        Dim loc_Database As String

        If cbo_Server.SelectedIndex <> -1 Then
            Try
                ' Cleared and disabled first, so a failed lookup leaves an empty, disabled
                ' database list.
                cbo_Database.Items.Clear()
                cbo_Database.IsEnabled = False
                loc_cnString = connString
                ' Holds the selected server name here, which is passed on with "Master" and the
                ' caller's user ID and password to build the connection string.
                loc_Database = Get_cbo_SelectedText(cbo_Server)
                Update_ConnectionString(loc_cnString, loc_Database, "Master", lclCallingForm.txt_UserID.Text.Trim(),
                                                    lclCallingForm.Pswd.Password.Trim)
                NA_Globals.ConnectionStringMain = loc_cnString

                ' The global is set just before this call because Run_SQL_Select is given no
                ' connection string here.
                DtRdr = DB_Access.Run_SQL_Select(DBTypes.SQLServer, "sp_databases")

                If DtRdr.HasRows Then
                    cbo_Database.IsEnabled = True
                    Do While DtRdr.Read()
                        ' This procedure returns a row for each database.  Select those that start with N (NAV 3) and
                        '  the one named 'Demo'.
                        loc_Database = drStr(DtRdr, "DATABASE_NAME").Trim
                        ' The filter ignores case, so "NAVDB", "nav_test" and "demo" are kept,
                        ' while "master" and "tempdb" are dropped.
                        If loc_Database.StartsWith("N", StringComparison.InvariantCultureIgnoreCase) OrElse
                                        String.Compare(loc_Database, "Demo", StringComparison.InvariantCultureIgnoreCase) = 0 Then
                            Add_cbo_Item(cbo_Database, loc_Database)
                        End If
                    Loop
                End If

                ' A single match is selected automatically; with several, the user must pick one.
                If cbo_Database.Items.Count = 1 Then
                    cbo_Database.SelectedIndex = 0
                End If
            Catch ex As Exception
                ' Any failure from building the connection or reading the list is shown to the
                ' user, and the database list stays as it was when the error occurred.
                ShowMsg(ex.Message, "Error loading databases")
            Finally
                DB_Access.CloseDataReader(DtRdr)
            End Try
        End If
    End Sub


#Region "IDisposable Support"
    ''' <summary>
    ''' The dispose methods only set this flag; the dialog holds nothing else to release.
    ''' </summary>
    Private disposedValue As Boolean = False        ' To detect redundant calls


    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub


    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
