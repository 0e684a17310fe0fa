' Brings together several separate pieces of one program: a resource manager built on first use,
' user settings saved at shutdown, a table that picks which database each named list is read from,
' and plain data classes for report rows and report descriptors. clsIniLists reads its
' name-to-source pairs from the Lists table once, in its constructor. After that, GetSource and
' UpdateSource work only from memory. The first access to the settings through My.Settings
' registers the save-on-exit handler. Option Compare Text makes every = comparison of strings in
' the file case-insensitive, although clsIniLists also upper-cases both sides.
Option Compare Text
Option Explicit On

Imports System.Data.SqlClient

Imports System.Globalization
Imports System.Runtime.InteropServices

Imports NAV4_DBAcc
Imports Microsoft.Win32
Imports System.Configuration

Namespace My.Resources
''' <summary>
''' Gives typed access to the assembly's "DorvaLor.Resources" resource set, exposing only the
''' manager and the lookup culture.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
 Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
Friend Module Resources

    ''' <summary>
    ''' Stays Nothing until ResourceManager is first read, then holds the one instance reused for
    ''' every later lookup.
    ''' </summary>
    Private resourceMan As Global.System.Resources.ResourceManager

    ''' <summary>
    ''' Stays Nothing unless a caller sets Culture, and lookups made with a Nothing culture use the
    ''' current thread's UI culture.
    ''' </summary>
    Private resourceCulture As Global.System.Globalization.CultureInfo

    '<summary>
    '  Returns the cached ResourceManager instance used by this class.
    '</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            ' The manager is built on first demand rather than at module load, so the resource set
            ' is located only once something asks for it.
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                ' Lookups fail with MissingManifestResourceException when no resource with this
                ' base name is embedded in the assembly that declares Resources.
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("DorvaLor.Resources", GetType(Resources).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property

    '<summary>
    '  Overrides the current thread's CurrentUICulture property for all
    '  resource lookups using this strongly typed resource class.
    '</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Property Culture() As Global.System.Globalization.CultureInfo
        Get
            ' Returns the value last set, or Nothing if none was set.
            Return resourceCulture
        End Get
        Set(ByVal value As Global.System.Globalization.CultureInfo)
            ' Changes only the culture passed to resource lookups; the thread's own culture is
            ' left as it was.
            resourceCulture = value
        End Set
    End Property
End Module
End Namespace

Namespace My
<Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "17.5.0.0"), _
 Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
Partial Friend NotInheritable Class MySettings
  Inherits Global.System.Configuration.ApplicationSettingsBase

  ''' <summary>
  ''' Synchronized wraps the instance so that reads and writes from different threads are serialised
  ''' on one shared settings object, and Default always hands out this same wrapper.
  ''' </summary>
  Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
  ''' <summary>
  ''' Records whether the Shutdown handler has been attached, and is set to True only while holding
  ''' the lock below.
  ''' </summary>
  Private Shared addedHandler As Boolean

  Private Shared addedHandlerLockObject As New Object

  ''' <summary>
  ''' Runs at application shutdown and persists the user-scoped values only when
  ''' SaveMySettingsOnExit is on; otherwise changes since the last explicit Save are not written.
  ''' </summary>
  <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
  Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
    If My.Application.SaveMySettingsOnExit Then
      My.Settings.Save()
    End If
  End Sub
#End If
#End Region

  ''' <summary>
  ''' Single entry point to the settings; under the WindowsForms build the first call also hooks
  ''' saving to shutdown.
  ''' </summary>
  Public Shared ReadOnly Property [Default]() As MySettings
    Get

#If _MyType = "WindowsForms" Then
      ' Double-checked test: the unlocked check skips the lock once the handler is in place, and
      ' the second check inside the lock stops two threads that both passed the first check from
      ' attaching it twice, which would save twice at shutdown.
      If Not addedHandler Then
        SyncLock addedHandlerLockObject
          If Not addedHandler Then
            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
            addedHandler = True
          End If
        End SyncLock
      End If
#End If
      Return defaultInstance
    End Get
  End Property

  ''' <summary>
  ''' User-scoped, so each Windows user keeps a separate stored copy; the key string must match the
  ''' property name exactly, or the base indexer throws SettingsPropertyNotFoundException.
  ''' </summary>
  <Global.System.Configuration.UserScopedSettingAttribute(), _
   Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
   Global.System.Configuration.DefaultSettingValueAttribute("""""")> _
  Public Property CntsList() As String
    Get
      ' The base indexer loads values from the settings provider on first access and returns
      ' Object, which CType turns back into String.
      Return CType(Me("CntsList"), String)
    End Get
    Set(ByVal value As String)
      Me("CntsList") = value
    End Set
  End Property

  ''' <summary>
  ''' The _Data and _Dates settings for IncompCnts and IncompRecs are each one plain string with the
  ''' same quoted default text as CntsList, and any structure inside them is set by whatever code
  ''' writes them.
  ''' </summary>
  <Global.System.Configuration.UserScopedSettingAttribute(), _
   Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
   Global.System.Configuration.DefaultSettingValueAttribute("""""")> _
  Public Property IncompCnts_Data() As String
    Get
      Return CType(Me("IncompCnts_Data"), String)
    End Get
    Set(ByVal value As String)
      Me("IncompCnts_Data") = value
    End Set
  End Property

  <Global.System.Configuration.UserScopedSettingAttribute(), _
   Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
   Global.System.Configuration.DefaultSettingValueAttribute("""""")> _
  Public Property IncompCnts_Dates() As String
    Get
      Return CType(Me("IncompCnts_Dates"), String)
    End Get
    Set(ByVal value As String)
      Me("IncompCnts_Dates") = value
    End Set
  End Property

  <Global.System.Configuration.UserScopedSettingAttribute(), _
   Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
   Global.System.Configuration.DefaultSettingValueAttribute("""""")> _
  Public Property IncompRecs_Data() As String
    Get
      Return CType(Me("IncompRecs_Data"), String)
    End Get
    Set(ByVal value As String)
      Me("IncompRecs_Data") = value
    End Set
  End Property

  <Global.System.Configuration.UserScopedSettingAttribute(), _
   Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
   Global.System.Configuration.DefaultSettingValueAttribute("""""")> _
  Public Property IncompRecs_Dates() As String
    Get
      Return CType(Me("IncompRecs_Dates"), String)
    End Get
    Set(ByVal value As String)
      Me("IncompRecs_Dates") = value
    End Set
  End Property

  ''' <summary>
  ''' PrtRpt, ViewRpt, IncompRecs and PickList each get four Integer settings suffixed _Height,
  ''' _Width, _Top and _Left; PrtRpt and ViewRpt default to 500 by 500 at offset 100,100.
  ''' </summary>
  <Global.System.Configuration.UserScopedSettingAttribute(), _
   Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
   Global.System.Configuration.DefaultSettingValueAttribute("500")> _
  Public Property PrtRpt_Height() As Integer
    Get
      Return CType(Me("PrtRpt_Height"), Integer)
    End Get
    Set(ByVal value As Integer)
      ' Stored without any range check, so negative or very large values are kept exactly as
      ' given.
      Me("PrtRpt_Height") = value
    End Set
  End Property

  <Global.System.Configuration.UserScopedSettingAttribute(), _
   Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
   Global.System.Configuration.DefaultSettingValueAttribute("500")> _
  Public Property PrtRpt_Width() As Integer
    Get
      Return CType(Me("PrtRpt_Width"), Integer)
    End Get
    Set(ByVal value As Integer)
      Me("PrtRpt_Width") = value
    End Set
  End Property

  <Global.System.Configuration.UserScopedSettingAttribute(), _
   Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
   Global.System.Configuration.DefaultSettingValueAttribute("100")> _
  Public Property PrtRpt_Top() As Integer
    Get
      Return CType(Me("PrtRpt_Top"), Integer)
    End Get
    Set(ByVal value As Integer)
      Me("PrtRpt_Top") = value
    End Set
  End Property

  <Global.System.Configuration.UserScopedSettingAttribute(), _
   Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
   Global.System.Configuration.DefaultSettingValueAttribute("100")> _
  Public Property PrtRpt_Left() As Integer
    Get
      Return CType(Me("PrtRpt_Left"), Integer)
    End Get
    Set(ByVal value As Integer)
      Me("PrtRpt_Left") = value
    End Set
  End Property

  <Global.System.Configuration.UserScopedSettingAttribute(), _
   Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
   Global.System.Configuration.DefaultSettingValueAttribute("500")> _
  Public Property ViewRpt_Height() As Integer
    Get
      Return CType(Me("ViewRpt_Height"), Integer)
    End Get
    Set(ByVal value As Integer)
      Me("ViewRpt_Height") = value
    End Set
  End Property

  <Global.System.Configuration.UserScopedSettingAttribute(), _
   Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
   Global.System.Configuration.DefaultSettingValueAttribute("500")> _
  Public Property ViewRpt_Width() As Integer
    Get
      Return CType(Me("ViewRpt_Width"), Integer)
    End Get
    Set(ByVal value As Integer)
      Me("ViewRpt_Width") = value
    End Set
  End Property

  <Global.System.Configuration.UserScopedSettingAttribute(), _
   Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
   Global.System.Configuration.DefaultSettingValueAttribute("100")> _
  Public Property ViewRpt_Top() As Integer
    Get
      Return CType(Me("ViewRpt_Top"), Integer)
    End Get
    Set(ByVal value As Integer)
      Me("ViewRpt_Top") = value
    End Set
  End Property

  <Global.System.Configuration.UserScopedSettingAttribute(), _
   Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
   Global.System.Configuration.DefaultSettingValueAttribute("100")> _
  Public Property ViewRpt_Left() As Integer
    Get
      Return CType(Me("ViewRpt_Left"), Integer)
    End Get
    Set(ByVal value As Integer)
      Me("ViewRpt_Left") = value
    End Set
  End Property

  ''' <summary>
  ''' The IncompRecs defaults are smaller than the report ones: 300 high by 200 wide, still at
  ''' 100,100.
  ''' </summary>
  <Global.System.Configuration.UserScopedSettingAttribute(), _
   Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
   Global.System.Configuration.DefaultSettingValueAttribute("300")> _
  Public Property IncompRecs_Height() As Integer
    Get
      Return CType(Me("IncompRecs_Height"), Integer)
    End Get
    Set(ByVal value As Integer)
      Me("IncompRecs_Height") = value
    End Set
  End Property

  <Global.System.Configuration.UserScopedSettingAttribute(), _
   Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
   Global.System.Configuration.DefaultSettingValueAttribute("200")> _
  Public Property IncompRecs_Width() As Integer
    Get
      Return CType(Me("IncompRecs_Width"), Integer)
    End Get
    Set(ByVal value As Integer)
      Me("IncompRecs_Width") = value
    End Set
  End Property

  <Global.System.Configuration.UserScopedSettingAttribute(), _
   Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
   Global.System.Configuration.DefaultSettingValueAttribute("100")> _
  Public Property IncompRecs_Top() As Integer
    Get
      Return CType(Me("IncompRecs_Top"), Integer)
    End Get
    Set(ByVal value As Integer)
      Me("IncompRecs_Top") = value
    End Set
  End Property

  <Global.System.Configuration.UserScopedSettingAttribute(), _
   Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
   Global.System.Configuration.DefaultSettingValueAttribute("100")> _
  Public Property IncompRecs_Left() As Integer
    Get
      Return CType(Me("IncompRecs_Left"), Integer)
    End Get
    Set(ByVal value As Integer)
      Me("IncompRecs_Left") = value
    End Set
  End Property

  ''' <summary>
  ''' PickList uses the same 300 by 200 at 100,100 defaults as IncompRecs.
  ''' </summary>
  <Global.System.Configuration.UserScopedSettingAttribute(), _
   Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
   Global.System.Configuration.DefaultSettingValueAttribute("300")> _
  Public Property PickList_Height() As Integer
    Get
      Return CType(Me("PickList_Height"), Integer)
    End Get
    Set(ByVal value As Integer)
      Me("PickList_Height") = value
    End Set
  End Property

  <Global.System.Configuration.UserScopedSettingAttribute(), _
   Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
   Global.System.Configuration.DefaultSettingValueAttribute("200")> _
  Public Property PickList_Width() As Integer
    Get
      Return CType(Me("PickList_Width"), Integer)
    End Get
    Set(ByVal value As Integer)
      Me("PickList_Width") = value
    End Set
  End Property

  <Global.System.Configuration.UserScopedSettingAttribute(), _
   Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
   Global.System.Configuration.DefaultSettingValueAttribute("100")> _
  Public Property PickList_Top() As Integer
    Get
      Return CType(Me("PickList_Top"), Integer)
    End Get
    Set(ByVal value As Integer)
      Me("PickList_Top") = value
    End Set
  End Property

  <Global.System.Configuration.UserScopedSettingAttribute(), _
   Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
   Global.System.Configuration.DefaultSettingValueAttribute("100")> _
  Public Property PickList_Left() As Integer
    Get
      Return CType(Me("PickList_Left"), Integer)
    End Get
    Set(ByVal value As Integer)
      Me("PickList_Left") = value
    End Set
  End Property

  ''' <summary>
  ''' Unlike the list strings above, the default text for Email_Subject and Email_List carries no
  ''' quote characters.
  ''' </summary>
  <Global.System.Configuration.UserScopedSettingAttribute(), _
   Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
   Global.System.Configuration.DefaultSettingValueAttribute("")> _
  Public Property Email_Subject() As String
    Get
      Return CType(Me("Email_Subject"), String)
    End Get
    Set(ByVal value As String)
      Me("Email_Subject") = value
    End Set
  End Property

  <Global.System.Configuration.UserScopedSettingAttribute(), _
   Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
   Global.System.Configuration.DefaultSettingValueAttribute("")> _
  Public Property Email_List() As String
    Get
      Return CType(Me("Email_List"), String)
    End Get
    Set(ByVal value As String)
      Me("Email_List") = value
    End Set
  End Property

  ''' <summary>
  ''' Has the same user scope and quoted default text as CntsList.
  ''' </summary>
  <Global.System.Configuration.UserScopedSettingAttribute(), _
   Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
   Global.System.Configuration.DefaultSettingValueAttribute("""""")> _
  Public Property CntsListSI() As String
    Get
      Return CType(Me("CntsListSI"), String)
    End Get
    Set(ByVal value As String)
      Me("CntsListSI") = value
    End Set
  End Property

  ''' <summary>
  ''' The doubled quotes in the attribute put quote characters around Item in the default text.
  ''' </summary>
  <Global.System.Configuration.UserScopedSettingAttribute(), _
   Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
   Global.System.Configuration.DefaultSettingValueAttribute("""Item""")> _
  Public Property CntsOrder() As String
    Get
      Return CType(Me("CntsOrder"), String)
    End Get
    Set(ByVal value As String)
      Me("CntsOrder") = value
    End Set
  End Property

End Class
End Namespace

Namespace My
''' <summary>
''' HideModuleName lets callers write My.Settings without naming this module.
''' </summary>
<Global.Microsoft.VisualBasic.HideModuleNameAttribute(), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
Friend Module MySettingsProperty

  <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
  Friend ReadOnly Property Settings() As Global.DorvaLor.My.MySettings
    Get
      ' Routes through Default, so using My.Settings also triggers the one-time registration of
      ' the shutdown handler.
      Return Global.DorvaLor.My.MySettings.Default
    End Get
  End Property
