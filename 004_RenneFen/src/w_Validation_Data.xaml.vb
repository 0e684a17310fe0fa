' Declares the window's combo boxes, text boxes and label as WithEvents fields of a partial WPF
' Window class, so handlers can attach to their events with Handles clauses.
Imports System.Windows
Imports System.Windows.Controls

Partial Public Class w_Validation_Data
    Inherits Window

    Friend WithEvents cbo_Teachers As ComboBox
    ''' <summary>
    ''' Name, address and phone boxes form numbered sets: three names (0 to 2), six addresses and
    ''' six phones (0 to 5).
    ''' </summary>
    Friend WithEvents txt_RelName_0 As TextBox
    Friend WithEvents txt_RelName_1 As TextBox
    Friend WithEvents txt_RelName_2 As TextBox
    Friend WithEvents txt_RelAddr_0 As TextBox
    Friend WithEvents txt_RelAddr_1 As TextBox
    Friend WithEvents txt_RelAddr_2 As TextBox
    Friend WithEvents txt_RelAddr_3 As TextBox
    Friend WithEvents txt_RelAddr_4 As TextBox
    Friend WithEvents txt_RelAddr_5 As TextBox
    Friend WithEvents txt_RelPhone_0 As TextBox
    Friend WithEvents txt_RelPhone_1 As TextBox
    Friend WithEvents txt_RelPhone_5 As TextBox
    Friend WithEvents txt_RelPhone_2 As TextBox
    Friend WithEvents txt_RelPhone_3 As TextBox
    Friend WithEvents txt_RelPhone_4 As TextBox
    ''' <summary>
    ''' Grade combo boxes are numbered 0 and 1.
    ''' </summary>
    Friend WithEvents cbo_Grade_0 As ComboBox
    Friend WithEvents cbo_Grade_1 As ComboBox
    Friend WithEvents lbl_Bldg As Label
    Friend WithEvents txt_Bldg As TextBox

End Class
