<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NABaseRpt
    Inherits GrapeCity.ActiveReports.SectionReport

    'Required by the GrapeCity.ActiveReports Designer
    Private ARcomponents As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the GrapeCity.ActiveReports Designer
    'It can be modified using the GrapeCity.ActiveReports Designer. 
    'Do not modify it using the code editor.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If (disposing) Then
            If (Not ARcomponents Is Nothing) Then
                ARcomponents.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NABaseRpt))
    End Sub
End Class