End Module
End Namespace

''' <summary>
''' Maps each list key name from the Data_Source section of the Lists table to the database type the
''' list should be read from. lstItem and lstType are parallel, so index i in lstType is the source
''' for name i.
''' </summary>
Friend Class clsIniLists

  ''' <summary>
  ''' Holds trimmed, upper-cased Key_Name values in query order; duplicates are kept, but lookups
  ''' stop at the first match.
  ''' </summary>
  Private lstItem As New List(Of String)
  ''' <summary>
  ''' Holds one database type code per lstItem entry, at the same index.
  ''' </summary>
  Private lstType As New List(Of Short)
  ''' <summary>
  ''' True only in ODBC mode; both lists then stay empty and every lookup answers ODBC_Mode.
  ''' </summary>
  Private alwaysUseLocal As Boolean = False
  ''' <summary>
  ''' True for administrators outside ODBC mode; both lists then stay empty and every lookup answers
  ''' the current NA_Globals.DBType.
  ''' </summary>
  Private isAdmin As Boolean = False

  Public Sub New()
    If (NA_Globals.DBType = DB_Type.ODBC_Mode) Then
      'ini file is only local need
      alwaysUseLocal = True
      Exit Sub
    End If

    ' This test runs after the ODBC one, so an administrator in ODBC mode still gets
    ' alwaysUseLocal.
    If (NA_Globals.IsAdministrator) Then
      'if Admin then always use local DB as it is pointed to the Server INI
      isAdmin = True
      Exit Sub
    Else
      'lists are a server not local data source (sheeesh what a pain to keep different data out there and have to juggle it)
      alwaysUseLocal = False
    End If

    ' The query runs against this type, and it is also the type stored for "SERVER" entries and
    ' for unrecognised ones.
    Dim WorkingDB As Short = NA_Globals.DBType
    Dim UseServer As Boolean
    Dim qrystr As String
    Dim entryts As String
    Dim str As String
    Dim dr As SqlDataReader = Nothing

    ' Reads the UseServerSched flag from the local Lists. UseServer is True unless the value's
    ' first character is Y or T, and the test is case-sensitive because String.Contains ignores
    ' Option Compare Text.
    str = DB_Access.Get_from_Lists(DB_Type.ODBC_Mode, "Backup", "UseServerSched", "Y") : UseServer = Not ("YT".Contains(SharedFns.MaxLength(str, 1)))
    Try
      ' Reads only the site-wide rows (School_No 999) of the Data_Source section, and Nolock reads
      ' without waiting on other transactions' locks.
      qrystr = "Select Key_Name, Key_Value"
      qrystr += " From Lists (Nolock)"
      qrystr += " Where Section_Name = 'Data_Source'"
      qrystr += " And School_No = 999"

      dr = DB_Access.Run_SQL_Select(WorkingDB, qrystr)

      ' An empty result leaves both lists empty, so GetSource later falls back to
      ' NA_Globals.DBType for every name.
      If (dr.HasRows) Then
        Do While (dr.Read())
          ' Trimmed and upper-cased so later lookups match regardless of spacing or case.
          str = GenDB.CatchNullC(dr, 0).Trim().ToUpper
          lstItem.Add(str)
          ' When UseServer is set, any key beginning "BACKUP:" is forced to local whatever its
          ' stored value; for example "BACKUP:X" stored as SERVER maps to ODBC_Mode.
          If (UseServer AndAlso (SharedFns.MaxLength(str, 7) = "BACKUP:")) Then
            entryts = "LOCAL"
          Else
            entryts = GenDB.CatchNullC(dr, 1).Trim().ToUpper
          End If
          ' "SERVER" maps to WorkingDB, while "LOCAL" or any value starting with L (such as "LCL")
          ' maps to ODBC_Mode. Anything else, including an empty value, maps to WorkingDB.
          If (entryts = "SERVER") Then
            lstType.Add(WorkingDB)
          ElseIf (entryts = "LOCAL") Then
            lstType.Add(DB_Type.ODBC_Mode)
          ElseIf (entryts & " ").StartsWith("L") Then
            lstType.Add(DB_Type.ODBC_Mode)
          Else
            lstType.Add(WorkingDB)
          End If

        Loop
        Do_Events()
      End If
    Catch ex As Exception
      ' HandleError's return decides whether the exception propagates; if it does not, the object
      ' keeps whatever rows were loaded before the failure.
      rethrow = errhdlr.HandleError(Error_Handler.ErrActions.retNeg_one, 235470, "Error when attempting to get List data from database.", ex, "No remedy is available.", "clsIniLists:Initializer")
      If rethrow Then Throw
    Finally
      ' Runs on success and on failure, so the reader is closed even when the exception is
      ' rethrown.
      DB_Access.CloseDataReader(dr)
    End Try

  End Sub

  ''' <summary>
  ''' Returns the database type for a named list. With lstItem {"A","B"} and lstType {server type,
  ''' ODBC_Mode}, GetSource(" b ") gives ODBC_Mode, and GetSource("C") gives NA_Globals.DBType.
  ''' </summary>
  Public Function GetSource(ByVal listVal As String) As Short

    Dim cmpstr As String
    Dim cnt As Integer
    Dim seltype As Short

    ' Because of these early returns, the lists are never consulted in ODBC or admin mode.
    If (alwaysUseLocal) Then Return NAV4_DBAcc.DB_Type.ODBC_Mode
    If (isAdmin) Then Return NA_Globals.DBType

    cmpstr = listVal.Trim().ToUpper
    ' This fallback is read fresh on each call, whereas stored entries keep the WorkingDB captured
    ' at construction, so a later change to NA_Globals.DBType affects only names that are not
    ' found.
    seltype = NA_Globals.DBType

    For cnt = 0 To lstItem.Count - 1
      If (cmpstr = lstItem(cnt)) Then
        seltype = lstType(cnt)
        Exit For
      End If
    Next cnt

    Return seltype
  End Function

  ''' <summary>
  ''' Replaces the source of the first entry with a matching name and returns True. If no name
  ''' matches, it changes nothing and returns False, which always happens in ODBC or admin mode
  ''' because the lists are empty. Only memory changes, not the Lists table.
  ''' </summary>
  Public Function UpdateSource(ByVal listVal As String, ByVal DataVal As Short) As Boolean
    Dim idx As Integer
    Dim cmpstr As String
    Dim retVal As Boolean = False

    cmpstr = listVal.Trim().ToUpper
    For idx = 0 To lstItem.Count - 1
      If (cmpstr = lstItem(idx)) Then
        ' Removing and then adding or inserting at the same index puts DataVal where the old value
        ' was. With three entries and idx 2, the removal leaves Count at 2, so Add appends at
        ' position 2; with idx 0, Count 2 differs from 0, so Insert puts it at 0.
        lstType.RemoveAt(idx)
        If idx = lstType.Count Then
          lstType.Add(DataVal)
        Else
          lstType.Insert(idx, DataVal)
        End If
        retVal = True
        Exit For
      End If
    Next idx
    Return retVal
  End Function

