Option Strict Off
Option Explicit On

Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Markup
Imports System.Deployment.Application
Imports System.Windows.Media.Animation
Imports Microsoft.Win32

Imports DorvaLor

Partial Public Class b
    Inherits Window
    Implements IComponentConnector

    ''' <summary>
    ''' Declares the window's named controls as Friend WithEvents fields, so any Handles-clause
    ''' handlers in class b attach to whichever control a field currently holds, and switch over
    ''' when the field is reassigned. The fields are all Nothing until assigned, so handlers and
    ''' code reading them must run after that.
    ''' </summary>
    Friend WithEvents tab_Admin_Immunz As TabItem
    Friend WithEvents lbl_ImmsReqd As Label
    Friend WithEvents lbl_ImmsNoEdit As Label
    Friend WithEvents tab_Admin_SystemMaint As TabItem
    Friend WithEvents cmd_goto_ImportData As Button
    Friend WithEvents cmd_goto_Config As Button
    Friend WithEvents cmd_goto_ServerSetup As Button
    Friend WithEvents cmd_goto_EndOfYear As Button
    Friend WithEvents gb_DBMaint As GroupBox
    Friend WithEvents lbl_DB_Loc As Label
    Friend WithEvents cmd_Brws As Button
    Friend WithEvents cmd_OpenDB As Button
    Friend WithEvents gb_ImpExp As GroupBox
    Friend WithEvents grd_ImpExp As Grid
    ''' <summary>
    ''' Numbered suffixes give each option its own field, so one handler for all three must list
    ''' each field in its Handles clause.
    ''' </summary>
    Friend WithEvents opt_StudMove_0 As RadioButton
    Friend WithEvents opt_StudMove_1 As RadioButton
    Friend WithEvents opt_StudMove_2 As RadioButton
    Friend WithEvents cbo_MoveGrade As ComboBox
    Friend WithEvents chk_ExportSave As CheckBox
    Friend WithEvents txt_StudMove As TextBox
    Friend WithEvents cmd_StudMove_0 As Button
    Friend WithEvents cmd_StudMove_1 As Button
    Friend WithEvents cmd_DBUpdate As Button
    Friend WithEvents cmd_Browse0 As Button
End Class
