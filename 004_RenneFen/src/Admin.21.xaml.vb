Imports NAV4_DBAcc
Imports DorvaLor
Imports System.Speech.Synthesis
Imports System.Windows.Markup

Partial Public Class b
    Inherits System.Windows.Window


#Region "Declarations"

    ''' <summary>
    ''' Friend WithEvents fields start as Nothing; any method with a Handles clause for one of them
    ''' is attached when the field is assigned and detached from the old control when it is
    ''' reassigned, so replacing a control moves its handlers with it.
    ''' </summary>
    Friend WithEvents tab_Admin_Colors As System.Windows.Controls.TabItem
    Friend WithEvents dp_CS_Left As System.Windows.Controls.DockPanel
    Friend WithEvents cmd_Clr_SaveAs As System.Windows.Controls.Button
    Friend WithEvents cmd_Clr_Delete As System.Windows.Controls.Button
    Friend WithEvents lbl_ClrSchemeName As System.Windows.Controls.Label
    Friend WithEvents txt_ClrSchemeName As System.Windows.Controls.TextBox
    Friend WithEvents txt_ClrSchemeInput As System.Windows.Controls.TextBox
    Friend WithEvents txt_ClrSchemeAcceptable As System.Windows.Controls.TextBox
    Friend WithEvents txt_ClrSchemeWarning As System.Windows.Controls.TextBox
    Friend WithEvents txt_ClrSchemeError As System.Windows.Controls.TextBox
    Friend WithEvents lbl_ClrSchemeChoice As System.Windows.Controls.Label
    ''' <summary>
    ''' A GridView is not a control on its own but a view for a ListView, so it shows rows only once
    ''' it is set as some ListView's View.
    ''' </summary>
    Friend WithEvents gv_CS_List As System.Windows.Controls.GridView
    Friend WithEvents tab_Admin_Colors_Fonts As System.Windows.Controls.TabItem
    Friend WithEvents lbl_CS_Fontsize As System.Windows.Controls.Label
    Friend WithEvents txt_CS_Fontsize As System.Windows.Controls.TextBox
    ''' <summary>
    ''' Friend access lets any code in the same assembly reach this and every other control field
    ''' here, not only this class.
    ''' </summary>
    Friend WithEvents lv_CS_Fonts As System.Windows.Controls.ListView
    Friend WithEvents gv_CS_Fonts As System.Windows.Controls.GridView
    Friend WithEvents lbl_CS_Elements As System.Windows.Controls.Label
    Friend WithEvents sp_ClrSliders As System.Windows.Controls.StackPanel
    Friend WithEvents lbl_ClrSchemeRedPart As System.Windows.Controls.Label
    Friend WithEvents txt_ClrSchemeRedPart As System.Windows.Controls.TextBox
    ''' <summary>
    ''' Slider.Value is a Double that WPF coerces into the Minimum to Maximum range, so a value set
    ''' outside that range is clamped.
    ''' </summary>
    Friend WithEvents sldr_ClrSchemeRedPart As System.Windows.Controls.Slider
    Friend WithEvents lbl_ClrSchemeGreenPart As System.Windows.Controls.Label
    Friend WithEvents txt_ClrSchemeGreenPart As System.Windows.Controls.TextBox
    Friend WithEvents sldr_ClrSchemeGreenPart As System.Windows.Controls.Slider
    Friend WithEvents lbl_ClrSchemeBluePart As System.Windows.Controls.Label
    Friend WithEvents txt_ClrSchemeBluePart As System.Windows.Controls.TextBox
    Friend WithEvents sldr_ClrSchemeBluePart As System.Windows.Controls.Slider
    Friend WithEvents lbl_ClrSchemeNamedColors As System.Windows.Controls.Label
    Friend WithEvents cbo_NamedColors As System.Windows.Controls.ComboBox
    ''' <summary>
    ''' A Border holds one child at most and draws its Background brush behind it.
    ''' </summary>
    Friend WithEvents bdr_CS_Color As System.Windows.Controls.Border
    ''' <summary>
    ''' This starts as False by language default, and being Private, only code in this class can
    ''' change it.
    ''' </summary>
    Private _contentLoaded As Boolean

#End Region


End Class
