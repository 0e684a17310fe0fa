' Fills the Admin window's cbo_NamedColors combo box with a list of color choices. Each choice
' pairs a display name with the integer that rgbVals.Hex21Int returns for that color's #AARRGGBB
' hex string. CntrlHelpers.Add_cbo_Item adds every entry. The list is cleared first, then a blank
' entry with value -1 is added, and then the named colors follow in alphabetical order. The names
' and hex codes match the standard WPF named colors, so a name picked here matches the color of
' the same name in System.Windows.Media.Colors.
Imports System.Windows
Imports System.Windows.Controls
Imports NAV4_DBAcc
Imports ProjStuf

Partial Public Class Admin
    Inherits Window

    ''' <summary>
    ''' Rebuilds the whole list on every call, so calling it again resets the box to the same
    ''' content instead of adding to it. The only state involved is the Items collection of
    ''' cbo_NamedColors.
    ''' </summary>
    Private Sub Fill_NamedColors()
        ' Clearing first keeps repeated calls from duplicating every color. It also drops whatever
        ' was selected before, so code that relies on a selection must set it again after this
        ' runs.
        cbo_NamedColors.Items.Clear()
        ' The blank first entry carries -1 rather than a value from Hex21Int, which gives the box
        ' a "no named color" choice at index 0. Any code that reads the selected value has to
        ' treat -1 as that empty choice, not as a color.
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "", -1)
        ' Every hex string has eight digits after the '#', in the order alpha, red, green, blue.
        ' For AliceBlue, FF is fully opaque, F0 gives red 240, F8 gives green 248, and FF gives
        ' blue 255.
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "AliceBlue", rgbVals.Hex21Int("#FFF0F8FF"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "AntiqueWhite", rgbVals.Hex21Int("#FFFAEBD7"))
        ' Aqua here and Cyan further down use the same string, #FF00FFFF. Two different names
        ' therefore carry the same value, so only the display name tells them apart.
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Aqua", rgbVals.Hex21Int("#FF00FFFF"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Aquamarine", rgbVals.Hex21Int("#FF7FFFD4"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Azure", rgbVals.Hex21Int("#FFF0FFFF"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Beige", rgbVals.Hex21Int("#FFF5F5DC"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Bisque", rgbVals.Hex21Int("#FFFFE4C4"))
        ' Black has alpha FF and zero in all three channels. It is a fully opaque color and is not
        ' the same as the blank -1 entry above.
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Black", rgbVals.Hex21Int("#FF000000"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "BlanchedAlmond", rgbVals.Hex21Int("#FFFFEBCD"))
        ' Pure blue: opaque, red 0, green 0, blue 255.
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Blue", rgbVals.Hex21Int("#FF0000FF"))
        ' A mixed color, worked through: 8A gives red 138, 2B gives green 43, and E2 gives blue
        ' 226, all at full opacity.
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "BlueViolet", rgbVals.Hex21Int("#FF8A2BE2"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Brown", rgbVals.Hex21Int("#FFA52A2A"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "BurlyWood", rgbVals.Hex21Int("#FFDEB887"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "CadetBlue", rgbVals.Hex21Int("#FF5F9EA0"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Chartreuse", rgbVals.Hex21Int("#FF7FFF00"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Chocolate", rgbVals.Hex21Int("#FFD2691E"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Coral", rgbVals.Hex21Int("#FFFF7F50"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "CornflowerBlue", rgbVals.Hex21Int("#FF6495ED"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Cornsilk", rgbVals.Hex21Int("#FFFFF8DC"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Crimson", rgbVals.Hex21Int("#FFDC143C"))
        ' Same value as Aqua above, #FF00FFFF. Both names stay in the list, so a search by value
        ' finds two entries.
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Cyan", rgbVals.Hex21Int("#FF00FFFF"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "DarkBlue", rgbVals.Hex21Int("#FF00008B"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "DarkCyan", rgbVals.Hex21Int("#FF008B8B"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "DarkGoldenrod", rgbVals.Hex21Int("#FFB8860B"))
        ' DarkGray has all channels at A9 (169). That is lighter than Gray further down, which has
        ' all channels at 80 (128), so the names do not sort by lightness.
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "DarkGray", rgbVals.Hex21Int("#FFA9A9A9"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "DarkGreen", rgbVals.Hex21Int("#FF006400"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "DarkKhaki", rgbVals.Hex21Int("#FFBDB76B"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "DarkMagenta", rgbVals.Hex21Int("#FF8B008B"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "DarkOliveGreen", rgbVals.Hex21Int("#FF556B2F"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "DarkOrange", rgbVals.Hex21Int("#FFFF8C00"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "DarkOrchid", rgbVals.Hex21Int("#FF9932CC"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "DarkRed", rgbVals.Hex21Int("#FF8B0000"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "DarkSalmon", rgbVals.Hex21Int("#FFE9967A"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "DarkSeaGreen", rgbVals.Hex21Int("#FF8FBC8F"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "DarkSlateBlue", rgbVals.Hex21Int("#FF483D8B"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "DarkSlateGray", rgbVals.Hex21Int("#FF2F4F4F"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "DarkTurquoise", rgbVals.Hex21Int("#FF00CED1"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "DarkViolet", rgbVals.Hex21Int("#FF9400D3"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "DeepPink", rgbVals.Hex21Int("#FFFF1493"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "DeepSkyBlue", rgbVals.Hex21Int("#FF00BFFF"))
        ' DimGray has all channels at 69 (105), making it darker than both Gray and DarkGray.
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "DimGray", rgbVals.Hex21Int("#FF696969"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "DodgerBlue", rgbVals.Hex21Int("#FF1E90FF"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Firebrick", rgbVals.Hex21Int("#FFB22222"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "FloralWhite", rgbVals.Hex21Int("#FFFFFAF0"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "ForestGreen", rgbVals.Hex21Int("#FF228B22"))
        ' Fuchsia and the later Magenta share #FFFF00FF, which is full red and full blue with no
        ' green. This is the second pair of names with one value.
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Fuchsia", rgbVals.Hex21Int("#FFFF00FF"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Gainsboro", rgbVals.Hex21Int("#FFDCDCDC"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "GhostWhite", rgbVals.Hex21Int("#FFF8F8FF"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Gold", rgbVals.Hex21Int("#FFFFD700"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Goldenrod", rgbVals.Hex21Int("#FFDAA520"))
        ' Gray has all three channels at 80 (128). The list uses only the spelling "Gray", so a
        ' lookup by the name "Grey" finds no entry.
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Gray", rgbVals.Hex21Int("#FF808080"))
        ' Green has green at 80 (128), not 255. The name for full green is Lime, further down.
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Green", rgbVals.Hex21Int("#FF008000"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "GreenYellow", rgbVals.Hex21Int("#FFADFF2F"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Honeydew", rgbVals.Hex21Int("#FFF0FFF0"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "HotPink", rgbVals.Hex21Int("#FFFF69B4"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "IndianRed", rgbVals.Hex21Int("#FFCD5C5C"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Indigo", rgbVals.Hex21Int("#FF4B0082"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Ivory", rgbVals.Hex21Int("#FFFFFFF0"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Khaki", rgbVals.Hex21Int("#FFF0E68C"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Lavender", rgbVals.Hex21Int("#FFE6E6FA"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "LavenderBlush", rgbVals.Hex21Int("#FFFFF0F5"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "LawnGreen", rgbVals.Hex21Int("#FF7CFC00"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "LemonChiffon", rgbVals.Hex21Int("#FFFFFACD"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "LightBlue", rgbVals.Hex21Int("#FFADD8E6"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "LightCoral", rgbVals.Hex21Int("#FFF08080"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "LightCyan", rgbVals.Hex21Int("#FFE0FFFF"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "LightGoldenrodYellow", rgbVals.Hex21Int("#FFFAFAD2"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "LightGray", rgbVals.Hex21Int("#FFD3D3D3"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "LightGreen", rgbVals.Hex21Int("#FF90EE90"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "LightPink", rgbVals.Hex21Int("#FFFFB6C1"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "LightSalmon", rgbVals.Hex21Int("#FFFFA07A"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "LightSeaGreen", rgbVals.Hex21Int("#FF20B2AA"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "LightSkyBlue", rgbVals.Hex21Int("#FF87CEFA"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "LightSlateGray", rgbVals.Hex21Int("#FF778899"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "LightSteelBlue", rgbVals.Hex21Int("#FFB0C4DE"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "LightYellow", rgbVals.Hex21Int("#FFFFFFE0"))
        ' Lime, #FF00FF00, is full green at 255. It is the list's pure green, unlike Green above.
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Lime", rgbVals.Hex21Int("#FF00FF00"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "LimeGreen", rgbVals.Hex21Int("#FF32CD32"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Linen", rgbVals.Hex21Int("#FFFAF0E6"))
        ' Same value as Fuchsia, #FFFF00FF. The entries are added in alphabetical order, so
        ' Fuchsia comes before Magenta in the list.
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Magenta", rgbVals.Hex21Int("#FFFF00FF"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Maroon", rgbVals.Hex21Int("#FF800000"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "MediumAquamarine", rgbVals.Hex21Int("#FF66CDAA"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "MediumBlue", rgbVals.Hex21Int("#FF0000CD"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "MediumOrchid", rgbVals.Hex21Int("#FFBA55D3"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "MediumPurple", rgbVals.Hex21Int("#FF9370DB"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "MediumSeaGreen", rgbVals.Hex21Int("#FF3CB371"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "MediumSlateBlue", rgbVals.Hex21Int("#FF7B68EE"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "MediumSpringGreen", rgbVals.Hex21Int("#FF00FA9A"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "MediumTurquoise", rgbVals.Hex21Int("#FF48D1CC"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "MediumVioletRed", rgbVals.Hex21Int("#FFC71585"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "MidnightBlue", rgbVals.Hex21Int("#FF191970"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "MintCream", rgbVals.Hex21Int("#FFF5FFFA"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "MistyRose", rgbVals.Hex21Int("#FFFFE4E1"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Moccasin", rgbVals.Hex21Int("#FFFFE4B5"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "NavajoWhite", rgbVals.Hex21Int("#FFFFDEAD"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Navy", rgbVals.Hex21Int("#FF000080"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "OldLace", rgbVals.Hex21Int("#FFFDF5E6"))
        ' Olive is red and green at 80 (128) with blue at 0. It is the half-strength version of
        ' Yellow further down.
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Olive", rgbVals.Hex21Int("#FF808000"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "OliveDrab", rgbVals.Hex21Int("#FF6B8E23"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Orange", rgbVals.Hex21Int("#FFFFA500"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "OrangeRed", rgbVals.Hex21Int("#FFFF4500"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Orchid", rgbVals.Hex21Int("#FFDA70D6"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "PaleGoldenrod", rgbVals.Hex21Int("#FFEEE8AA"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "PaleGreen", rgbVals.Hex21Int("#FF98FB98"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "PaleTurquoise", rgbVals.Hex21Int("#FFAFEEEE"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "PaleVioletRed", rgbVals.Hex21Int("#FFDB7093"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "PapayaWhip", rgbVals.Hex21Int("#FFFFEFD5"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "PeachPuff", rgbVals.Hex21Int("#FFFFDAB9"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Peru", rgbVals.Hex21Int("#FFCD853F"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Pink", rgbVals.Hex21Int("#FFFFC0CB"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Plum", rgbVals.Hex21Int("#FFDDA0DD"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "PowderBlue", rgbVals.Hex21Int("#FFB0E0E6"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Purple", rgbVals.Hex21Int("#FF800080"))
        ' Pure red: opaque, red 255, green 0, blue 0.
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Red", rgbVals.Hex21Int("#FFFF0000"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "RosyBrown", rgbVals.Hex21Int("#FFBC8F8F"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "RoyalBlue", rgbVals.Hex21Int("#FF4169E1"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "SaddleBrown", rgbVals.Hex21Int("#FF8B4513"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Salmon", rgbVals.Hex21Int("#FFFA8072"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "SandyBrown", rgbVals.Hex21Int("#FFF4A460"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "SeaGreen", rgbVals.Hex21Int("#FF2E8B57"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "SeaShell", rgbVals.Hex21Int("#FFFFF5EE"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Sienna", rgbVals.Hex21Int("#FFA0522D"))
        ' Silver has all channels at C0 (192). It sits between Gray (128) and LightGray (D3, 211)
        ' among the grays.
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Silver", rgbVals.Hex21Int("#FFC0C0C0"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "SkyBlue", rgbVals.Hex21Int("#FF87CEEB"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "SlateBlue", rgbVals.Hex21Int("#FF6A5ACD"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "SlateGray", rgbVals.Hex21Int("#FF708090"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Snow", rgbVals.Hex21Int("#FFFFFAFA"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "SpringGreen", rgbVals.Hex21Int("#FF00FF7F"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "SteelBlue", rgbVals.Hex21Int("#FF4682B4"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Tan", rgbVals.Hex21Int("#FFD2B48C"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Teal", rgbVals.Hex21Int("#FF008080"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Thistle", rgbVals.Hex21Int("#FFD8BFD8"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Tomato", rgbVals.Hex21Int("#FFFF6347"))
        ' Transparent is the only entry whose alpha is 00 instead of FF. Its red, green and blue
        ' are all FF, so code that ignores alpha and compares only those three channels would see
        ' it as White.
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Transparent", rgbVals.Hex21Int("#00FFFFFF"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Turquoise", rgbVals.Hex21Int("#FF40E0D0"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Violet", rgbVals.Hex21Int("#FFEE82EE"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Wheat", rgbVals.Hex21Int("#FFF5DEB3"))
        ' White is fully opaque with every channel at FF. Among all the entries, it differs from
        ' Transparent only in the alpha digits.
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "White", rgbVals.Hex21Int("#FFFFFFFF"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "WhiteSmoke", rgbVals.Hex21Int("#FFF5F5F5"))
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "Yellow", rgbVals.Hex21Int("#FFFFFF00"))
        ' Last entry. Counting the blank one added first, the box ends up with one more item than
        ' there are named colors, so the index of a named color is its position in this list plus
        ' one.
        Call CntrlHelpers.Add_cbo_Item(cbo_NamedColors, "YellowGreen", rgbVals.Hex21Int("#FF9ACD32"))
    End Sub

End Class
