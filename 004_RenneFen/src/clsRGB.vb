' Holds one ARGB color as four 0–255 channel values and keeps a matching SolidColorBrush and
' "#AARRGGBB" string in step with them for binding. Setting a channel goes through setValue, which
' clamps the value, raises that channel's change event and then assigns rgbHex. The rgbHex setter
' parses the string back into the channels and refreshes the brush through the BrushClr setter.
' The shared Convert functions build a temporary instance and use this same round trip to turn
' brushes into hex strings, and hex strings into solid brushes or two-stop vertical gradient
' brushes. Option Compare Text makes the string Select Case matches case-insensitive.
Option Compare Text
Imports System
Imports System.Windows
Imports System.Windows.Media
Imports System.ComponentModel

Public Class clsRGB : Implements INotifyPropertyChanged
   Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
   ''' <summary>
   ''' Created once in New and only reassigned there; the BrushClr setter changes its Color instead
   ''' of replacing the object.
   ''' </summary>
   Private lcl_BrushClr As SolidColorBrush
   ''' <summary>
   ''' Every channel starts at 255, which matches the opaque white brush made in New.
   ''' </summary>
   Private lcl_rgbOpacity As Integer = 255
   Private lcl_rgbRed As Integer = 255
   Private lcl_rgbGreen As Integer = 255
   Private lcl_rgbBlue As Integer = 255
   ''' <summary>
   ''' Cache only: the rgbHex getter rebuilds it from the channels on every read.
   ''' </summary>
   Private lcl_rgbHex As String
   ''' <summary>
   ''' Checked at the start of setValue and set back to False when setValue finishes.
   ''' </summary>
   Private lcl_IsBusy As Boolean
   ''+++++++++++++++++++++++++++++++++++++++++++++++++
   Public Property BrushClr As SolidColorBrush
      Get
         Return lcl_BrushClr
      End Get
      Set(value As SolidColorBrush)
         ' The incoming value is never stored. The setter rebuilds the existing brush's color from
         ' the four channel fields, so any assignment acts as a refresh.
         lcl_BrushClr.Color = System.Windows.Media.Color.FromArgb(lcl_rgbOpacity, lcl_rgbRed, lcl_rgbGreen, lcl_rgbBlue)
         Me.NotifyPropertyChanged("BrushClr")
      End Set
   End Property
   ''+++++++++++++++++++++++++++++++++++++++++++++++++
   Public Property rgbBlue As Integer
      Get
         Return lcl_rgbBlue
      End Get
      Set(val As Integer)
         ' Goes through setValue so the value is clamped to 0–255 and the hex string and brush
         ' follow it.
         Me.setValue("B", val)

      End Set
   End Property
   ''+++++++++++++++++++++++++++++++++++++++++++++++++
   Public Property rgbGreen As Integer
      Get
         Return lcl_rgbGreen
      End Get
      Set(val As Integer)
         Me.setValue("G", val)

      End Set
   End Property
   ''+++++++++++++++++++++++++++++++++++++++++++++++++
   Public Property rgbHex As String
      Get
         ' Always recomputed from the channels; for example, opacity 255, red 16, green 32 and
         ' blue 255 give "#FF1020FF".
         lcl_rgbHex = Me.Int2Hex(lcl_rgbOpacity, lcl_rgbRed, lcl_rgbGreen, lcl_rgbBlue)
         Return lcl_rgbHex
      End Get
      Set(value As String)
         ' A Nothing value is ignored, and no event is raised.
         If (Not value Is Nothing) Then
            lcl_rgbHex = value
            ' Hex2Int writes straight into the four channel fields through ByRef and bypasses
            ' setValue. No per-channel change events are raised here; only BrushClr and rgbHex are
            ' notified.
            Me.Hex2Int(lcl_rgbHex, lcl_rgbOpacity, lcl_rgbRed, lcl_rgbGreen, lcl_rgbBlue)
            ' The BrushClr setter discards the brush passed in; this assignment only pushes the
            ' new channel values into lcl_BrushClr.
            Me.BrushClr = Brushes.Transparent
            Me.NotifyPropertyChanged("rgbHex")
         End If
      End Set
   End Property
   ''+++++++++++++++++++++++++++++++++++++++++++++++++
   Public Property rgbOpacity As Integer
      Get
         Return lcl_rgbOpacity
      End Get
      Set(val As Integer)
         ' Opacity is the alpha channel and forms the first hex pair.
         Me.setValue("O", val)

      End Set
   End Property
   ''+++++++++++++++++++++++++++++++++++++++++++++++++
   Public Property rgbRed As Integer
      Get
         Return lcl_rgbRed
      End Get
      Set(val As Integer)
         Me.setValue("R", val)
      End Set
   End Property
   ''+++++++++++++++++++++++++++++++++++++++++++++++++++++++++
   Public Sub New()
      ' Each instance gets its own brush, so every Convert call returns a brush that no other
      ' instance holds.
      lcl_BrushClr = New SolidColorBrush(Colors.White)
   End Sub
   ''+++++++++++++++++++++++++++++++++++++++++++++++++++++++++
   Public Shared Function ConvertBrush2Hex(ByVal hexVal As SolidColorBrush) As String
      ' Each channel assignment runs setValue and a full hex round trip, and the string read at
      ' the end reflects all four channels.
      Dim x As New clsRGB
      x.rgbOpacity = hexVal.Color.A
      x.rgbRed = hexVal.Color.R
      x.rgbGreen = hexVal.Color.G
      x.rgbBlue = hexVal.Color.B
      Return x.rgbHex

   End Function
   ''+++++++++++++++++++++++++++++++++++++++++++++++++++++++++
   Public Shared Function ConvertBrushes2LinearGradientBrush(ByRef brsh0 As SolidColorBrush, brsh1 As SolidColorBrush) As LinearGradientBrush
      ''-----------------------------------------------------
      Dim LineGrBrsh As New LinearGradientBrush()
      ''-----------------------------------------------------
      ' Create start and end points.
      LineGrBrsh.StartPoint = New Point(0, 0)
      ' Going from (0,0) to (0,1) in the default relative coordinates runs the gradient from top
      ' to bottom, with brsh0 at the top and brsh1 at the bottom.
      LineGrBrsh.EndPoint = New Point(0, 1)

      '' Set the color interpolation mode for the gradient
      LineGrBrsh.ColorInterpolationMode = ColorInterpolationMode.SRgbLinearInterpolation

      ''Set the gradient-stops...
      LineGrBrsh.GradientStops.Add(New GradientStop(brsh0.Color, 0.0))
      LineGrBrsh.GradientStops.Add(New GradientStop(brsh1.Color, 1.0))

      ''Idiot check
      Debug.Assert(Not (brsh0 Is Nothing))
      Debug.Assert(Not (brsh1 Is Nothing))

      ''Return results...
      Return LineGrBrsh
      ''-----------------------------------------------------
   End Function
   ''+++++++++++++++++++++++++++++++++++++++++++++++++++++++++
   Public Shared Function ConvertHex2Brush(ByVal hexVal As String) As SolidColorBrush
      Dim x As New clsRGB

      ' The hex string is parsed into the channels and copied into the brush. For example,
      ' "#80FF0000" gives alpha 128 and pure red, while a six-digit string such as "#00FF00" is
      ' padded to "FF00FF00" and comes out fully opaque.
      x.rgbHex = hexVal
      Return x.BrushClr

   End Function
   ''+++++++++++++++++++++++++++++++++++++++++++++++++++++++++
   Public Shared Function ConvertHex2LinearGradientBrush(ByVal hexVal0 As String, hexVal1 As String) As LinearGradientBrush
      Dim LineGrBrsh As New LinearGradientBrush()
      '' Create start and end points.
      LineGrBrsh.StartPoint = New Point(0, 0)
      LineGrBrsh.EndPoint = New Point(0, 1)

      Dim x As New clsRGB
      x.rgbHex = hexVal0
      ' Color is a structure, so the gradient stop keeps its own copy of the color.
      LineGrBrsh.GradientStops.Add(New GradientStop(x.BrushClr.Color, 0.0))

      x = New clsRGB
      x.rgbHex = hexVal1
      LineGrBrsh.GradientStops.Add(New GradientStop(x.BrushClr.Color, 1.0))

      Return LineGrBrsh
      ''--------------------------------------------------------------
   End Function
   ''+++++++++++++++++++++++++++++++++++++++++++++++++++++++++
   Public Function Hex21Int(ByVal hexVal As String) As Integer
      ' Normalizes the string the same way as Hex2Int but drops the alpha pair. It packs red,
      ' green and blue with the Visual Basic RGB function as red + green*256 + blue*65536. For
      ' "#123456" the string becomes "FF123456", which gives 18, 52 and 86 and a result of
      ' 5649426.
      Dim tmpHexVal As String = hexVal.Replace("#", "")
      ' Short strings are padded on the left with F, so missing leading digits become full values;
      ' for example, "ABC" becomes "FFFFFABC".
      tmpHexVal = tmpHexVal.PadLeft(8, "F"c)
      ' Anything past eight characters is dropped, keeping the leftmost eight.
      tmpHexVal = tmpHexVal.Substring(0, 8).ToUpper
      Return RGB(Hex2Int1(tmpHexVal.Substring(2, 2)), Hex2Int1(tmpHexVal.Substring(4, 2)), Hex2Int1(tmpHexVal.Substring(6, 2)))
   End Function
   ''+++++++++++++++++++++++++++++++++++++++++++++++++++++++++
   Public Sub Hex2Int(ByVal hexVal As String, ByRef OpacityVal As Integer, ByRef redVal As Integer, ByRef greenVal As Integer, ByRef blueVal As Integer)
      Dim tmpHexVal As String = hexVal.Replace("#", "")
      tmpHexVal = tmpHexVal.PadLeft(8, "F"c)
      tmpHexVal = tmpHexVal.Substring(0, 8).ToUpper
      ' Pairs are read in AARRGGBB order.
      OpacityVal = Hex2Int1(tmpHexVal.Substring(0, 2))
      redVal = Hex2Int1(tmpHexVal.Substring(2, 2))
      greenVal = Hex2Int1(tmpHexVal.Substring(4, 2))
      blueVal = Hex2Int1(tmpHexVal.Substring(6, 2))
   End Sub
   ''+++++++++++++++++++++++++++++++++++++++++++++++++++++++++
   Private Function Hex2Int1(ByVal hx As String) As Integer
      ' Reads the first two characters as hex digits and returns the high digit times 16 plus the
      ' low digit. Any character outside 0–9 and A–F counts as 15, so "G1" gives 241. Letter case
      ' does not matter under Option Compare Text, and the callers always pass exactly two
      ' characters.
      Dim FirstNumVal As Integer
      Dim SecondNumVal As Integer
      ''++++++++++++++++++++++++++++++++++++++++
      Select Case hx.Substring(0, 1)
         Case "0"
            FirstNumVal = 0
         Case "1"
            FirstNumVal = 1
         Case "2"
            FirstNumVal = 2
         Case "3"
            FirstNumVal = 3
         Case "4"
            FirstNumVal = 4
         Case "5"
            FirstNumVal = 5
         Case "6"
            FirstNumVal = 6
         Case "7"
            FirstNumVal = 7
         Case "8"
            FirstNumVal = 8
         Case "9"
            FirstNumVal = 9
         Case "A"
            FirstNumVal = 10
         Case "B"
            FirstNumVal = 11
         Case "C"
            FirstNumVal = 12
         Case "D"
            FirstNumVal = 13
         Case "E"
            FirstNumVal = 14
         Case "F"
            FirstNumVal = 15
         Case Else
            FirstNumVal = 15
      End Select
      ''++++++++++++++++++++++++++++++++++++++++
      Select Case hx.Substring(1, 1)
         Case "0"
            SecondNumVal = 0
         Case "1"
            SecondNumVal = 1
         Case "2"
            SecondNumVal = 2
         Case "3"
            SecondNumVal = 3
         Case "4"
            SecondNumVal = 4
         Case "5"
            SecondNumVal = 5
         Case "6"
            SecondNumVal = 6
         Case "7"
            SecondNumVal = 7
         Case "8"
            SecondNumVal = 8
         Case "9"
            SecondNumVal = 9
         Case "A"
            SecondNumVal = 10
         Case "B"
            SecondNumVal = 11
         Case "C"
            SecondNumVal = 12
         Case "D"
            SecondNumVal = 13
         Case "E"
            SecondNumVal = 14
         Case "F"
            SecondNumVal = 15
         Case Else
            SecondNumVal = 15
      End Select
      ''+++++++++++++++++++++++++++++++++++++++++++++++
      Return FirstNumVal * 16 + SecondNumVal

   End Function
   ''+++++++++++++++++++++++++++++++++++++++++++++++++++++++++
   Public Function Int2Hex(ByVal OpacityVal As Integer, ByVal redVal As Integer, ByVal greenVal As Integer, ByVal blueVal As Integer) As String
      ' Each channel becomes two digits, so the result is always nine characters long; for
      ' example, 255, 0, 128 and 10 give "#FF00800A".
      Return "#" & Me.Int2Hex1(OpacityVal) & Me.Int2Hex1(redVal) & Me.Int2Hex1(greenVal) & Me.Int2Hex1(blueVal)
   End Function
   ''++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
   Private Function Int2Hex1(ByVal num As Integer) As String
      ' Out-of-range input is clamped rather than rejected: below 0 yields "00" and above 255
      ' yields "FF". Otherwise the quotient by 16 gives the first digit and the remainder gives
      ' the second, so 171 gives 10 and 11, which is "AB".
      Dim Lcl_Hex As String
      ''+++++++++++++++++++++++++++++++++++++++++++++
      If (num < 0) Then
         Int2Hex1 = "00"
         Exit Function
      End If
      ''+++++++++++++++++++++++++++++++++++++++++++++
      If (num > 255) Then
         Int2Hex1 = "FF"
         Exit Function
      End If
      ''+++++++++++++++++++++++++++++++++++++++++++++
      Select Case num \ 16
         Case 0
            Lcl_Hex = "0"
         Case 1
            Lcl_Hex = "1"
         Case 2
            Lcl_Hex = "2"
         Case 3
            Lcl_Hex = "3"
         Case 4
            Lcl_Hex = "4"
         Case 5
            Lcl_Hex = "5"
         Case 6
            Lcl_Hex = "6"
         Case 7
            Lcl_Hex = "7"
         Case 8
            Lcl_Hex = "8"
         Case 9
            Lcl_Hex = "9"
         Case 10
            Lcl_Hex = "A"
         Case 11
            Lcl_Hex = "B"
         Case 12
            Lcl_Hex = "C"
         Case 13
            Lcl_Hex = "D"
         Case 14
            Lcl_Hex = "E"
         Case 15
            Lcl_Hex = "F"
         Case Else
            Lcl_Hex = "F"
      End Select
      ''+++++++++++++++++++++++++++++++++++++++++++++
      Select Case num Mod 16
         Case 0
            Lcl_Hex = Lcl_Hex & "0"
         Case 1
            Lcl_Hex = Lcl_Hex & "1"
         Case 2
            Lcl_Hex = Lcl_Hex & "2"
         Case 3
            Lcl_Hex = Lcl_Hex & "3"
         Case 4
            Lcl_Hex = Lcl_Hex & "4"
         Case 5
            Lcl_Hex = Lcl_Hex & "5"
         Case 6
            Lcl_Hex = Lcl_Hex & "6"
         Case 7
            Lcl_Hex = Lcl_Hex & "7"
         Case 8
            Lcl_Hex = Lcl_Hex & "8"
         Case 9
            Lcl_Hex = Lcl_Hex & "9"
         Case 10
            Lcl_Hex = Lcl_Hex & "A"
         Case 11
            Lcl_Hex = Lcl_Hex & "B"
         Case 12
            Lcl_Hex = Lcl_Hex & "C"
         Case 13
            Lcl_Hex = Lcl_Hex & "D"
         Case 14
            Lcl_Hex = Lcl_Hex & "E"
         Case 15
            Lcl_Hex = Lcl_Hex & "F"
         Case Else
            Lcl_Hex = Lcl_Hex & "F"
      End Select
      ''+++++++++++++++++++++++++++++++++++++++++++++
      Return Lcl_Hex
      ''+++++++++++++++++++++++++++++++++++++++++++++
   End Function
   ''++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
   Private Sub NotifyPropertyChanged(ByVal info As String)
      RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
   End Sub
   ''++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
   Private Sub setValue(ByVal typ As String, ByVal valu As Integer)
      '' ''''''''''''''''''''''''''''''''''''''''''''''''''''''
      If (Me.lcl_IsBusy) Then Exit Sub
      ''++++++++++++++++++++++++++++++++++++++++++++++++++++++
      Try
         ''Change the value...
         If (valu < 0) Then
            ' Out-of-range values are clamped, so setting rgbRed to 300 stores 255 and setting it
            ' to -5 stores 0.
            valu = 0
         ElseIf (valu > 255) Then
            valu = 255
         End If
         '' ''''''''''''''''''''''''''''''''''''''''''''''''''''''
         Select Case typ
            ' The match ignores case under Option Compare Text. An unknown code changes no channel
            ' but still reaches the rgbHex assignment below.
            Case "O"
               ' After the channel is stored, the whole color is reformatted and assigned to
               ' rgbHex, which parses it back into the same channels and refreshes the brush.
               Me.lcl_rgbOpacity = valu
               Me.NotifyPropertyChanged("rgbOpacity")
            Case "R"
               Me.lcl_rgbRed = valu
               Me.NotifyPropertyChanged("rgbRed")
            Case "G"
               Me.lcl_rgbGreen = valu
               Me.NotifyPropertyChanged("rgbGreen")
            Case "B"
               Me.lcl_rgbBlue = valu
               Me.NotifyPropertyChanged("rgbBlue")
         End Select
         ''++++++++++++++++++++++++++++++++++++++++++++++++++++++
         Me.rgbHex = Me.Int2Hex(lcl_rgbOpacity, lcl_rgbRed, lcl_rgbGreen, lcl_rgbBlue)
      Catch ex As Exception
      Finally
         ' Runs whether the update succeeded or not, and clears the flag checked at the top.
         Me.lcl_IsBusy = False
      End Try
      ''++++++++++++++++++++++++++++++++++++++++++++++++++++++
   End Sub

End Class
