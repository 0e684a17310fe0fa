' My.Application and My.Computer for this WPF program; the SDK's My supplies neither to a WPF build.
' My.Application is the program's WPF Application; My.Computer.FileSystem is Microsoft.VisualBasic.FileIO's.
Namespace My

    <HideModuleName()>
    Friend Module MyWpfExtension
        Friend ReadOnly Property Application As Application
            Get
                Return CType(System.Windows.Application.Current, Application)
            End Get
        End Property
    End Module

End Namespace

Namespace My.Computer

    Friend Class FileSystem
        Inherits FileIO.FileSystem

        Friend Class SpecialDirectories
            Inherits FileIO.SpecialDirectories
        End Class

    End Class

End Namespace

Partial Public Class Application
    ' My.Application.Info
    Friend ReadOnly Property Info As New ApplicationServices.AssemblyInfo(GetType(Application).Assembly)
End Class
