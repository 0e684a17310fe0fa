Option Compare Text

Imports System.Data.SqlClient
Imports System.Text

''' <summary>
''' Holds one visit's assessment record, keyed by Student_Key, Visit_No and Revision_No. The record
''' moves between a SqlDataReader row (FillSQL), a delimited text line (Text), an SQL SET/WHERE
''' fragment (BuildUpdateStatement) and a duplicate object (Copy). All four list the same 72 fields
''' in the same order: FillSQL column ordinals 0 to 71 match Text setter indexes 0 to 71. A field
''' added or moved must therefore be changed in every one of them. ComVisible(False) keeps the class
''' hidden from COM clients.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class Visit_ImpAss
Implements IdbTable

    ''' <summary>
    ''' Starts an unloaded record. Student_Key and Visit_No are -1, Revision_No is 0, strings are
    ''' empty and Booleans are False. The three Romberg distance fields and the four LegStand counts
    ''' also start at -1, while vital signs, times and the EyePS readings start at 0. Code that
    ''' reads a fresh object therefore sees -1 in the key and in those seven slots until FillSQL,
    ''' the Text setter or direct property sets replace it.
    ''' </summary>
    Public Sub New()
        lclStudent_Key = -1
        lclVisit_No = -1
        lclRevision_No = 0
        ' Fields are assigned directly here rather than through the properties, so parseStr and
        ' parseYN do not run. This changes nothing, because both return an empty string unchanged.
        lclAtRisk_Gen = ""
        lclAtRisk_Eye = ""
        lclAtRisk_Attn = ""
        lclAtRisk_Clnc = ""
        lclAtRisk_Imp = ""
        lclMedStable = ""
        lclReferReason = ""
        lclReferBy = ""
        lclWitnesses = ""
        lclAdminPresent = ""
        lclAssessLocation = ""
        lclUnable2Assess = ""
        lclCame2School = ""
        lclAnswersID = ""
        lclMedCondition = ""
        ' Both Denies flags start False, so a new record reports no denial until one is loaded.
        lclMedConditionDenies = False
        lclMedications = ""
        lclMedicationsDenies = False
        lclMedicationTime = 0
        lclLastMeal = ""
        lclLastMealTime = 0
        lclLastSleptTime = 0
        lclLastSleptDur = 0
        lclMentEmoStatus = ""
        lclSpeechAssess = ""
        lclBreathAssess = ""
        lclPulseInitial = 0
        lclGeneralNotes = ""
        lclEye_ContactsGlasses = ""
        lclEye_EqualTracking = ""
        lclEye_EqualPupilSize = ""
        lclEye_RestingNystagmus = ""
        lclEye_Conjunctiva = ""
        lclEye_GeneralObs = ""
        lclEye_OtherNotes = ""
        lclNyst_SmoothPursuit = ""
        lclNyst_MaxDeviation = ""
        lclNyst_OnsetOf = ""
        lclNyst_Vertical = ""
        lclNyst_Convergence = ""
        lclEyePS_RoomLight_L = 0
        lclEyePS_RoomLight_R = 0
        lclEyePS_Darkness_L = 0
        lclEyePS_Darkness_R = 0
        lclEyePS_DirectLight_L = 0
        lclEyePS_DirectLight_R = 0
        lclEyePS_Reaction2Light = ""
        lclEyePS_ReboundDilation = ""
        lclRomberg_EyelidTremors = ""
        lclRomberg_BodyTremors = ""
        lclRomberg_SwaySide2Side = ""
        ' Each _Dist companion starts at -1, independent of its Y/N sway flag, which starts empty.
        lclRomberg_SwaySide2Side_Dist = -1
        lclRomberg_SwayFront2Back = ""
        lclRomberg_SwayFront2Back_Dist = -1
        lclRomberg_SwayCircular = ""
        lclRomberg_SwayCircular_Dist = -1
        lclRomberg_Estimated30Secs = 0
        ' The four LegStand counts start at -1 rather than 0, unlike Romberg_Estimated30Secs just
        ' above.
        lclLegStand_SwayNo = -1
        lclLegStand_UseArmsNo = -1
        lclLegStand_HopsNo = -1
        lclLegStand_FootDownNo = -1
        ' The vital-sign fields all start at 0, and Temperature at a Decimal 0.
        lclPulseFinal = 0
        lclRespirations = 0
        lclBP_Systolic = 0
        lclBP_Diastolic = 0
        lclTemperature = 0
        lclClinical_TongueLip = ""
        lclClinical_Nasal = ""
        lclClinical_Notes = ""
    End Sub

#Region " Declarations "
    ''' <summary>
    ''' Student_Key is Int32, but Visit_No and Revision_No are Int16, so those two cannot exceed
    ''' 32767. FillSQL reads them through CatchNullS and the Text setter through UnPrep_FldS, which
    ''' match these narrower widths.
    ''' </summary>
    Private lclStudent_Key As Int32
    Private lclVisit_No, lclRevision_No As Int16
    ''' <summary>
    ''' The AtRisk fields only ever hold "Y", "N" or an empty string, because every assignment
    ''' through their properties passes parseYN.
    ''' </summary>
    Private lclAtRisk_Gen, lclAtRisk_Eye, lclAtRisk_Attn, lclAtRisk_Clnc As String
    Private lclAtRisk_Imp, lclMedStable, lclReferReason, lclReferBy As String
    Private lclWitnesses, lclAdminPresent, lclAssessLocation, lclUnable2Assess As String
    Private lclCame2School, lclAnswersID, lclMedCondition As String
    ''' <summary>
    ''' The two Denies flags are the only Boolean fields. FillSQL reads them with CatchNullB, and
    ''' the Text setter with UnPrep_FldB.
    ''' </summary>
    Private lclMedConditionDenies As Boolean
    Private lclMedications As String
    Private lclMedicationsDenies As Boolean
    ''' <summary>
    ''' MedicationTime, LastMealTime and LastSleptTime are Int16 with no range check in their
    ''' setters. Any Int16 value, negative ones included, is stored as given.
    ''' </summary>
    Private lclMedicationTime As Int16
    Private lclLastMeal As String
    Private lclLastMealTime, lclLastSleptTime As Int16
    ''' <summary>
    ''' LastSleptDur is Decimal, so it can carry a fraction the Int16 time fields cannot. FillSQL
    ''' reads it with CatchNullF, and the Text setter with UnPrep_FldR.
    ''' </summary>
    Private lclLastSleptDur As Decimal
    Private lclMentEmoStatus, lclSpeechAssess, lclBreathAssess As String
    Private lclPulseInitial As Int16
    ''' <summary>
    ''' Of these, only Eye_ContactsGlasses, Eye_EqualTracking, Eye_EqualPupilSize and
    ''' Eye_RestingNystagmus are normalized to Y/N. GeneralNotes, Eye_Conjunctiva, Eye_GeneralObs
    ''' and Eye_OtherNotes are length-capped free text.
    ''' </summary>
    Private lclGeneralNotes, lclEye_ContactsGlasses, lclEye_EqualTracking As String
    Private lclEye_EqualPupilSize, lclEye_RestingNystagmus, lclEye_Conjunctiva As String
    Private lclEye_GeneralObs, lclEye_OtherNotes As String
    ''' <summary>
    ''' The first three Nyst fields are free text capped at 4 characters. Nyst_Vertical and
    ''' Nyst_Convergence accept only "P", "N" or an empty string.
    ''' </summary>
    Private lclNyst_SmoothPursuit, lclNyst_MaxDeviation, lclNyst_OnsetOf As String
    Private lclNyst_Vertical, lclNyst_Convergence As String
    ''' <summary>
    ''' The six EyePS readings (room light, darkness and direct light, each L and R) are Decimal.
    ''' Their setters store them unchecked.
    ''' </summary>
    Private lclEyePS_RoomLight_L, lclEyePS_RoomLight_R, lclEyePS_Darkness_L As Decimal
    Private lclEyePS_Darkness_R, lclEyePS_DirectLight_L, lclEyePS_DirectLight_R As Decimal
    ''' <summary>
    ''' Reaction2Light is free text of up to 24 characters, while ReboundDilation is limited to "P",
    ''' "N" or an empty string.
    ''' </summary>
    Private lclEyePS_Reaction2Light, lclEyePS_ReboundDilation As String
    ''' <summary>
    ''' All five Romberg string fields pass parseYN, so they hold only "Y", "N" or an empty string.
    ''' The sway distances live in the separate Int16 _Dist fields below.
    ''' </summary>
    Private lclRomberg_EyelidTremors, lclRomberg_BodyTremors As String
    Private lclRomberg_SwaySide2Side, lclRomberg_SwayFront2Back As String
    Private lclRomberg_SwayCircular As String
    Private lclRomberg_Estimated30Secs As Int16
    Private lclLegStand_SwayNo, lclLegStand_UseArmsNo, lclLegStand_HopsNo As Int16
    Private lclLegStand_FootDownNo As Int16
    ''' <summary>
    ''' The clinical text fields have different caps: TongueLip and Nasal take 256 characters, Notes
    ''' takes 4096.
    ''' </summary>
    Private lclClinical_TongueLip, lclClinical_Nasal, lclClinical_Notes As String
    ''' <summary>
    ''' The three _Dist fields are declared last, and they also come after Clinical_Notes in every
    ''' field list. That position is indexes 64 to 66 in Text and FillSQL.
    ''' </summary>
    Private lclRomberg_SwaySide2Side_Dist As Int16
    Private lclRomberg_SwayFront2Back_Dist As Int16
    Private lclRomberg_SwayCircular_Dist As Int16
    ''' <summary>
    ''' Pulse, respiration and blood-pressure values are Int16 and stored unchecked. Nothing
    ''' compares BP_Systolic with BP_Diastolic.
    ''' </summary>
    Private lclPulseFinal, lclRespirations, lclBP_Systolic, lclBP_Diastolic As Int16
    Private lclTemperature As Decimal

