Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls
Imports NAV4_DBAcc
Imports NA_rtfEditor
Imports DorvaLor
Imports System.Windows.Threading

Partial Public Class VisitDtl
    Inherits System.Windows.Window

#Region " Private Vars/Properties "
    '   vstr_key and visit_key used as indexes into the Visit_Logs collection.
    Private vstr_key As Integer
    ''' <summary>
    ''' visit_key, visit_revno and vstr_typ are Short, while vstr_key and lastType are Integer. A
    ''' value above 32767 assigned from an Integer overflows and throws at run time rather than
    ''' wrapping.
    ''' </summary>
    Private visit_key As Short
    Private visit_revno As Short
    Private vstr_typ As Short
    '
    '   If tobe_Updated is set to TRUE at any point during the processing in this
    '   screen when the Teacher submits the Visit_Log record for this visit.
    '
    Private tobe_Updated As Boolean
    '
    '   If log_review is set to false, we are either entering this screen for the
    '   first time, in which case nothing was displayed, or we have already cycled
    '   through the log and viewed everything, and we don't want to do that any more.
    '   We will keep track of pages with a control array corresponding to the Notebook
    '   tab control array - if the Notebook control array bound = 0, then the page
    '   never was displayed, so we can update the page and clear the Notebook control
    '   array.
    '
    Private log_review As Boolean
    '
    '   We need to know if this is a new record or if it is an update, because if we
    '   decide to update existing records that have missing values (e.g., due to a
    '   change or addition of a data element), we will not want to re-initialize the
    '   value...we will be exiting the screen without having saved the values.
    '
    Private isNewVrec As Boolean
    '
    '   In some cases, we have to call the Indexed Property Let procedures to populate
    '   appropriately (in Visit_Log), but setting a flag in those procedures as each
    '   TextBox gets entered takes a lot of time (a couple of seconds).  We'd rather
    '   let the PropLets blissfully run; and when they finish, they'll Call a Sub and
    '   we set this flag in there to get us through Form_Load successfully.
    '
    Private StartUp_Shutdown As Boolean
    '
    '   The Main Form has determined if this Visit_Log record is editable at the current
    '   site, and it know things about the user's access level.  That is the controlling
    '   factor and it passes into this Form an Editable Flag.
    '
    '   'is_editable' indicates whether the current record CAN BE EDITED based on Privacy
    '   reasons (Nav has timed out, person trying to enter data does not have needed
    '   Privilege to change the record, etc.).  If 'is_editable' = FALSE, then we disable
    '   the Command Button (if any) on the screen and the visit cannot be updated.  However,
    '   we have to know if Edit is OK BUT the Very First time that we enter the screen,
    '   we have to realize that we should be able to enable (1) this record (2) this visit
    '   (3) the contact event (4) the time in/out, regardless of what the rest of the record
    '   holds.  However, if those values are missing, obviously the visit is not editable,
    '   so we have to know if we are HERE for the first time or not - if we are here for the
    '   first time and the record is not editable, we have to set the following controls
    '   [cbo_NurseInitials], [cbo_VisitType], [cbo_ReleaseTo], and [cbo_Contacted] off their
    '   'IsEnabled = False' state.
    '   The 'is_editable' value is set in SetVisitControlStates.
    '
    Private is_editable As Boolean
    '
    '   If the user requests that we treat this as ViewOnly with Print Capability, then is_editable
    '   is set False, because it cannot be updated, but the difference is that the Finished,
    '   ChgDocType, Re-Open, CHANGE (Interv, Orig vs. Release), Admin Change, Time In, Time Out buttons
    '   are disabled, as well as the Cancel button (this isn't closable - must select Finished).
    '   Which controls are disabled if ViewOnly is set
    Private is_ViewOnly As Boolean
    '
    '   prog_ctrl is set whenever program control of combo boxes or other non-text boxes is being
    '   done, so Text_Change & Datagrid_Change will know to bail out if we have the change routines
    '   checking the value of prog_ctrl (if prog_ctrl = false, we prog_ctrled the datagrid and the
    '   change routed called us back :()
    '
    '   progctrl is set in some code to get the same effect (checking some code that sets this flag).
    '
    Private progctrl, PrivChanged, OK2Proceed As Boolean
    ''' <summary>
    ''' prog_ctrl and progctrl are two separate fields. Setting one has no effect on code that tests
    ''' the other, so a guard must set the same flag its change handler reads. In VB.NET, progctrl,
    ''' PrivChanged and OK2Proceed on the line above are all Boolean and all start False.
    ''' </summary>
    Private prog_ctrl As Boolean
    '
    '   When the user enters a new Visit_No, it is checked, because if it has been used and it
    '   is for a visit_type that is not allowed to be duplicated, the user needs to correct the
    '   problem.  If validated is called, then checkVisitNo is set to True, so we will check later;
    '   but if we come around to check later and the user has not changed Visit_No (it is valid),
    '   there is no need to check it again.
    '
    Private checkVisitNo As Boolean
    '
    ' ...tab_VisDtl.GotFocus/TabItem loses focus, we set this to TRUE.  When the tabControl
    '   gets_focus, we check this and if it is TRUE, we call the LV SelectCurTab routine
    '   to set the active tab page.
    '
    Private flag_tabEntered As Boolean
    ''' <summary>
    ''' dateRecOpened, chkInReason and selectSubTab are Nothing until assigned. Comparing
    ''' dateRecOpened as a date needs an explicit parse, because string comparison orders it
    ''' character by character.
    ''' </summary>
    Private dateRecOpened As String
    Private chkInReason As String
    Private selectSubTab As String
    '
    ' ...Set up the objects used in this form as private variables so we can discuss
    '   them in multiple procedures, whether they initialize the object OR simply
    '   use it.
    Private cur_stud As Student
    ''' <summary>
    ''' cur_tchr and the other object fields below, like cur_stud above, are Nothing until the load
    ''' code creates them. Any member access before that throws NullReferenceException.
    ''' </summary>
    Private cur_tchr As Teacher
    Private visit_lst As Visit_Logs
    Public Property cur_visit As Visit_Log      ' Public, so that VisitDtl.xaml's bindings reach it
    Private meds_lst As Visit_Meds
    Private procs_lst As Visit_Procs
    Public Property spcls_lst As Visit_Spcls
    Private impAss_lst As Visit_ImpAsses
    Private IHPz As IHPs
    Private NoticesSent As ImmuNots
    '
    '   These object variables are used to hold copies of the Read_Only TextBox values,
    '   in an array of tuples, so that we can use them as Sources for Bindings
    Private disp_SL_Subjective As dispClrList
    Private disp_SL_Objective As dispClrList
    Private disp_SL_Interventions As dispClrList
    Private disp_SL_VisitResult As dispClrList
    Private disp_SL_PrivWho As dispSimpleList
    Private disp_SL_PrivWhy As dispSimpleList

    Private disp_AuxInfo As dispAuxInfo

    Private disp_IHPs As dispIHPDtls
    Private disp_Privs As dispPrivs

    Private disp_MedDoses As dispMedDoses
    Private disp_ProcDtls As dispProcDtls

    ''' <summary>
    ''' Collection(Of String) keeps items in the order they are added and allows duplicates. An
    ''' index into painScl follows that insertion order, starting at 0.
    ''' </summary>
    Private painScl As Collections.ObjectModel.Collection(Of String)

    Private inProc As ProgProc
    Private lastType As Integer
    Private lvTabWasLastKey As Boolean
    ''' <summary>
    ''' In VB.NET, each name in these two lists takes the declared Integer type. WPF reports window
    ''' positions and sizes as Double, so any such value stored here is rounded to a whole number.
    ''' For example, 120.6 becomes 121 and 120.5 becomes 120, because VB rounds halves to even.
    ''' </summary>
    Private lastTop, lastLeft As Integer
    Private lastHt, lastWid As Integer
    ''' <summary>
    ''' Decimal equality ignores trailing zeros, so Contains treats 98.6 and 98.60 as the same
    ''' entry. The list is Nothing until it is created, and Contains or Add on it before then
    ''' throws.
    ''' </summary>
    Private previouslyEntered As List(Of Decimal)
    '
    '   During processing, if one or more documents get changed/deleted, we put up the
    '   DialogBox to ask the user if they are sure, but they might hit [Escape] because
    '   of the timer, which jumps to the Summarized/Blank Selected Assessment Line, in some
    '   cases basically killing/blanking out what they were viewing...  We want to add the
    '   index of the document Selected before they hit the [Escape] to a list and if they
    '   want to delete the document, we will, but if they try to select another page while
    '   the list has entries in it, we will say, "Oh, are we going to ignore these
    '   changes/deletions...?"
    Private docs2BDeleted As List(Of String)
    '
    '   The privacy reviews of this visit (Fill_PrivacyHistory); closing a reviewed record adds one.
    Private revs As Visit_Reviews
    '
    '   The kinds of visit held in vstr_typ: a student's visit, a staff member's, an administrative task.
    Private Enum VisitStr As Short
        Appt = 0
        Staff = 1
        Group = 2
    End Enum
    '
    '   Set while the handler that owns it runs, so that the changes it makes don't run it again.
    Private procTimesBusy, contactedBusy, nurseInitsBusy, releaseToBusy, visitTypeBusy, bowelAmtBusy, bowelColorBusy, bowelConsistBusy, bowelOtherBusy, ketonesBusy, tempHowTakenBusy, urineClarityBusy, urineColorBusy As Boolean
    Private proc_med_check_chg, is_busy, is_printing As Boolean
    '
    '   Force Update Notices to be done anytime that you change ANY data for the
    '   Visit, if the parents have already been sent a notice.
#End Region

End Class
