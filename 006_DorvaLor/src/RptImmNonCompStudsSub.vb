''' <summary>
''' Fills subreport detail rows from a string list: assigning the list sets the record count, and
''' each format pass reads entries at a running index.
''' </summary>
Public Class RptImmNonCompStudsSub
    Inherits NABaseSubRpt

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Immsdat As List(Of String)
    Public Property Immunz As List(Of String)
        Get
            Return Immsdat
        End Get
        Set(value As List(Of String))
            Immsdat = value
            Me.RecordCount = Immsdat.Count
        End Set
    End Property

    Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format
        If Me.CurrentIndex >= 0 AndAlso Me.CurrentIndex < Immsdat.Count Then
            Me.txt_ImmType.Text = Immsdat(Me.CurrentIndex)
            Me.txt_Descrip.Text = Immsdat(Me.CurrentIndex + 1)
        End If
        ' The index advances even when it is out of range, so the next row reads the following
        ' entry.
        Me.CurrentIndex += 1
    End Sub

End Class