End Class

''' <summary>
''' Holds one report row: a student's identity fields, T-prefixed name fields, a category and a
''' school number, with no validation on any of them.
''' </summary>
Public Class clsRptImmzRec
  ''' <summary>
  ''' Starts at -1, as does lclSchool_No, and both dates start at the same fixed literal, so a
  ''' record never filled in shows these values rather than the type defaults.
  ''' </summary>
  Private lclStudent_Key As Integer = -1
  Private lclLast_Name As String = ""
  Private lclFirst_Name As String = ""
  Private lclMiddle_Initial As String = ""
  Private lclStudent_ID As String = ""
  Private lclDate_of_Birth As Date = #1/1/1900#
  Private lclGender As String = ""
  Private lclYr_Started_K As Short = 0
  Private lclEnrolled As Date = #1/1/1900#
  Private lclTLast_Name As String = ""
  Private lclTFirst_Name As String = ""
  Private lclTMiddle_Initial As String = ""
  Private lclCategory As String = ""
  Private lclSchool_No As Short = -1

  Public Sub New()
    'no entry necessary
  End Sub
  Public Property Student_Key As Integer
    Get
      Return lclStudent_Key
    End Get
    Set(value As Integer)
      lclStudent_Key = value
    End Set
  End Property
  Public Property Last_Name As String
    Get
      Return lclLast_Name
    End Get
    Set(value As String)
      lclLast_Name = value
    End Set
  End Property
  Public Property First_Name As String
    Get
      Return lclFirst_Name
    End Get
    Set(value As String)
      lclFirst_Name = value
    End Set
  End Property
  Public Property Middle_Initial As String
    Get
      Return lclMiddle_Initial
    End Get
    Set(value As String)
      lclMiddle_Initial = value
    End Set
  End Property
  Public Property Student_ID As String
    Get
      Return lclStudent_ID
    End Get
    Set(value As String)
      lclStudent_ID = value
    End Set
  End Property
  Public Property Date_of_Birth As Date
    Get
      Return lclDate_of_Birth
    End Get
    Set(value As Date)
      lclDate_of_Birth = value
    End Set
  End Property
  Public Property Gender As String
    Get
      Return lclGender
    End Get
    Set(value As String)
      lclGender = value
    End Set
  End Property
  Public Property Yr_Started_K As Short
    Get
      Return lclYr_Started_K
    End Get
    Set(value As Short)
      lclYr_Started_K = value
    End Set
  End Property
  Public Property Enrolled As Date
    Get
      Return lclEnrolled
    End Get
    Set(value As Date)
      lclEnrolled = value
    End Set
  End Property
  Public Property TLast_Name As String
    Get
      Return lclTLast_Name
    End Get
    Set(value As String)
      lclTLast_Name = value
    End Set
  End Property
  Public Property TFirst_Name As String
    Get
      Return lclTFirst_Name
    End Get
    Set(value As String)
      lclTFirst_Name = value
    End Set
  End Property
  Public Property TMiddle_Initial As String
    Get
      Return lclTMiddle_Initial
    End Get
    Set(value As String)
      lclTMiddle_Initial = value
    End Set
  End Property
  Public Property Category As String
    Get
      Return lclCategory
    End Get
    Set(value As String)
      lclCategory = value
    End Set
  End Property
  Public Property School_No As Short
    Get
      Return lclSchool_No
    End Get
    Set(value As Short)
      lclSchool_No = value
    End Set
  End Property


