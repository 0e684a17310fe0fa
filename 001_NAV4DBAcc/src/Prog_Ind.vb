' Wraps a ProgBar window as a disposable progress indicator that shows and hides the window by
' moving it above the screen rather than closing it. The constructor shows the window off-screen
' and remembers its starting Top. Visible moves the window between that position and -100. AtItem
' turns an item number into a clamped percentage of No_Items. Dispose closes the window once.
Option Compare Text
Option Explicit On
Option Infer Off
Option Strict On

Imports System.Windows
Imports System.Windows.Threading

<System.Runtime.InteropServices.ComVisible(False)> Public Class Prog_Ind
  Implements IDisposable

#Region "--> Class Local Variables"
  Private Nbr_Items As Integer = 0
  ''' <summary>
  ''' Top of the window as first created; setting Visible to True puts the window back here.
  ''' </summary>
  Private vertPosn As Double

  Private TitleBarText As String = "Progress Indicator"
  Private SetOnTop As Boolean = True

  Private frmPB As ProgBar
#End Region


#Region "--> New Class Instance"
  Public Sub New()
    MyBase.New()

    frmPB = New ProgBar
    vertPosn = frmPB.Top

    frmPB.Set_Title = TitleBarText
    ' The window is shown but parked at -100, so it exists yet stays out of view until AtItem or
    ' Visible brings it back.
    frmPB.Top = -100
    frmPB.Show()

    frmPB.Visibility = Visibility.Visible
  End Sub
#End Region


  Public Property Left As Integer
    Set(ByVal value As Integer)
      frmPB.Left = value
    End Set
    Get
      Return CInt(frmPB.Left)
    End Get
  End Property
  Public Property No_Items As Integer
    Get
      Return Nbr_Items
    End Get
    Set(value As Integer)
      Nbr_Items = value
    End Set
  End Property
  Public Property OnTop As Boolean
    Get
      Return SetOnTop
    End Get
    Set(value As Boolean)
      SetOnTop = value
    End Set
  End Property
  Public Property Top As Integer
    Set(ByVal value As Integer)
      frmPB.Top = value
    End Set
    Get
      Return CInt(frmPB.Top)
    End Get
  End Property
  Public Property Visible As Boolean
    Set(ByVal value As Boolean)
      Try
        If value Then
          frmPB.Top = vertPosn
        Else
          frmPB.Top = -100
        End If
      Catch ex As Exception
      End Try
    End Set
    Get
      ' Only a Top above -20 counts as visible, so the parked -100 position reads as hidden.
      Return frmPB.Top > -20
    End Get
  End Property


  Public Sub AtItem(num As Integer)
    ' With No_Items at zero or below nothing happens, which also avoids dividing by zero.
    If Nbr_Items > 0 Then
      If Not Visible Then Visible = True
      If SetOnTop Then frmPB.Activate()

      ' CInt rounds half to even, so item 3 of 8 gives 37.5 and becomes 38; item 10 of 8 gives 125
      ' and is clamped to 100.
      Dim curPct As Integer = CInt((num / Nbr_Items) * 100)
      If curPct < 0 Then curPct = 0
      If curPct > 100 Then curPct = 100
      frmPB.Set_Prog_Val = curPct
    End If
  End Sub
  Public Sub Set_Label(whch As String, txt As String)
    ' Only the first character counts, compared case-insensitively. The appended space means an
    ' empty string sets the right caption instead of failing.
    If (whch & " ").Substring(0, 1).ToUpper = "L" Then
      frmPB.Set_Left_Cap = txt
    Else
      frmPB.Set_Right_Cap = txt
    End If
  End Sub
  Public Sub Set_Title(ByRef txt As String)
    frmPB.Set_Title = txt
    TitleBarText = txt
  End Sub


#Region "IDisposable Support"
  ' To detect redundant calls
  Private disposedValue As Boolean

  ' IDisposable
  Protected Overridable Sub Dispose(disposing As Boolean)
    If Not Me.disposedValue Then
      If disposing Then
        If frmPB IsNot Nothing Then
          frmPB.Close()
        End If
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
