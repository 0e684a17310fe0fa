Option Strict Off
Option Explicit On
Option Infer On

Imports NAV4_DBAcc
Imports NA_rtfEditor
Imports Microsoft.Win32
Imports System.Windows
Imports System.Windows.Controls
Imports System.Speech.Synthesis

Partial Public Class ImpairAssess
    Inherits System.Windows.Window


    Private lclCallingForm As VisitDtl

    Private lclmodified As Boolean

    ''' <summary>
    ''' Friend makes each control reachable from any code in the assembly. WithEvents ties Handles
    ''' clauses to the field rather than to one object. Assigning a different control to the field
    ''' moves those handlers to it, and while the field is Nothing no handler runs.
    ''' </summary>
    Friend WithEvents DisplayInfo As Global.System.Windows.Controls.TextBlock
    Friend WithEvents lbl_Student As Global.System.Windows.Controls.Label
    Friend WithEvents txt_Student As Global.System.Windows.Controls.TextBox
    Friend WithEvents lbl_StudentID As Global.System.Windows.Controls.Label
    Friend WithEvents txt_StudentID As Global.System.Windows.Controls.TextBox
    Friend WithEvents lbl_DOB As Global.System.Windows.Controls.Label
    Friend WithEvents txt_DOB As Global.System.Windows.Controls.TextBox
    Friend WithEvents lbl_Gender As Global.System.Windows.Controls.Label
    Friend WithEvents txt_Gender As Global.System.Windows.Controls.TextBox
    Friend WithEvents lbl_Grade As Global.System.Windows.Controls.Label
    Friend WithEvents txt_Grade As Global.System.Windows.Controls.TextBox
    Friend WithEvents cmd_Print As Global.System.Windows.Controls.Button
    Friend WithEvents cmd_Cancel As Global.System.Windows.Controls.Button
    Friend WithEvents cmd_StudenInfo As Global.System.Windows.Controls.Button
    Friend WithEvents chk_MentalEmotional_04 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_MentalEmotional_10 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_MentalEmotional_11 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_MentalEmotional_12 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_MentalEmotional_13 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_MentalEmotional_14 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_MentalEmotional_20 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_MentalEmotional_21 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_MentalEmotional_22 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_MentalEmotional_23 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_MentalEmotional_24 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_MentalEmotional_30 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_MentalEmotional_31 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_MentalEmotional_32 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_MentalEmotional_33 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents txt_MentalEmotional_Other As Global.System.Windows.Controls.TextBox
    Friend WithEvents chk_Speech_0 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_Speech_1 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_Speech_2 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_Speech_3 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_Speech_4 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents txt_SpeechOther As Global.System.Windows.Controls.TextBox
    Friend WithEvents chk_Breath_0 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_Breath_1 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_Breath_2 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_Breath_3 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_Breath_4 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_Breath_5 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents txt_BreathOther As Global.System.Windows.Controls.TextBox
    Friend WithEvents txt_InitialPulse As Global.System.Windows.Controls.TextBox
    Friend WithEvents txt_OtherComments_Prelim As Global.System.Windows.Controls.TextBox
    Friend WithEvents chk_AtRisk_General_1 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_AtRisk_General_0 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents tab_ImpAss_Eye As Global.System.Windows.Controls.TabItem
    Friend WithEvents chk_Eye_Contacts_1 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_Eye_Contacts_0 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_Eye_Tracking_1 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_Eye_Tracking_0 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_Eye_PupilSize_1 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_Eye_PupilSize_0 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_Eye_Nystagmus_1 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_Eye_Nystagmus_0 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_Eye_Conjunctiva_0 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_Eye_Conjunctiva_1 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_Eye_GeneralObs_0 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_Eye_GeneralObs_1 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_Eye_GeneralObs_2 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents txt_Eye_GeneralObs As Global.System.Windows.Controls.TextBox
    Friend WithEvents lbl_RowLabel0 As Global.System.Windows.Controls.Label
    Friend WithEvents chk_Eye_SmoothPursuit_P_0 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_Eye_SmoothPursuit_P_1 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_Eye_SmoothPursuit_NP_0 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_Eye_SmoothPursuit_NP_1 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_Eye_DistinctNyst_P_0 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_Eye_DistinctNyst_P_1 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_Eye_DistinctNyst_NP_0 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_Eye_DistinctNyst_NP_1 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_Eye_OnsetNyst_P_0 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_Eye_OnsetNyst_P_1 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_Eye_OnsetNyst_NP_0 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_Eye_OnsetNyst_NP_1 As Global.System.Windows.Controls.CheckBox
    Friend WithEvents chk_Eye_VerticalNyst_1 As Global.System.Windows.Controls.CheckBox

End Class