#End Region

#Region " Public Properties "
    ''' <summary>
    ''' Trimmed, then cut to 64 characters. For example, "  Front office  " is stored as "Front
    ''' office".
    ''' </summary>
    Public Property AdminPresent As String
        Get
            Return lclAdminPresent
        End Get
        Set(value As String)
            lclAdminPresent = parseStr(value, 64)
        End Set
    End Property

    ''' <summary>
    ''' Although the name suggests an identifier, the setter passes the value through parseYN. Only
    ''' "Y", "N" or an empty string survives, so "yes" or "1" is stored as an empty string.
    ''' </summary>
    Public Property AnswersID As String
        Get
            Return lclAnswersID
        End Get
        Set(value As String)
            lclAnswersID = parseYN(value)
        End Set
    End Property

    Public Property AssessLocation As String
        Get
            Return lclAssessLocation
        End Get
        Set(value As String)
            lclAssessLocation = parseStr(value, 64)
        End Set
    End Property

    ''' <summary>
    ''' Same Y/N rule as the other AtRisk flags. Input "n" is stored as "N", and "no" as an empty
    ''' string.
    ''' </summary>
    Public Property AtRisk_Attn As String
        Get
            Return lclAtRisk_Attn
        End Get
        Set(value As String)
            lclAtRisk_Attn = parseYN(value)
        End Set
    End Property

    Public Property AtRisk_Clnc As String
        Get
            Return lclAtRisk_Clnc
        End Get
        Set(value As String)
            lclAtRisk_Clnc = parseYN(value)
        End Set
    End Property

    Public Property AtRisk_Eye As String
        Get
            Return lclAtRisk_Eye
        End Get
        Set(value As String)
            lclAtRisk_Eye = parseYN(value)
        End Set
    End Property

    Public Property AtRisk_Gen As String
        Get
            Return lclAtRisk_Gen
        End Get
        Set(value As String)
            lclAtRisk_Gen = parseYN(value)
        End Set
    End Property

    Public Property AtRisk_Imp As String
        Get
            Return lclAtRisk_Imp
        End Get
        Set(value As String)
            lclAtRisk_Imp = parseYN(value)
        End Set
    End Property

    ''' <summary>
    ''' Stored as given. No relation to BP_Systolic is enforced.
    ''' </summary>
    Public Property BP_Diastolic As Int16
        Get
            Return lclBP_Diastolic
        End Get
        Set(value As Int16)
            lclBP_Diastolic = value
        End Set
    End Property

    Public Property BP_Systolic As Int16
        Get
            Return lclBP_Systolic
        End Get
        Set(value As Int16)
            lclBP_Systolic = value
        End Set
    End Property

    ''' <summary>
    ''' Trimmed, then capped at 128 characters, the most common limit among the free-text
    ''' properties.
    ''' </summary>
    Public Property BreathAssess As String
        Get
            Return lclBreathAssess
        End Get
        Set(value As String)
            lclBreathAssess = parseStr(value, 128)
        End Set
    End Property

    ''' <summary>
    ''' Capped at 24 characters, the same as Eye_GeneralObs, EyePS_Reaction2Light and Unable2Assess.
    ''' </summary>
    Public Property Came2School As String
        Get
            Return lclCame2School
        End Get
        Set(value As String)
            lclCame2School = parseStr(value, 24)
        End Set
    End Property

    Public Property Clinical_Nasal As String
        Get
            Return lclClinical_Nasal
        End Get
        Set(value As String)
            lclClinical_Nasal = parseStr(value, 256)
        End Set
    End Property

    ''' <summary>
    ''' The longest text field, at 4096 characters after trimming. Text beyond that is dropped
    ''' silently, not rejected.
    ''' </summary>
    Public Property Clinical_Notes As String
        Get
            Return lclClinical_Notes
        End Get
        Set(value As String)
            lclClinical_Notes = parseStr(value, 4096)
        End Set
    End Property

    Public Property Clinical_TongueLip As String
        Get
            Return lclClinical_TongueLip
        End Get
        Set(value As String)
            lclClinical_TongueLip = parseStr(value, 256)
        End Set
    End Property

    ''' <summary>
    ''' Only 16 characters are kept after trimming. For example, "  reddened and watery  " is stored
    ''' as "reddened and wat".
    ''' </summary>
    Public Property Eye_Conjunctiva As String
        Get
            Return lclEye_Conjunctiva
        End Get
        Set(value As String)
            lclEye_Conjunctiva = parseStr(value, 16)
        End Set
    End Property

    ''' <summary>
    ''' Normalized through parseYN, so "Y", "N" or an empty string.
    ''' </summary>
    Public Property Eye_ContactsGlasses As String
        Get
            Return lclEye_ContactsGlasses
        End Get
        Set(value As String)
            lclEye_ContactsGlasses = parseYN(value)
        End Set
    End Property

    Public Property Eye_EqualPupilSize As String
        Get
            Return lclEye_EqualPupilSize
        End Get
        Set(value As String)
            lclEye_EqualPupilSize = parseYN(value)
        End Set
    End Property

    Public Property Eye_EqualTracking As String
        Get
            Return lclEye_EqualTracking
        End Get
        Set(value As String)
            lclEye_EqualTracking = parseYN(value)
        End Set
    End Property

    ''' <summary>
    ''' Trimmed, then cut to 24 characters.
    ''' </summary>
    Public Property Eye_GeneralObs As String
        Get
            Return lclEye_GeneralObs
        End Get
        Set(value As String)
            lclEye_GeneralObs = parseStr(value, 24)
        End Set
    End Property

    Public Property Eye_OtherNotes As String
        Get
            Return lclEye_OtherNotes
        End Get
        Set(value As String)
            lclEye_OtherNotes = parseStr(value, 256)
        End Set
    End Property

    Public Property Eye_RestingNystagmus As String
        Get
            Return lclEye_RestingNystagmus
        End Get
        Set(value As String)
            lclEye_RestingNystagmus = parseYN(value)
        End Set
    End Property

    ''' <summary>
    ''' Decimal EyePS readings have no clamping. A negative or very large value is stored and
    ''' serialized as given.
    ''' </summary>
    Public Property EyePS_Darkness_L As Decimal
        Get
            Return lclEyePS_Darkness_L
        End Get
        Set(value As Decimal)
            lclEyePS_Darkness_L = value
        End Set
    End Property

    Public Property EyePS_Darkness_R As Decimal
        Get
            Return lclEyePS_Darkness_R
        End Get
        Set(value As Decimal)
            lclEyePS_Darkness_R = value
        End Set
    End Property

    Public Property EyePS_DirectLight_L As Decimal
        Get
            Return lclEyePS_DirectLight_L
        End Get
        Set(value As Decimal)
            lclEyePS_DirectLight_L = value
        End Set
    End Property

    Public Property EyePS_DirectLight_R As Decimal
        Get
            Return lclEyePS_DirectLight_R
        End Get
        Set(value As Decimal)
            lclEyePS_DirectLight_R = value
        End Set
    End Property

    Public Property EyePS_Reaction2Light As String
        Get
            Return lclEyePS_Reaction2Light
        End Get
        Set(value As String)
            lclEyePS_Reaction2Light = parseStr(value, 24)
        End Set
    End Property

    ''' <summary>
    ''' Accepts only "P" or "N" after trimming, case-insensitively. Anything else, including "Y",
    ''' becomes an empty string. For example, " p " is stored as "P".
    ''' </summary>
    Public Property EyePS_ReboundDilation As String
        Get
            Return lclEyePS_ReboundDilation
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclEyePS_ReboundDilation = ""
            ElseIf "P" = value.Trim.ToUpper Then
                lclEyePS_ReboundDilation = "P"
            ElseIf "N" = value.Trim.ToUpper Then
                lclEyePS_ReboundDilation = "N"
            Else
                lclEyePS_ReboundDilation = ""
            End If
        End Set
    End Property

    Public Property EyePS_RoomLight_L As Decimal
        Get
            Return lclEyePS_RoomLight_L
        End Get
        Set(value As Decimal)
            lclEyePS_RoomLight_L = value
        End Set
    End Property

    Public Property EyePS_RoomLight_R As Decimal
        Get
            Return lclEyePS_RoomLight_R
        End Get
        Set(value As Decimal)
            lclEyePS_RoomLight_R = value
        End Set
    End Property

    ''' <summary>
    ''' Trimmed, then capped at 256 characters.
    ''' </summary>
    Public Property GeneralNotes As String
        Get
            Return lclGeneralNotes
        End Get
        Set(value As String)
            lclGeneralNotes = parseStr(value, 256)
        End Set
    End Property

    Public Property LastMeal As String
        Get
            Return lclLastMeal
        End Get
        Set(value As String)
            lclLastMeal = parseStr(value, 128)
        End Set
    End Property

    Public Property LastMealTime As Int16
        Get
            Return lclLastMealTime
        End Get
        Set(value As Int16)
            lclLastMealTime = value
        End Set
    End Property

    ''' <summary>
    ''' Fractional values survive here, unlike LastSleptTime and LastMealTime, which are Int16.
    ''' </summary>
    Public Property LastSleptDur As Decimal
        Get
            Return lclLastSleptDur
        End Get
        Set(value As Decimal)
            lclLastSleptDur = value
        End Set
    End Property

    Public Property LastSleptTime As Int16
        Get
            Return lclLastSleptTime
        End Get
        Set(value As Int16)
            lclLastSleptTime = value
        End Set
    End Property

    ''' <summary>
    ''' Starts at -1 in the constructor. Copy, Text and FillSQL carry whatever value is present, -1
    ''' included.
    ''' </summary>
    Public Property LegStand_FootDownNo As Int16
        Get
            Return lclLegStand_FootDownNo
        End Get
        Set(value As Int16)
            lclLegStand_FootDownNo = value
        End Set
    End Property

    Public Property LegStand_HopsNo As Int16
        Get
            Return lclLegStand_HopsNo
        End Get
        Set(value As Int16)
            lclLegStand_HopsNo = value
        End Set
    End Property

    Public Property LegStand_SwayNo As Int16
        Get
            Return lclLegStand_SwayNo
        End Get
        Set(value As Int16)
            lclLegStand_SwayNo = value
        End Set
    End Property

    Public Property LegStand_UseArmsNo As Int16
        Get
            Return lclLegStand_UseArmsNo
        End Get
        Set(value As Int16)
            lclLegStand_UseArmsNo = value
        End Set
    End Property

    ''' <summary>
    ''' Free text capped at 128 characters. It is independent of MedConditionDenies: nothing clears
    ''' one when the other is set.
    ''' </summary>
    Public Property MedCondition As String
        Get
            Return lclMedCondition
        End Get
        Set(value As String)
            lclMedCondition = parseStr(value, 128)
        End Set
    End Property

    Public Property MedConditionDenies As Boolean
        Get
            Return lclMedConditionDenies
        End Get
        Set(value As Boolean)
            lclMedConditionDenies = value
        End Set
    End Property

    Public Property Medications As String
        Get
            Return lclMedications
        End Get
        Set(value As String)
            lclMedications = parseStr(value, 128)
        End Set
    End Property

    Public Property MedicationsDenies As Boolean
        Get
            Return lclMedicationsDenies
        End Get
        Set(value As Boolean)
            lclMedicationsDenies = value
        End Set
    End Property

    Public Property MedicationTime As Int16
        Get
            Return lclMedicationTime
        End Get
        Set(value As Int16)
            lclMedicationTime = value
        End Set
    End Property

    ''' <summary>
    ''' Normalized through parseYN.
    ''' </summary>
    Public Property MedStable As String
        Get
            Return lclMedStable
        End Get
        Set(value As String)
            lclMedStable = parseYN(value)
        End Set
    End Property

    ''' <summary>
    ''' Capped at 400 characters after trimming, a limit shared by no other field.
    ''' </summary>
    Public Property MentEmoStatus As String
        Get
            Return lclMentEmoStatus
        End Get
        Set(value As String)
            lclMentEmoStatus = parseStr(value, 400)
        End Set
    End Property

    ''' <summary>
    ''' Same P/N rule as EyePS_ReboundDilation and Nyst_Vertical. Any value other than "P" or "N"
    ''' after trimming is stored as an empty string.
    ''' </summary>
    Public Property Nyst_Convergence As String
        Get
            Return lclNyst_Convergence
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclNyst_Convergence = ""
            ElseIf "P" = value.Trim.ToUpper Then
                lclNyst_Convergence = "P"
            ElseIf "N" = value.Trim.ToUpper Then
                lclNyst_Convergence = "N"
            Else
                lclNyst_Convergence = ""
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only 4 characters are kept. For example, "  45 degrees" is trimmed to "45 degrees" and then
    ''' cut to "45 d".
    ''' </summary>
    Public Property Nyst_MaxDeviation As String
        Get
            Return lclNyst_MaxDeviation
        End Get
        Set(value As String)
            lclNyst_MaxDeviation = parseStr(value, 4)
        End Set
    End Property

    Public Property Nyst_OnsetOf As String
        Get
            Return lclNyst_OnsetOf
        End Get
        Set(value As String)
            lclNyst_OnsetOf = parseStr(value, 4)
        End Set
    End Property

    ''' <summary>
    ''' Also capped at 4 characters, like Nyst_MaxDeviation and Nyst_OnsetOf.
    ''' </summary>
    Public Property Nyst_SmoothPursuit As String
        Get
            Return lclNyst_SmoothPursuit
        End Get
        Set(value As String)
            lclNyst_SmoothPursuit = parseStr(value, 4)
        End Set
    End Property

    Public Property Nyst_Vertical As String
        Get
            Return lclNyst_Vertical
        End Get
        Set(value As String)
            If IsDBNull(value) Then
                lclNyst_Vertical = ""
            ElseIf "P" = value.Trim.ToUpper Then
                lclNyst_Vertical = "P"
            ElseIf "N" = value.Trim.ToUpper Then
                lclNyst_Vertical = "N"
            Else
                lclNyst_Vertical = ""
            End If
        End Set
    End Property

    Public Property PulseFinal As Int16
        Get
            Return lclPulseFinal
        End Get
        Set(value As Int16)
            lclPulseFinal = value
        End Set
    End Property

    Public Property PulseInitial As Int16
        Get
            Return lclPulseInitial
        End Get
        Set(value As Int16)
            lclPulseInitial = value
        End Set
    End Property

    Public Property ReferBy As String
        Get
            Return lclReferBy
        End Get
        Set(value As String)
            lclReferBy = parseStr(value, 64)
        End Set
    End Property

    Public Property ReferReason As String
        Get
            Return lclReferReason
        End Get
        Set(value As String)
            lclReferReason = parseStr(value, 128)
        End Set
    End Property

    Public Property Respirations As Int16
        Get
            Return lclRespirations
        End Get
        Set(value As Int16)
            lclRespirations = value
        End Set
    End Property

    ''' <summary>
    ''' One of the three key parts used in the WHERE clause of BuildUpdateStatement. Changing it on
    ''' a loaded object makes the update target a different revision row.
    ''' </summary>
    Public Property Revision_No As Int16
        Get
            Return lclRevision_No
        End Get
        Set(value As Int16)
            If IsDBNull(value) Then
                lclRevision_No = 0
            Else
                lclRevision_No = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Normalized through parseYN.
    ''' </summary>
    Public Property Romberg_BodyTremors As String
        Get
            Return lclRomberg_BodyTremors
        End Get
        Set(value As String)
            lclRomberg_BodyTremors = parseYN(value)
        End Set
    End Property

    Public Property Romberg_Estimated30Secs As Int16
        Get
            Return lclRomberg_Estimated30Secs
        End Get
        Set(value As Int16)
            lclRomberg_Estimated30Secs = value
        End Set
    End Property

    Public Property Romberg_EyelidTremors As String
        Get
            Return lclRomberg_EyelidTremors
        End Get
        Set(value As String)
            lclRomberg_EyelidTremors = parseYN(value)
        End Set
    End Property

    ''' <summary>
    ''' The Y/N sway flag. The matching distance is the separate Int16 Romberg_SwayCircular_Dist.
    ''' </summary>
    Public Property Romberg_SwayCircular As String
        Get
            Return lclRomberg_SwayCircular
        End Get
        Set(value As String)
            lclRomberg_SwayCircular = parseYN(value)
        End Set
    End Property

    Public Property Romberg_SwayCircular_Dist As Int16
        Get
            Return lclRomberg_SwayCircular_Dist
        End Get
        Set(value As Int16)
            lclRomberg_SwayCircular_Dist = value
        End Set
    End Property

    Public Property Romberg_SwayFront2Back As String
        Get
            Return lclRomberg_SwayFront2Back
        End Get
        Set(value As String)
            lclRomberg_SwayFront2Back = parseYN(value)
        End Set
    End Property

    Public Property Romberg_SwayFront2Back_Dist As Int16
        Get
            Return lclRomberg_SwayFront2Back_Dist
        End Get
        Set(value As Int16)
            lclRomberg_SwayFront2Back_Dist = value
        End Set
    End Property

    Public Property Romberg_SwaySide2Side As String
        Get
            Return lclRomberg_SwaySide2Side
        End Get
        Set(value As String)
            lclRomberg_SwaySide2Side = parseYN(value)
        End Set
    End Property

    ''' <summary>
    ''' Starts at -1 and is stored unchecked.
    ''' </summary>
    Public Property Romberg_SwaySide2Side_Dist As Int16
        Get
            Return lclRomberg_SwaySide2Side_Dist
        End Get
        Set(value As Int16)
            lclRomberg_SwaySide2Side_Dist = value
        End Set
    End Property

    Public Property SpeechAssess As String
        Get
            Return lclSpeechAssess
        End Get
        Set(value As String)
            lclSpeechAssess = parseStr(value, 128)
        End Set
    End Property

    ''' <summary>
    ''' Declared Integer, the same type as the Int32 backing field. It is the first key part in both
    ''' the Text line and the WHERE clause.
    ''' </summary>
    Public Property Student_Key As Integer
        Get
            Return lclStudent_Key
        End Get
        Set(value As Integer)
            If IsDBNull(value) Then
                lclStudent_Key = -1
            Else
                lclStudent_Key = value
            End If
        End Set
    End Property

    Public Property Temperature As Decimal
        Get
            Return lclTemperature
        End Get
        Set(value As Decimal)
            lclTemperature = value
        End Set
    End Property

    ''' <summary>
    ''' A parameterized property that turns the record into one delimited line of 72 fields and
    ''' back. Field order here must match the Text setter's indexes, FillSQL's ordinals and
    ''' BuildUpdateStatement's column list. Each value is formatted by Prep_Fld and read back by the
    ''' UnPrep_Fld helper for its type.
    ''' </summary>
    Public Property Text(ByVal delim As String) As String
        Get
            Dim myDel As String
            Dim sBuf As New StringBuilder
            ' A comma delimiter gets a trailing space, so fields are joined by ", ". Any other
            ' delimiter, such as "|", is used exactly as passed.
            If delim = "," Then
                myDel = delim & " "
            Else
                myDel = delim
            End If
            ' The first field has no separator in front of it, and each later Append prefixes one.
            ' The 72 fields therefore yield 71 separators.
            sBuf.Append(Prep_Fld(Student_Key))
            sBuf.Append(myDel & Prep_Fld(Visit_No))
            sBuf.Append(myDel & Prep_Fld(Revision_No))
            sBuf.Append(myDel & Prep_Fld(AtRisk_Gen))
            sBuf.Append(myDel & Prep_Fld(AtRisk_Eye))
            sBuf.Append(myDel & Prep_Fld(AtRisk_Attn))
            sBuf.Append(myDel & Prep_Fld(AtRisk_Clnc))
            sBuf.Append(myDel & Prep_Fld(AtRisk_Imp))
            sBuf.Append(myDel & Prep_Fld(MedStable))
            sBuf.Append(myDel & Prep_Fld(ReferReason))
            sBuf.Append(myDel & Prep_Fld(ReferBy))
            sBuf.Append(myDel & Prep_Fld(Witnesses))
            sBuf.Append(myDel & Prep_Fld(AdminPresent))
            sBuf.Append(myDel & Prep_Fld(AssessLocation))
            sBuf.Append(myDel & Prep_Fld(Unable2Assess))
            sBuf.Append(myDel & Prep_Fld(Came2School))
            sBuf.Append(myDel & Prep_Fld(AnswersID))
            sBuf.Append(myDel & Prep_Fld(MedCondition))
            ' Boolean flags go through Prep_Fld like every other field, so their text form is
            ' whatever that helper produces for a Boolean.
            sBuf.Append(myDel & Prep_Fld(MedConditionDenies))
            sBuf.Append(myDel & Prep_Fld(Medications))
            sBuf.Append(myDel & Prep_Fld(MedicationsDenies))
            sBuf.Append(myDel & Prep_Fld(MedicationTime))
            sBuf.Append(myDel & Prep_Fld(LastMeal))
            sBuf.Append(myDel & Prep_Fld(LastMealTime))
            sBuf.Append(myDel & Prep_Fld(LastSleptTime))
            sBuf.Append(myDel & Prep_Fld(LastSleptDur))
            sBuf.Append(myDel & Prep_Fld(MentEmoStatus))
            sBuf.Append(myDel & Prep_Fld(SpeechAssess))
            sBuf.Append(myDel & Prep_Fld(BreathAssess))
            sBuf.Append(myDel & Prep_Fld(PulseInitial))
            sBuf.Append(myDel & Prep_Fld(GeneralNotes))
            sBuf.Append(myDel & Prep_Fld(Eye_ContactsGlasses))
            sBuf.Append(myDel & Prep_Fld(Eye_EqualTracking))
            sBuf.Append(myDel & Prep_Fld(Eye_EqualPupilSize))
            sBuf.Append(myDel & Prep_Fld(Eye_RestingNystagmus))
            sBuf.Append(myDel & Prep_Fld(Eye_Conjunctiva))
            sBuf.Append(myDel & Prep_Fld(Eye_GeneralObs))
            sBuf.Append(myDel & Prep_Fld(Eye_OtherNotes))
            sBuf.Append(myDel & Prep_Fld(Nyst_SmoothPursuit))
            sBuf.Append(myDel & Prep_Fld(Nyst_MaxDeviation))
            sBuf.Append(myDel & Prep_Fld(Nyst_OnsetOf))
            sBuf.Append(myDel & Prep_Fld(Nyst_Vertical))
            sBuf.Append(myDel & Prep_Fld(Nyst_Convergence))
            sBuf.Append(myDel & Prep_Fld(EyePS_RoomLight_L))
            sBuf.Append(myDel & Prep_Fld(EyePS_RoomLight_R))
            sBuf.Append(myDel & Prep_Fld(EyePS_Darkness_L))
            sBuf.Append(myDel & Prep_Fld(EyePS_Darkness_R))
            sBuf.Append(myDel & Prep_Fld(EyePS_DirectLight_L))
            sBuf.Append(myDel & Prep_Fld(EyePS_DirectLight_R))
            sBuf.Append(myDel & Prep_Fld(EyePS_Reaction2Light))
            sBuf.Append(myDel & Prep_Fld(EyePS_ReboundDilation))
            sBuf.Append(myDel & Prep_Fld(Romberg_EyelidTremors))
            sBuf.Append(myDel & Prep_Fld(Romberg_BodyTremors))
            sBuf.Append(myDel & Prep_Fld(Romberg_SwaySide2Side))
            sBuf.Append(myDel & Prep_Fld(Romberg_SwayFront2Back))
            sBuf.Append(myDel & Prep_Fld(Romberg_SwayCircular))
            sBuf.Append(myDel & Prep_Fld(Romberg_Estimated30Secs))
            sBuf.Append(myDel & Prep_Fld(LegStand_SwayNo))
            sBuf.Append(myDel & Prep_Fld(LegStand_UseArmsNo))
            sBuf.Append(myDel & Prep_Fld(LegStand_HopsNo))
            sBuf.Append(myDel & Prep_Fld(LegStand_FootDownNo))
            sBuf.Append(myDel & Prep_Fld(Clinical_TongueLip))
            sBuf.Append(myDel & Prep_Fld(Clinical_Nasal))
            sBuf.Append(myDel & Prep_Fld(Clinical_Notes))
            ' The distance and vital-sign fields follow Clinical_Notes at positions 64 to 71,
            ' matching the Text setter indexes and the FillSQL ordinals.
            sBuf.Append(myDel & Prep_Fld(Romberg_SwaySide2Side_Dist))
            sBuf.Append(myDel & Prep_Fld(Romberg_SwayFront2Back_Dist))
            sBuf.Append(myDel & Prep_Fld(Romberg_SwayCircular_Dist))
            sBuf.Append(myDel & Prep_Fld(PulseFinal))
            sBuf.Append(myDel & Prep_Fld(Respirations))
            sBuf.Append(myDel & Prep_Fld(BP_Systolic))
            sBuf.Append(myDel & Prep_Fld(BP_Diastolic))
            sBuf.Append(myDel & Prep_Fld(Temperature))
            ' Assigning to the property name sets the value the getter returns.
            Text = sBuf.ToString
        End Get
        Set(ByVal Value As String)
            ' Convert.ToChar(String) needs a string of exactly one character, so the setter only
            ' works with single-character delimiters. With "," the getter's ", " separators leave
            ' a leading space on every field after the first, and that space reaches the
            ' UnPrep_Fld helpers.
            Dim varList() As String = Value.Split(Convert.ToChar(delim))
            ' An upper bound of 71 means exactly 72 parts. A line with any other part count is
            ' ignored whole: no property changes and no exception is raised.
            If varList.GetUpperBound(0) = 71 Then
                Student_Key = UnPrep_FldI(varList(0))
                Visit_No = UnPrep_FldS(varList(1))
                Revision_No = UnPrep_FldS(varList(2))
                ' Every assignment goes through the property setters. Text read here is trimmed,
                ' length-capped or Y/N and P/N normalized exactly as direct assignments are.
                AtRisk_Gen = UnPrep_FldC(varList(3))
                AtRisk_Eye = UnPrep_FldC(varList(4))
                AtRisk_Attn = UnPrep_FldC(varList(5))
                AtRisk_Clnc = UnPrep_FldC(varList(6))
                AtRisk_Imp = UnPrep_FldC(varList(7))
                MedStable = UnPrep_FldC(varList(8))
                ReferReason = UnPrep_FldC(varList(9))
                ReferBy = UnPrep_FldC(varList(10))
                Witnesses = UnPrep_FldC(varList(11))
                AdminPresent = UnPrep_FldC(varList(12))
                AssessLocation = UnPrep_FldC(varList(13))
                Unable2Assess = UnPrep_FldC(varList(14))
                Came2School = UnPrep_FldC(varList(15))
                AnswersID = UnPrep_FldC(varList(16))
                MedCondition = UnPrep_FldC(varList(17))
                MedConditionDenies = UnPrep_FldB(varList(18))
                Medications = UnPrep_FldC(varList(19))
                MedicationsDenies = UnPrep_FldB(varList(20))
                MedicationTime = UnPrep_FldS(varList(21))
                LastMeal = UnPrep_FldC(varList(22))
                LastMealTime = UnPrep_FldS(varList(23))
                LastSleptTime = UnPrep_FldS(varList(24))
                LastSleptDur = UnPrep_FldR(varList(25))
                MentEmoStatus = UnPrep_FldC(varList(26))
                SpeechAssess = UnPrep_FldC(varList(27))
                BreathAssess = UnPrep_FldC(varList(28))
                PulseInitial = UnPrep_FldS(varList(29))
                GeneralNotes = UnPrep_FldC(varList(30))
                Eye_ContactsGlasses = UnPrep_FldC(varList(31))
                Eye_EqualTracking = UnPrep_FldC(varList(32))
                Eye_EqualPupilSize = UnPrep_FldC(varList(33))
                Eye_RestingNystagmus = UnPrep_FldC(varList(34))
                Eye_Conjunctiva = UnPrep_FldC(varList(35))
                Eye_GeneralObs = UnPrep_FldC(varList(36))
                Eye_OtherNotes = UnPrep_FldC(varList(37))
                Nyst_SmoothPursuit = UnPrep_FldC(varList(38))
                Nyst_MaxDeviation = UnPrep_FldC(varList(39))
                Nyst_OnsetOf = UnPrep_FldC(varList(40))
                Nyst_Vertical = UnPrep_FldC(varList(41))
                Nyst_Convergence = UnPrep_FldC(varList(42))
                ' Decimal fields are read with UnPrep_FldR here, while FillSQL uses CatchNullF for
                ' the same fields.
                EyePS_RoomLight_L = UnPrep_FldR(varList(43))
                EyePS_RoomLight_R = UnPrep_FldR(varList(44))
                EyePS_Darkness_L = UnPrep_FldR(varList(45))
                EyePS_Darkness_R = UnPrep_FldR(varList(46))
                EyePS_DirectLight_L = UnPrep_FldR(varList(47))
                EyePS_DirectLight_R = UnPrep_FldR(varList(48))
                EyePS_Reaction2Light = UnPrep_FldC(varList(49))
                EyePS_ReboundDilation = UnPrep_FldC(varList(50))
                Romberg_EyelidTremors = UnPrep_FldC(varList(51))
                Romberg_BodyTremors = UnPrep_FldC(varList(52))
                Romberg_SwaySide2Side = UnPrep_FldC(varList(53))
                Romberg_SwayFront2Back = UnPrep_FldC(varList(54))
                Romberg_SwayCircular = UnPrep_FldC(varList(55))
                Romberg_Estimated30Secs = UnPrep_FldS(varList(56))
                LegStand_SwayNo = UnPrep_FldS(varList(57))
                LegStand_UseArmsNo = UnPrep_FldS(varList(58))
                LegStand_HopsNo = UnPrep_FldS(varList(59))
                LegStand_FootDownNo = UnPrep_FldS(varList(60))
                Clinical_TongueLip = UnPrep_FldC(varList(61))
                Clinical_Nasal = UnPrep_FldC(varList(62))
                Clinical_Notes = UnPrep_FldC(varList(63))
                Romberg_SwaySide2Side_Dist = UnPrep_FldS(varList(64))
                Romberg_SwayFront2Back_Dist = UnPrep_FldS(varList(65))
                Romberg_SwayCircular_Dist = UnPrep_FldS(varList(66))
                PulseFinal = UnPrep_FldS(varList(67))
                Respirations = UnPrep_FldS(varList(68))
                BP_Systolic = UnPrep_FldS(varList(69))
                BP_Diastolic = UnPrep_FldS(varList(70))
                Temperature = UnPrep_FldR(varList(71))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Trimmed, then cut to 24 characters.
    ''' </summary>
    Public Property Unable2Assess As String
        Get
            Return lclUnable2Assess
        End Get
        Set(value As String)
            lclUnable2Assess = parseStr(value, 24)
        End Set
    End Property

    ''' <summary>
    ''' Part of the three-column key. It starts at -1 in the constructor.
    ''' </summary>
    Public Property Visit_No As Int16
        Get
            Return lclVisit_No
        End Get
        Set(value As Int16)
            If IsDBNull(value) Then
                lclVisit_No = -1
            Else
                lclVisit_No = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Trimmed, then capped at 128 characters.
    ''' </summary>
    Public Property Witnesses As String
        Get
            Return lclWitnesses
        End Get
        Set(value As String)
            lclWitnesses = parseStr(value, 128)
        End Set
    End Property

#End Region

#Region " Public Methods "
    ''' <summary>
    ''' Builds a new instance and copies all 72 fields through the public setters. The stored values
    ''' already passed parseStr, parseYN or the P/N rule, and applying those rules again leaves them
    ''' unchanged. A trimmed value within its limit stays the same, and "Y" stays "Y". The key is
    ''' copied too, so the copy's BuildUpdateStatement targets the same row as the original's.
    ''' </summary>
    Public Function Copy() As Visit_ImpAss
        Dim rtnObj As New Visit_ImpAss
        ' These assignments overwrite the new object's constructor defaults. A -1 survives only if
        ' the source still holds -1.
        rtnObj.Student_Key = lclStudent_Key
        rtnObj.Visit_No = lclVisit_No
        rtnObj.Revision_No = lclRevision_No
        rtnObj.AtRisk_Gen = lclAtRisk_Gen
        rtnObj.AtRisk_Eye = lclAtRisk_Eye
        rtnObj.AtRisk_Attn = lclAtRisk_Attn
        rtnObj.AtRisk_Clnc = lclAtRisk_Clnc
        rtnObj.AtRisk_Imp = lclAtRisk_Imp
        rtnObj.MedStable = lclMedStable
        rtnObj.ReferReason = lclReferReason
        rtnObj.ReferBy = lclReferBy
        rtnObj.Witnesses = lclWitnesses
        rtnObj.AdminPresent = lclAdminPresent
        rtnObj.AssessLocation = lclAssessLocation
        rtnObj.Unable2Assess = lclUnable2Assess
        rtnObj.Came2School = lclCame2School
        rtnObj.AnswersID = lclAnswersID
        rtnObj.MedCondition = lclMedCondition
        rtnObj.MedConditionDenies = lclMedConditionDenies
        rtnObj.Medications = lclMedications
        rtnObj.MedicationsDenies = lclMedicationsDenies
        rtnObj.MedicationTime = lclMedicationTime
        rtnObj.LastMeal = lclLastMeal
        rtnObj.LastMealTime = lclLastMealTime
        rtnObj.LastSleptTime = lclLastSleptTime
        rtnObj.LastSleptDur = lclLastSleptDur
        rtnObj.MentEmoStatus = lclMentEmoStatus
        rtnObj.SpeechAssess = lclSpeechAssess
        rtnObj.BreathAssess = lclBreathAssess
        rtnObj.PulseInitial = lclPulseInitial
        rtnObj.GeneralNotes = lclGeneralNotes
        rtnObj.Eye_ContactsGlasses = lclEye_ContactsGlasses
        rtnObj.Eye_EqualTracking = lclEye_EqualTracking
        rtnObj.Eye_EqualPupilSize = lclEye_EqualPupilSize
        rtnObj.Eye_RestingNystagmus = lclEye_RestingNystagmus
        rtnObj.Eye_Conjunctiva = lclEye_Conjunctiva
        rtnObj.Eye_GeneralObs = lclEye_GeneralObs
        rtnObj.Eye_OtherNotes = lclEye_OtherNotes
        rtnObj.Nyst_SmoothPursuit = lclNyst_SmoothPursuit
        rtnObj.Nyst_MaxDeviation = lclNyst_MaxDeviation
        rtnObj.Nyst_OnsetOf = lclNyst_OnsetOf
        rtnObj.Nyst_Vertical = lclNyst_Vertical
        rtnObj.Nyst_Convergence = lclNyst_Convergence
        rtnObj.EyePS_RoomLight_L = lclEyePS_RoomLight_L
        rtnObj.EyePS_RoomLight_R = lclEyePS_RoomLight_R
        rtnObj.EyePS_Darkness_L = lclEyePS_Darkness_L
        rtnObj.EyePS_Darkness_R = lclEyePS_Darkness_R
        rtnObj.EyePS_DirectLight_L = lclEyePS_DirectLight_L
        rtnObj.EyePS_DirectLight_R = lclEyePS_DirectLight_R
        rtnObj.EyePS_Reaction2Light = lclEyePS_Reaction2Light
        rtnObj.EyePS_ReboundDilation = lclEyePS_ReboundDilation
        rtnObj.Romberg_EyelidTremors = lclRomberg_EyelidTremors
        rtnObj.Romberg_BodyTremors = lclRomberg_BodyTremors
        rtnObj.Romberg_SwaySide2Side = lclRomberg_SwaySide2Side
        rtnObj.Romberg_SwayFront2Back = lclRomberg_SwayFront2Back
        rtnObj.Romberg_SwayCircular = lclRomberg_SwayCircular
        rtnObj.Romberg_Estimated30Secs = lclRomberg_Estimated30Secs
        rtnObj.LegStand_SwayNo = lclLegStand_SwayNo
        rtnObj.LegStand_UseArmsNo = lclLegStand_UseArmsNo
        rtnObj.LegStand_HopsNo = lclLegStand_HopsNo
        rtnObj.LegStand_FootDownNo = lclLegStand_FootDownNo
        rtnObj.Clinical_TongueLip = lclClinical_TongueLip
        rtnObj.Clinical_Nasal = lclClinical_Nasal
        rtnObj.Clinical_Notes = lclClinical_Notes
        rtnObj.Romberg_SwaySide2Side_Dist = lclRomberg_SwaySide2Side_Dist
        rtnObj.Romberg_SwayFront2Back_Dist = lclRomberg_SwayFront2Back_Dist
        rtnObj.Romberg_SwayCircular_Dist = lclRomberg_SwayCircular_Dist
        rtnObj.PulseFinal = lclPulseFinal
        rtnObj.Respirations = lclRespirations
        rtnObj.BP_Systolic = lclBP_Systolic
        rtnObj.BP_Diastolic = lclBP_Diastolic
        rtnObj.Temperature = lclTemperature
        Return rtnObj
    End Function
#End Region

#Region " Private Methods "
    ''' <summary>
    ''' Shared length rule for every free-text property. The value is trimmed first, so surrounding
    ''' blanks never count against fldLen, and then anything past fldLen characters is cut off. For
    ''' example, "   abcdef   " with fldLen 4 becomes "abcdef", then "abcd". An empty input returns
    ''' an empty string.
    ''' </summary>
    Private Function parseStr(ByVal value As String, ByVal fldLen As Integer) As String
        If IsDBNull(value) Then
            Return ""
        End If
        value = value.Trim
        If value.Length > fldLen Then
            value = value.Substring(0, fldLen)
        End If
        Return value
    End Function
    ''' <summary>
    ''' Shared rule for Y/N flags. Under Option Compare Text the comparisons below ignore case, so "
    ''' y " yields "Y". Any value that is not a single Y or N after trimming, such as "Yes", yields
    ''' an empty string.
    ''' </summary>
    Private Function parseYN(ByVal value As String) As String
        If IsDBNull(value) Then
            Return ""
        ElseIf "Y" = value.Trim.ToUpper Then
            Return "Y"
        ElseIf "N" = value.Trim.ToUpper Then
            Return "N"
        Else
            Return ""
        End If
    End Function
