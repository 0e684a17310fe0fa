Option Strict On
Option Explicit On

Namespace My
    ''' <summary>
    ''' The program's My.Application, My.Computer and My.User for this WPF program: My.Application is
    ''' the running WPF Application (Windows, MainWindow, Info, ...).
    ''' </summary>
    <HideModuleName()>
    Friend Module MyWpfExtension
        ''' <summary>
        ''' Stays Nothing until Computer is first read, then holds the one instance that every later
        ''' read returns.
        ''' </summary>
        Private s_Computer As Global.Microsoft.VisualBasic.Devices.Computer
        Private s_User As Global.Microsoft.VisualBasic.ApplicationServices.User

        Friend ReadOnly Property Application() As Global.RenneFen.Application
            Get
                ' The cast fails with InvalidCastException when the running Application is of
                ' another type, and gives Nothing when no Application is running.
                Return CType(Global.System.Windows.Application.Current, Global.RenneFen.Application)
            End Get
        End Property

        Friend ReadOnly Property Computer() As Global.Microsoft.VisualBasic.Devices.Computer
            Get
                ' Only the first read creates the instance, so all callers share it.
                If s_Computer Is Nothing Then s_Computer = New Global.Microsoft.VisualBasic.Devices.Computer()
                Return s_Computer
            End Get
        End Property

        Friend ReadOnly Property User() As Global.Microsoft.VisualBasic.ApplicationServices.User
            Get
                ' Created on first read, the same way as Computer, then shared.
                If s_User Is Nothing Then s_User = New Global.Microsoft.VisualBasic.ApplicationServices.User()
                Return s_User
            End Get
        End Property
    End Module
End Namespace
