' Declares the controls of a student information window, which is a WPF Window, as fields of a
' partial class so that code in the class can reach them. Each field is Friend WithEvents, so
' methods in the class can attach to its events with Handles clauses. Reassigning a field moves
' those handlers to the new control.
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports System.Windows.Automation
Imports System.Windows.Controls
Imports NAV4_DBAcc.DBAcc

Partial Public Class StudentInfo
    Inherits System.Windows.Window

#Disable Warning IDE1006 ' Naming Styles

    Friend WithEvents cmd_DelStudent As Button
    Friend WithEvents tab_SI_Contacts As TabItem
    ''' <summary>
    ''' The suffixes 0 to 4 number related controls. The same scheme runs through the document type
    ''' buttons and the address boxes below.
    ''' </summary>
    Friend WithEvents opt_Relation_0 As RadioButton
    Friend WithEvents opt_Relation_1 As RadioButton
    Friend WithEvents opt_Relation_2 As RadioButton
    Friend WithEvents opt_Relation_3 As RadioButton
    Friend WithEvents opt_Relation_4 As RadioButton
    Friend WithEvents opt_DocType_0 As RadioButton
    Friend WithEvents opt_DocType_1 As RadioButton
    Friend WithEvents opt_DocType_2 As RadioButton
    Friend WithEvents opt_DocType_3 As RadioButton
    Friend WithEvents opt_DocType_4 As RadioButton
    Friend WithEvents cmd_Contacts_0 As Button
    Friend WithEvents gb_ContactType As GroupBox
    Friend WithEvents txt_RelName_0 As TextBox
    Friend WithEvents txt_RelName_1 As TextBox
    Friend WithEvents txt_RelName_2 As TextBox
    Friend WithEvents chk_LivesHere As CheckBox
    Friend WithEvents chk_SameAddr As CheckBox
    Friend WithEvents cmd_ContactSameAs As Button
    Friend WithEvents cmd_DelContact As Button
    Friend WithEvents txt_RelAddr_0 As TextBox
    Friend WithEvents txt_RelAddr_1 As TextBox
    Friend WithEvents txt_RelAddr_2 As TextBox
    Friend WithEvents txt_RelAddr_3 As TextBox
    Friend WithEvents txt_RelAddr_4 As TextBox
    Friend WithEvents txt_RelAddr_5 As TextBox
    Friend WithEvents lbl_RelPhone_0 As Label

#Enable Warning IDE1006 ' Naming Styles

End Class