#End Region

    ''' <summary>
    ''' Returns only the SET and WHERE part of an update, starting with " SET ". The caller must
    ''' prepend the UPDATE keyword and the table name. The 69 non-key columns are listed in the same
    ''' order as the other field lists, each value formatted by Prep_Fld. Student_Key, Visit_No and
    ''' Revision_No appear only in the WHERE clause, so an update cannot change a row's key.
    ''' </summary>
    Public Function BuildUpdateStatement() As String Implements IdbTable.BuildUpdateStatement
        Dim rtnStr As New StringBuilder
        rtnStr.Append(" SET AtRisk_Gen = " & Prep_Fld(AtRisk_Gen))
        rtnStr.Append(", AtRisk_Eye = " & Prep_Fld(AtRisk_Eye))
        rtnStr.Append(", AtRisk_Attn = " & Prep_Fld(AtRisk_Attn))
        rtnStr.Append(", AtRisk_Clnc = " & Prep_Fld(AtRisk_Clnc))
        rtnStr.Append(", AtRisk_Imp = " & Prep_Fld(AtRisk_Imp))
        rtnStr.Append(", MedStable = " & Prep_Fld(MedStable))
        rtnStr.Append(", ReferReason = " & Prep_Fld(ReferReason))
        rtnStr.Append(", ReferBy = " & Prep_Fld(ReferBy))
        rtnStr.Append(", Witnesses = " & Prep_Fld(Witnesses))
        rtnStr.Append(", AdminPresent = " & Prep_Fld(AdminPresent))
        rtnStr.Append(", AssessLocation = " & Prep_Fld(AssessLocation))
        rtnStr.Append(", Unable2Assess = " & Prep_Fld(Unable2Assess))
        rtnStr.Append(", Came2School = " & Prep_Fld(Came2School))
        rtnStr.Append(", AnswersID = " & Prep_Fld(AnswersID))
        rtnStr.Append(", MedCondition = " & Prep_Fld(MedCondition))
        rtnStr.Append(", MedConditionDenies = " & Prep_Fld(MedConditionDenies))
        rtnStr.Append(", Medications = " & Prep_Fld(Medications))
        rtnStr.Append(", MedicationsDenies = " & Prep_Fld(MedicationsDenies))
        rtnStr.Append(", MedicationTime = " & Prep_Fld(MedicationTime))
        rtnStr.Append(", LastMeal = " & Prep_Fld(LastMeal))
        rtnStr.Append(", LastMealTime = " & Prep_Fld(LastMealTime))
        rtnStr.Append(", LastSleptTime = " & Prep_Fld(LastSleptTime))
        rtnStr.Append(", LastSleptDur = " & Prep_Fld(LastSleptDur))
        rtnStr.Append(", MentEmoStatus = " & Prep_Fld(MentEmoStatus))
        rtnStr.Append(", SpeechAssess = " & Prep_Fld(SpeechAssess))
        rtnStr.Append(", BreathAssess = " & Prep_Fld(BreathAssess))
        rtnStr.Append(", PulseInitial = " & Prep_Fld(PulseInitial))
        rtnStr.Append(", GeneralNotes = " & Prep_Fld(GeneralNotes))
        rtnStr.Append(", Eye_ContactsGlasses = " & Prep_Fld(Eye_ContactsGlasses))
        rtnStr.Append(", Eye_EqualTracking = " & Prep_Fld(Eye_EqualTracking))
        rtnStr.Append(", Eye_EqualPupilSize = " & Prep_Fld(Eye_EqualPupilSize))
        rtnStr.Append(", Eye_RestingNystagmus = " & Prep_Fld(Eye_RestingNystagmus))
        rtnStr.Append(", Eye_Conjunctiva = " & Prep_Fld(Eye_Conjunctiva))
        rtnStr.Append(", Eye_GeneralObs = " & Prep_Fld(Eye_GeneralObs))
        rtnStr.Append(", Eye_OtherNotes = " & Prep_Fld(Eye_OtherNotes))
        rtnStr.Append(", Nyst_SmoothPursuit = " & Prep_Fld(Nyst_SmoothPursuit))
        rtnStr.Append(", Nyst_MaxDeviation = " & Prep_Fld(Nyst_MaxDeviation))
        rtnStr.Append(", Nyst_OnsetOf = " & Prep_Fld(Nyst_OnsetOf))
        rtnStr.Append(", Nyst_Vertical = " & Prep_Fld(Nyst_Vertical))
        rtnStr.Append(", Nyst_Convergence = " & Prep_Fld(Nyst_Convergence))
        rtnStr.Append(", EyePS_RoomLight_L = " & Prep_Fld(EyePS_RoomLight_L))
        rtnStr.Append(", EyePS_RoomLight_R = " & Prep_Fld(EyePS_RoomLight_R))
        rtnStr.Append(", EyePS_Darkness_L = " & Prep_Fld(EyePS_Darkness_L))
        rtnStr.Append(", EyePS_Darkness_R = " & Prep_Fld(EyePS_Darkness_R))
        rtnStr.Append(", EyePS_DirectLight_L = " & Prep_Fld(EyePS_DirectLight_L))
        rtnStr.Append(", EyePS_DirectLight_R = " & Prep_Fld(EyePS_DirectLight_R))
        rtnStr.Append(", EyePS_Reaction2Light = " & Prep_Fld(EyePS_Reaction2Light))
        rtnStr.Append(", EyePS_ReboundDilation = " & Prep_Fld(EyePS_ReboundDilation))
        rtnStr.Append(", Romberg_EyelidTremors = " & Prep_Fld(Romberg_EyelidTremors))
        rtnStr.Append(", Romberg_BodyTremors = " & Prep_Fld(Romberg_BodyTremors))
        rtnStr.Append(", Romberg_SwaySide2Side = " & Prep_Fld(Romberg_SwaySide2Side))
        rtnStr.Append(", Romberg_SwayFront2Back = " & Prep_Fld(Romberg_SwayFront2Back))
        rtnStr.Append(", Romberg_SwayCircular = " & Prep_Fld(Romberg_SwayCircular))
        rtnStr.Append(", Romberg_Estimated30Secs = " & Prep_Fld(Romberg_Estimated30Secs))
        rtnStr.Append(", LegStand_SwayNo = " & Prep_Fld(LegStand_SwayNo))
        rtnStr.Append(", LegStand_UseArmsNo = " & Prep_Fld(LegStand_UseArmsNo))
        rtnStr.Append(", LegStand_HopsNo = " & Prep_Fld(LegStand_HopsNo))
        rtnStr.Append(", LegStand_FootDownNo = " & Prep_Fld(LegStand_FootDownNo))
        rtnStr.Append(", Clinical_TongueLip = " & Prep_Fld(Clinical_TongueLip))
        rtnStr.Append(", Clinical_Nasal = " & Prep_Fld(Clinical_Nasal))
        rtnStr.Append(", Clinical_Notes = " & Prep_Fld(Clinical_Notes))
        rtnStr.Append(", Romberg_SwaySide2Side_Dist = " & Prep_Fld(Romberg_SwaySide2Side_Dist))
        rtnStr.Append(", Romberg_SwayFront2Back_Dist = " & Prep_Fld(Romberg_SwayFront2Back_Dist))
        rtnStr.Append(", Romberg_SwayCircular_Dist = " & Prep_Fld(Romberg_SwayCircular_Dist))
        rtnStr.Append(", PulseFinal = " & Prep_Fld(PulseFinal))
        rtnStr.Append(", Respirations = " & Prep_Fld(Respirations))
        rtnStr.Append(", BP_Systolic = " & Prep_Fld(BP_Systolic))
        rtnStr.Append(", BP_Diastolic = " & Prep_Fld(BP_Diastolic))
        rtnStr.Append(", Temperature = " & Prep_Fld(Temperature))
        ' All three key parts are required to match, so only the one revision row is addressed. An
        ' object never loaded still carries Student_Key -1 and Visit_No -1 here.
        rtnStr.Append(" WHERE Student_Key = " & Prep_Fld(Student_Key))
        rtnStr.Append(" AND Visit_No = " & Prep_Fld(Visit_No))
        rtnStr.Append(" AND Revision_No = " & Prep_Fld(Revision_No))
        Return rtnStr.ToString
    End Function

    ''' <summary>
    ''' Loads the record from the current row of dr by column ordinal, not by name. The query's
    ''' select list must return these 72 columns in exactly this order, and the reader must already
    ''' be on a row. Values pass through the property setters, so database text is trimmed, capped
    ''' and normalized the same way as input from Text.
    ''' </summary>
    Public Sub FillSQL(ByRef dr As SqlDataReader) Implements IdbTable.FillSQL
        Student_Key = CatchNullI(dr, 0)
        Visit_No = CatchNullS(dr, 1)
        Revision_No = CatchNullS(dr, 2)
        ' The string helper's result goes through parseYN. A stored value such as "yes" is
        ' therefore loaded as an empty string, not kept.
        AtRisk_Gen = CatchNullC(dr, 3)
        AtRisk_Eye = CatchNullC(dr, 4)
        AtRisk_Attn = CatchNullC(dr, 5)
        AtRisk_Clnc = CatchNullC(dr, 6)
        AtRisk_Imp = CatchNullC(dr, 7)
        MedStable = CatchNullC(dr, 8)
        ReferReason = CatchNullC(dr, 9)
        ReferBy = CatchNullC(dr, 10)
        Witnesses = CatchNullC(dr, 11)
        AdminPresent = CatchNullC(dr, 12)
        AssessLocation = CatchNullC(dr, 13)
        Unable2Assess = CatchNullC(dr, 14)
        Came2School = CatchNullC(dr, 15)
        AnswersID = CatchNullC(dr, 16)
        MedCondition = CatchNullC(dr, 17)
        MedConditionDenies = CatchNullB(dr, 18)
        Medications = CatchNullC(dr, 19)
        MedicationsDenies = CatchNullB(dr, 20)
        MedicationTime = CatchNullS(dr, 21)
        LastMeal = CatchNullC(dr, 22)
        LastMealTime = CatchNullS(dr, 23)
        LastSleptTime = CatchNullS(dr, 24)
        ' Decimal columns are read with CatchNullF, and Int16 columns with CatchNullS.
        LastSleptDur = CatchNullF(dr, 25)
        MentEmoStatus = CatchNullC(dr, 26)
        SpeechAssess = CatchNullC(dr, 27)
        BreathAssess = CatchNullC(dr, 28)
        PulseInitial = CatchNullS(dr, 29)
        GeneralNotes = CatchNullC(dr, 30)
        Eye_ContactsGlasses = CatchNullC(dr, 31)
        Eye_EqualTracking = CatchNullC(dr, 32)
        Eye_EqualPupilSize = CatchNullC(dr, 33)
        Eye_RestingNystagmus = CatchNullC(dr, 34)
        Eye_Conjunctiva = CatchNullC(dr, 35)
        Eye_GeneralObs = CatchNullC(dr, 36)
        Eye_OtherNotes = CatchNullC(dr, 37)
        Nyst_SmoothPursuit = CatchNullC(dr, 38)
        Nyst_MaxDeviation = CatchNullC(dr, 39)
        Nyst_OnsetOf = CatchNullC(dr, 40)
        Nyst_Vertical = CatchNullC(dr, 41)
        Nyst_Convergence = CatchNullC(dr, 42)
        EyePS_RoomLight_L = CatchNullF(dr, 43)
        EyePS_RoomLight_R = CatchNullF(dr, 44)
        EyePS_Darkness_L = CatchNullF(dr, 45)
        EyePS_Darkness_R = CatchNullF(dr, 46)
        EyePS_DirectLight_L = CatchNullF(dr, 47)
        EyePS_DirectLight_R = CatchNullF(dr, 48)
        EyePS_Reaction2Light = CatchNullC(dr, 49)
        EyePS_ReboundDilation = CatchNullC(dr, 50)
        Romberg_EyelidTremors = CatchNullC(dr, 51)
        Romberg_BodyTremors = CatchNullC(dr, 52)
        Romberg_SwaySide2Side = CatchNullC(dr, 53)
        Romberg_SwayFront2Back = CatchNullC(dr, 54)
        Romberg_SwayCircular = CatchNullC(dr, 55)
        Romberg_Estimated30Secs = CatchNullS(dr, 56)
        LegStand_SwayNo = CatchNullS(dr, 57)
        LegStand_UseArmsNo = CatchNullS(dr, 58)
        LegStand_HopsNo = CatchNullS(dr, 59)
        LegStand_FootDownNo = CatchNullS(dr, 60)
        Clinical_TongueLip = CatchNullC(dr, 61)
        Clinical_Nasal = CatchNullC(dr, 62)
        Clinical_Notes = CatchNullC(dr, 63)
        ' Ordinals 64 to 71 must line up with the Text indexes and the SET column order.
        Romberg_SwaySide2Side_Dist = CatchNullS(dr, 64)
        Romberg_SwayFront2Back_Dist = CatchNullS(dr, 65)
        Romberg_SwayCircular_Dist = CatchNullS(dr, 66)
        PulseFinal = CatchNullS(dr, 67)
        Respirations = CatchNullS(dr, 68)
        BP_Systolic = CatchNullS(dr, 69)
        BP_Diastolic = CatchNullS(dr, 70)
        Temperature = CatchNullF(dr, 71)
    End Sub

    Public Sub GetSubData(ByVal dbTyp As Short) Implements IdbTable.GetSubData
    End Sub
    End Class