End Class

''' <summary>
''' A list of report rows that adds a way to copy out a single row.
''' </summary>
Public Class clsRptImmzRecs
  Inherits List(Of clsRptImmzRec)

  Public Sub New()
    'No entry necessary (currently)
  End Sub
  ''' <summary>
  ''' Builds an independent record from the element at indx by copying every property, so changing
  ''' the copy leaves the list's element unchanged. An indx outside 0 to Count-1 throws
  ''' ArgumentOutOfRangeException from the list indexer.
  ''' </summary>
  Public Function Clone(indx As Integer) As clsRptImmzRec
    Dim retval As New clsRptImmzRec
    With Me(indx)
      retval.Student_Key = .Student_Key
      retval.Last_Name = .Last_Name
      retval.First_Name = .First_Name
      retval.Middle_Initial = .Middle_Initial
      retval.Student_ID = .Student_ID
      retval.Date_of_Birth = .Date_of_Birth
      retval.Gender = .Gender
      retval.Yr_Started_K = .Yr_Started_K
      retval.Enrolled = .Enrolled
      retval.TLast_Name = .TLast_Name
      retval.TFirst_Name = .TFirst_Name
      retval.TMiddle_Initial = .TMiddle_Initial
      retval.Category = .Category
      retval.School_No = .School_No
    End With
    Return retval
  End Function

  ''' <summary>
  ''' Returns the inherited List Count, so callers get the same number as from the base property.
  ''' </summary>
  Public Function Count() As Integer
    Return MyBase.Count
  End Function

End Class


''' <summary>
''' Describes one report choice: its name, report type and subtype from INAReport, a sub-report
''' number, a position index, a short description and the table the report is based on.
''' </summary>
Public Class clsRptItem
  Private lclName As String = ""
  Private lclRptType As INAReport.INARptType
  Private lclRptSubType As INAReport.INARptSubType
  Private lclSubRptNo As Short
  ''' <summary>
  ''' Starts at 0, and the full constructor also sets it to 0.
  ''' </summary>
  Private lclIndex As Short = 0
  Private lclShortDescrip As String = ""
  ''' <summary>
  ''' Stays "Students" unless the full constructor supplies a different table.
  ''' </summary>
  Private lclMainTable As String = "Students"

  ''' <summary>
  ''' Leaves the type and subtype at their enum zero value and SubRptNo at 0.
  ''' </summary>
  Public Sub New()
    'no entry necessary
  End Sub
  ''' <summary>
  ''' Copies every argument into its field and always sets Index to 0, whatever the caller needs.
  ''' </summary>
  Public Sub New(inpName As String, inpRptType As NAV4_DBAcc.INAReport.INARptType, inpRptSubType As NAV4_DBAcc.INAReport.INARptSubType, inpSubRptNo As Short, inpDescrip As String,
                 inpMainTable As String)

    lclName = inpName
    lclRptType = inpRptType
    lclRptSubType = inpRptSubType
    lclSubRptNo = inpSubRptNo
    lclIndex = 0
    lclShortDescrip = inpDescrip
    lclMainTable = inpMainTable

  End Sub

  Public Property Index As Short
    Get
      Return lclIndex
    End Get
    Set(value As Short)
      If IsDBNull(value) Then lclIndex = 0 : Exit Property
      lclIndex = value
    End Set
  End Property

  Public Property MainTable As String
    Get
      Return lclMainTable
    End Get
    Set(value As String)
      If IsDBNull(value) Then lclMainTable = "Students" : Exit Property
      lclMainTable = value
    End Set
  End Property

  Public Property Name As String
    Get
      Return lclName
    End Get
    Set(value As String)
      If IsDBNull(value) Then lclName = "" : Exit Property
      lclName = value
    End Set
  End Property

  Public Property RptSubType As NAV4_DBAcc.INAReport.INARptSubType
    Get
      Return lclRptSubType
    End Get
    Set(value As NAV4_DBAcc.INAReport.INARptSubType)
      If IsDBNull(value) Then lclRptSubType = 0 : Exit Property
      lclRptSubType = value
    End Set
  End Property

  Public Property RptType As NAV4_DBAcc.INAReport.INARptType
    Get
      Return lclRptType
    End Get
    Set(value As NAV4_DBAcc.INAReport.INARptType)
      If IsDBNull(value) Then lclRptType = 0 : Exit Property
      lclRptType = value
    End Set
  End Property

  Public Property ShortDescrip As String
    Get
      Return lclShortDescrip
    End Get
    Set(value As String)
      If IsDBNull(value) Then lclShortDescrip = "" : Exit Property
      lclShortDescrip = value
    End Set
  End Property

  Public Property SubRptNo As Short
    Get
      Return lclSubRptNo
    End Get
    Set(value As Short)
      If IsDBNull(value) Then lclSubRptNo = 0 : Exit Property
      lclSubRptNo = value
    End Set
  End Property

End Class
