-- The database of the program: the tables and the views that the program reads and writes.
-- Columns stand in the order the record classes write them (their INSERTs name no columns);
-- the primary keys are the keys the classes update and delete by.
-- A new database is made from this script.

CREATE TABLE Students (
    Student_Key int NOT NULL,
    School_No smallint,
    Student_ID varchar(255),
    Last_Name varchar(255),
    First_Name varchar(255),
    Middle_Initial varchar(255),
    Soundex varchar(255),
    Date_of_Birth datetime,
    Gender varchar(255),
    Yr_Started_K smallint,
    Teacher_Key int,
    SSN varchar(255),
    Enrolled datetime,
    Insurance_Type varchar(255),
    Picture_Loc varchar(255),
    Notes varchar(max),
    CustomYN_1 bit,
    CustomYN_2 bit,
    CustomYN_3 bit,
    Custom varchar(255),
    Custom_Date datetime,
    Last_Changed datetime,
    Custom2 varchar(255),
    Medicaid_No varchar(255),
    Last_School_No smallint,
    CustomYN_4 bit,
    Custom4 varchar(255),
    Custom_Date2 datetime,
    CONSTRAINT PK_Students PRIMARY KEY (Student_Key)
);

CREATE TABLE State_Immunizations (
    Immuniz_Code smallint NOT NULL,
    Immuniz_Name varchar(255),
    Required bit,
    Series smallint,
    By_Age smallint,
    Presentation_Order smallint,
    CONSTRAINT PK_State_Immunizations PRIMARY KEY (Immuniz_Code)
);

CREATE TABLE Teachers (
    School_No smallint NOT NULL,
    Teacher_Key int NOT NULL,
    Last_Name varchar(255),
    First_Name varchar(255),
    Middle_Initial varchar(255),
    Grade smallint,
    Grade_too smallint,
    Building varchar(255),
    Notes varchar(max),
    CONSTRAINT PK_Teachers PRIMARY KEY (School_No, Teacher_Key)
);

CREATE TABLE Schools (
    School_No smallint NOT NULL,
    School_Name varchar(255),
    Address1 varchar(255),
    Address2 varchar(255),
    City varchar(255),
    State varchar(255),
    Zip varchar(255),
    Phone varchar(255),
    Fax varchar(255),
    Email varchar(255),
    Nurse_Name varchar(255),
    Nurse_Initials varchar(255),
    Nurse_Phone varchar(255),
    Access_ID varchar(255),
    Access_Pswd varchar(255),
    CONSTRAINT PK_Schools PRIMARY KEY (School_No)
);

CREATE TABLE Users (
    School_No smallint NOT NULL,
    Initials varchar(255) NOT NULL,
    DateAdded datetime,
    User_Name varchar(255),
    Access_Level varchar(255),
    Password varchar(255),
    PswdChangeDate datetime,
    Position varchar(255),
    CONSTRAINT PK_Users PRIMARY KEY (School_No, Initials)
);

CREATE TABLE Contacts (
    Contact_Key int NOT NULL,
    Last_Name varchar(255),
    First_Name varchar(255),
    Middle_Initial varchar(255),
    LivesWith bit,
    Address1 varchar(255),
    Address2 varchar(255),
    City varchar(255),
    State varchar(255),
    Zip varchar(255),
    Email varchar(255),
    Home_Phone varchar(255),
    Office_Phone varchar(255),
    Office_Phone_ext varchar(255),
    Cell_Phone varchar(255),
    Pager varchar(255),
    Fax varchar(255),
    Last_Changed datetime,
    Notes varchar(max),
    CONSTRAINT PK_Contacts PRIMARY KEY (Contact_Key)
);

CREATE TABLE Contact_Keys (
    Source_Key int NOT NULL,
    Source_Type varchar(255) NOT NULL,
    Contact_Type varchar(255) NOT NULL,
    Contact_Key int NOT NULL,
    CONSTRAINT PK_Contact_Keys PRIMARY KEY (Source_Key, Source_Type, Contact_Type, Contact_Key)
);

CREATE TABLE AlertGeneral (
    Student_Key int NOT NULL,
    Alert_No smallint NOT NULL,
    Alert_Type varchar(255),
    AlertAllergy varchar(255),
    StartDate datetime,
    EndDate datetime,
    PE_Excused bit,
    CONSTRAINT PK_AlertGeneral PRIMARY KEY (Student_Key, Alert_No)
);

CREATE TABLE AlertNotes (
    Student_Key int NOT NULL,
    Alert_No smallint NOT NULL,
    Seq_No smallint NOT NULL,
    School_No smallint,
    Confidential bit,
    NurseInitials varchar(255),
    DateOfEntry datetime,
    Last_Changed datetime,
    Notes varchar(max),
    CONSTRAINT PK_AlertNotes PRIMARY KEY (Student_Key, Alert_No, Seq_No)
);

CREATE TABLE MedsList (
    Med_Key smallint NOT NULL,
    Med_Code varchar(255),
    Description varchar(255),
    Prescription smallint,
    Presentation_Order smallint,
    CONSTRAINT PK_MedsList PRIMARY KEY (Med_Key)
);

CREATE TABLE MedGeneral (
    Student_Key int NOT NULL,
    Med_Key smallint NOT NULL,
    Med_No int NOT NULL,
    Strength varchar(255),
    Phys_Sig bit,
    Parent_Sig bit,
    Student_Take_Home bit,
    Instructions varchar(max),
    SHARS_Reimb bit,
    Doc_Seq_No int,
    CONSTRAINT PK_MedGeneral PRIMARY KEY (Student_Key, Med_Key, Med_No)
);

CREATE TABLE MedDoses (
    Student_Key int NOT NULL,
    Med_Key smallint NOT NULL,
    Med_No int NOT NULL,
    DoseTime_No smallint NOT NULL,
    Seq_No smallint NOT NULL,
    Dose_No int,
    Dosage varchar(255),
    Time_Of_Day smallint,
    Frequency varchar(255),
    StartDate datetime,
    EndDate datetime,
    Route varchar(255),
    CONSTRAINT PK_MedDoses PRIMARY KEY (Student_Key, Med_Key, Med_No, DoseTime_No, Seq_No)
);

CREATE TABLE MedTrack (
    Student_Key int NOT NULL,
    Med_Key smallint NOT NULL,
    Med_No int NOT NULL,
    Brought_Date datetime NOT NULL,
    Seq_No smallint NOT NULL,
    Expiration_Date datetime,
    Start_Level decimal(9, 2),
    Current_Level decimal(9, 2),
    Brought_By varchar(255),
    Disposition varchar(255),
    CONSTRAINT PK_MedTrack PRIMARY KEY (Student_Key, Med_Key, Med_No, Brought_Date, Seq_No)
);

CREATE TABLE SlidingScales (
    Student_Key int NOT NULL,
    Seq_No smallint NOT NULL,
    Ref_Key smallint,
    Ref_No int,
    Ref_Seq_No int,
    Range_Amts varchar(max),
    AutoCalc bit,
    BG_Target int,
    BG_CorrectionFactor1 int,
    BG_Threshhold1 int,
    BG_AdminAfterHrs decimal(9, 2),
    BG_CorrectionFactor2 int,
    BG_Threshhold2 int,
    CarbCoverage int,
    Notes varchar(max),
    Unit4CorFac decimal(9, 2),
    Unit4CarbCnt decimal(9, 2),
    CONSTRAINT PK_SlidingScales PRIMARY KEY (Student_Key, Seq_No)
);

CREATE TABLE Immunizations (
    Student_Key int NOT NULL,
    Immuniz_Code smallint NOT NULL,
    Treatment_No smallint NOT NULL,
    Exemption varchar(255),
    Immunized_On datetime,
    Deferral_Date datetime,
    Exemption_Date datetime,
    Imm_Result varchar(255),
    CONSTRAINT PK_Immunizations PRIMARY KEY (Student_Key, Immuniz_Code, Treatment_No)
);

CREATE TABLE ImmunNotice (
    Student_Key int NOT NULL,
    Notice_No smallint NOT NULL,
    Notice_Date datetime,
    Immunizations varchar(max),
    Additional_Text varchar(max),
    SentBy_Inits varchar(255),
    CONSTRAINT PK_ImmunNotice PRIMARY KEY (Student_Key, Notice_No)
);

CREATE TABLE Screenings (
    Student_Key int NOT NULL,
    Screening_Type varchar(255) NOT NULL,
    Screening_Date datetime NOT NULL,
    Screening_Measure varchar(255) NOT NULL,
    Screening_Value varchar(255),
    Referred bit,
    Under_Care varchar(255),
    Completed bit,
    Administered_By varchar(255),
    Condition varchar(255),
    ExtraInfo varchar(max),
    Notes varchar(max),
    Last_Changed datetime,
    Result varchar(255),
    School_No smallint,
    ReScreen bit,
    TestRes1 varchar(255),
    TestRes2 varchar(255),
    Device varchar(255),
    ListItems varchar(max),
    CONSTRAINT PK_Screenings PRIMARY KEY (Student_Key, Screening_Type, Screening_Date, Screening_Measure)
);

CREATE TABLE HeightWeight (
    Gender varchar(255) NOT NULL,
    Age smallint NOT NULL,
    Measure_Type varchar(255) NOT NULL,
    Percentile smallint NOT NULL,
    Value float,
    CONSTRAINT PK_HeightWeight PRIMARY KEY (Gender, Age, Measure_Type, Percentile)
);

CREATE TABLE Procedures (
    Student_Key int NOT NULL,
    Proc_No smallint NOT NULL,
    Seq_No int NOT NULL,
    Time_Of_Day smallint,
    FromDate datetime,
    ToDate datetime,
    Frequency varchar(255),
    Med_OrdersOnFile bit,
    Parent_PermOnFile bit,
    SHARS_Reimb bit,
    Primary_Performer varchar(255),
    Backup_Performer varchar(255),
    Location varchar(255),
    Supplies_Location varchar(255),
    Latex_Allergy bit,
    Notes varchar(max),
    Changed_By varchar(255),
    ChangeDate datetime,
    SubType varchar(255),
    TextFld1 varchar(255),
    TextFld2 varchar(255),
    TextFld3 varchar(255),
    TextFld4 varchar(255),
    TextFld5 varchar(255),
    TextFld6 varchar(255),
    TextFld7 varchar(255),
    BoolFld1 bit,
    BoolFld2 bit,
    BoolFld3 bit,
    SelfCare varchar(255),
    Doc_Seq_No int,
    CONSTRAINT PK_Procedures PRIMARY KEY (Student_Key, Proc_No, Seq_No)
);

CREATE TABLE IHPs (
    Student_Key int NOT NULL,
    IHP_No smallint NOT NULL,
    Seq_No int NOT NULL,
    IHP_Name varchar(255),
    FromDate datetime,
    ToDate datetime,
    Created_By varchar(255),
    Med_OrdersOnFile bit,
    Notes varchar(max),
    Changed_By varchar(255),
    ChangeDate datetime,
    Visit_No smallint,
    Revision_No smallint,
    School_No smallint,
    CONSTRAINT PK_IHPs PRIMARY KEY (Student_Key, IHP_No, Seq_No)
);

CREATE TABLE Visit_Log (
    Student_Key int NOT NULL,
    Visit_No smallint NOT NULL,
    Revision_No smallint NOT NULL,
    Visit_Type varchar(255),
    On_Going smallint,
    Visit_Date datetime,
    Time_In smallint,
    Time_Out smallint,
    Admitted_By varchar(255),
    ReleaseTo varchar(255),
    Student_Explanation varchar(255),
    Pain_Level_In smallint,
    Pain_Level_Out smallint,
    Temperature float,
    Notes varchar(max),
    Last_Changed datetime,
    SentFrom varchar(255),
    Contacted varchar(255),
    School_No smallint,
    ShortDescrip varchar(255),
    VisitResult varchar(255),
    Recorded_By varchar(255),
    CONSTRAINT PK_Visit_Log PRIMARY KEY (Student_Key, Visit_No, Revision_No)
);

CREATE TABLE Visit_Meds (
    Student_Key int NOT NULL,
    Visit_No smallint NOT NULL,
    Revision_No smallint NOT NULL,
    Med_Key smallint NOT NULL,
    Med_No int NOT NULL,
    Med_Time smallint,
    Strength varchar(255),
    Dosage varchar(255),
    Administer_By varchar(255),
    Spec_Code varchar(255),
    Interventions varchar(max),
    Notes varchar(max),
    Instructions varchar(max),
    -- The dose given, which the record writes as Med_No; the visit window's check for a dose
    -- already given that day reads it as Dose_No. Computed, so the INSERTs pass it by.
    Dose_No AS (Med_No),
    CONSTRAINT PK_Visit_Meds PRIMARY KEY (Student_Key, Visit_No, Revision_No, Med_Key, Med_No)
);

CREATE TABLE Visit_Procs (
    Student_Key int NOT NULL,
    Visit_No smallint NOT NULL,
    Revision_No smallint NOT NULL,
    Proc_No smallint NOT NULL,
    Seq_No smallint NOT NULL,
    Proc_Start smallint,
    Proc_End smallint,
    Administer_By varchar(255),
    Notes varchar(max),
    Assisted varchar(255),
    Instructions varchar(max),
    CONSTRAINT PK_Visit_Procs PRIMARY KEY (Student_Key, Visit_No, Revision_No, Proc_No, Seq_No)
);

CREATE TABLE Visit_Review (
    Student_Key int NOT NULL,
    Visit_No smallint NOT NULL,
    Date_Time datetime NOT NULL,
    Review_Action varchar(255) NOT NULL,
    NurseInitials varchar(255),
    ForWhom varchar(255),
    Reason varchar(255),
    School_No smallint,
    CONSTRAINT PK_Visit_Review PRIMARY KEY (Student_Key, Visit_No, Date_Time, Review_Action)
);

CREATE TABLE Visit_Special (
    Student_Key int NOT NULL,
    Visit_No smallint NOT NULL,
    Revision_No smallint NOT NULL,
    Visit_Type varchar(255) NOT NULL,
    Measure_1 int,
    Measure_2 int,
    Notes varchar(max),
    ExtraInfo varchar(max),
    MoreData varchar(max),
    MoreData2 varchar(max),
    CONSTRAINT PK_Visit_Special PRIMARY KEY (Student_Key, Visit_No, Revision_No, Visit_Type)
);

CREATE TABLE Visit_ImpAssess (
    Student_Key int NOT NULL,
    Visit_No smallint NOT NULL,
    Revision_No smallint NOT NULL,
    AtRisk_Gen varchar(255),
    AtRisk_Eye varchar(255),
    AtRisk_Attn varchar(255),
    AtRisk_Clnc varchar(255),
    AtRisk_Imp varchar(255),
    MedStable varchar(255),
    ReferReason varchar(255),
    ReferBy varchar(255),
    Witnesses varchar(255),
    AdminPresent varchar(255),
    AssessLocation varchar(255),
    Unable2Assess varchar(255),
    Came2School varchar(255),
    AnswersID varchar(255),
    MedCondition varchar(255),
    MedConditionDenies bit,
    Medications varchar(255),
    MedicationsDenies bit,
    MedicationTime smallint,
    LastMeal varchar(255),
    LastMealTime smallint,
    LastSleptTime smallint,
    LastSleptDur decimal(9, 2),
    MentEmoStatus varchar(255),
    SpeechAssess varchar(255),
    BreathAssess varchar(255),
    PulseInitial smallint,
    GeneralNotes varchar(max),
    Eye_ContactsGlasses varchar(255),
    Eye_EqualTracking varchar(255),
    Eye_EqualPupilSize varchar(255),
    Eye_RestingNystagmus varchar(255),
    Eye_Conjunctiva varchar(255),
    Eye_GeneralObs varchar(255),
    Eye_OtherNotes varchar(max),
    Nyst_SmoothPursuit varchar(255),
    Nyst_MaxDeviation varchar(255),
    Nyst_OnsetOf varchar(255),
    Nyst_Vertical varchar(255),
    Nyst_Convergence varchar(255),
    EyePS_RoomLight_L decimal(9, 2),
    EyePS_RoomLight_R decimal(9, 2),
    EyePS_Darkness_L decimal(9, 2),
    EyePS_Darkness_R decimal(9, 2),
    EyePS_DirectLight_L decimal(9, 2),
    EyePS_DirectLight_R decimal(9, 2),
    EyePS_Reaction2Light varchar(255),
    EyePS_ReboundDilation varchar(255),
    Romberg_EyelidTremors varchar(255),
    Romberg_BodyTremors varchar(255),
    Romberg_SwaySide2Side varchar(255),
    Romberg_SwayFront2Back varchar(255),
    Romberg_SwayCircular varchar(255),
    Romberg_Estimated30Secs smallint,
    LegStand_SwayNo smallint,
    LegStand_UseArmsNo smallint,
    LegStand_HopsNo smallint,
    LegStand_FootDownNo smallint,
    Clinical_TongueLip varchar(255),
    Clinical_Nasal varchar(255),
    Clinical_Notes varchar(max),
    Romberg_SwaySide2Side_Dist smallint,
    Romberg_SwayFront2Back_Dist smallint,
    Romberg_SwayCircular_Dist smallint,
    PulseFinal smallint,
    Respirations smallint,
    BP_Systolic smallint,
    BP_Diastolic smallint,
    Temperature decimal(9, 2),
    CONSTRAINT PK_Visit_ImpAssess PRIMARY KEY (Student_Key, Visit_No, Revision_No)
);

CREATE TABLE To_Do (
    School_No smallint NOT NULL,
    Initials varchar(255) NOT NULL,
    Seq_No smallint NOT NULL,
    Status varchar(255),
    Status_Date datetime,
    Type varchar(255),
    ShortDescription varchar(255),
    Start_Date datetime,
    Start_Time smallint,
    Notify_Date datetime,
    Notify_Time smallint,
    Recurs varchar(255),
    Action varchar(255),
    Student_Key int,
    LongDescription varchar(max),
    CONSTRAINT PK_To_Do PRIMARY KEY (School_No, Initials, Seq_No)
);

CREATE TABLE TablesUpdated (
    Student_Key int NOT NULL,
    TableName varchar(255) NOT NULL,
    UpdatedOn datetime NOT NULL,
    Initials varchar(255) NOT NULL,
    SQL_Login varchar(255),
    ComputerName varchar(255),
    Notes varchar(max),
    CONSTRAINT PK_TablesUpdated PRIMARY KEY (Student_Key, TableName, UpdatedOn, Initials)
);

CREATE TABLE Lists (
    School_No smallint NOT NULL,
    Section_Name varchar(32) NOT NULL,
    Key_Name varchar(32) NOT NULL,
    Key_Value varchar(4096),
    CONSTRAINT PK_Lists PRIMARY KEY (School_No, Section_Name, Key_Name)
);
CREATE TABLE FormLetters (
    FormLetter_Name varchar(64) NOT NULL,
    FormLetter_Text varchar(8000),
    School_No smallint NOT NULL,
    FormLetter_Type varchar(32) NOT NULL,
    Seq_No smallint NOT NULL,
    CONSTRAINT PK_FormLetters PRIMARY KEY (School_No, FormLetter_Name, FormLetter_Type, Seq_No)
);

CREATE TABLE ExtDocuments (
    Student_Key int NOT NULL,
    Document_Type varchar(25) NOT NULL,
    Seq_No int NOT NULL,
    ShortDescription varchar(256),
    LongDescription varchar(4096),
    FileName varchar(128),
    FileExtension varchar(16),
    SaveDate datetime,
    LastChangeDate datetime,
    BlobData varbinary(max),
    CONSTRAINT PK_ExtDocuments PRIMARY KEY (Student_Key, Document_Type, Seq_No)
);

CREATE TABLE IHP_NicNocV4 (
    Student_Key int NOT NULL,
    IHP_No smallint NOT NULL,
    Seq_No int NOT NULL,
    Diagnosis_No int NOT NULL,
    Outcome_No int NOT NULL,
    iiFlag smallint NOT NULL,
    Intervention_No int NOT NULL,
    Activity_No int NOT NULL,
    CONSTRAINT PK_IHP_NicNocV4 PRIMARY KEY (Student_Key, IHP_No, Seq_No, Diagnosis_No, Outcome_No, iiFlag, Intervention_No, Activity_No)
);

CREATE TABLE Diagnoses (
    Diagnosis_No int NOT NULL,
    Diagnosis_Text varchar(255),
    CONSTRAINT PK_Diagnoses PRIMARY KEY (Diagnosis_No)
);

CREATE TABLE Outcomes (
    Outcome_No int NOT NULL,
    Outcome_Text varchar(255),
    Long_Descrip varchar(max),
    CONSTRAINT PK_Outcomes PRIMARY KEY (Outcome_No)
);

CREATE TABLE Interventions (
    Intervention_No int NOT NULL,
    Intervention_Text varchar(255),
    Long_Descrip varchar(max),
    CONSTRAINT PK_Interventions PRIMARY KEY (Intervention_No)
);

CREATE TABLE Activities (
    Intervention_No int NOT NULL,
    Activity_No int NOT NULL,
    Activity_Text varchar(max),
    Use_It bit,
    CONSTRAINT PK_Activities PRIMARY KEY (Intervention_No, Activity_No)
);

CREATE TABLE Indicators (
    Outcome_No int NOT NULL,
    Indicator_No int NOT NULL,
    Indicator_Text varchar(max),
    Scale_Code varchar(32),
    Use_It bit,
    CONSTRAINT PK_Indicators PRIMARY KEY (Outcome_No, Indicator_No)
);

CREATE TABLE Diag2Outc (
    Diagnosis_No int NOT NULL,
    Outcome_No int NOT NULL,
    Use_It bit,
    CONSTRAINT PK_Diag2Outc PRIMARY KEY (Diagnosis_No, Outcome_No)
);

CREATE TABLE Outc2Intv (
    Outcome_No int NOT NULL,
    Intervention_No int NOT NULL,
    Use_It bit,
    CONSTRAINT PK_Outc2Intv PRIMARY KEY (Outcome_No, Intervention_No)
);

CREATE TABLE NOC_Scales (
    Scale_Name varchar(32) NOT NULL,
    Code_1 varchar(64),
    Code_2 varchar(64),
    Code_3 varchar(64),
    Code_4 varchar(64),
    Code_5 varchar(64),
    CONSTRAINT PK_NOC_Scales PRIMARY KEY (Scale_Name)
);

CREATE TABLE Med_Codes (
    Med_Code varchar(255) NOT NULL,
    Description varchar(255),
    CONSTRAINT PK_Med_Codes PRIMARY KEY (Med_Code)
);

-- The highest revision of each visit.
CREATE VIEW vwHighest_RevNo AS
    SELECT Student_Key AS Stud_Key, Visit_No AS Vst_No, Max(Revision_No) AS Rev_No
    FROM Visit_Log
    GROUP BY Student_Key, Visit_No;

-- Each student's highest visit number among the Daily visits (the Missed Daily Visits list and
-- the reports join Visit_Log's Visit_No to Highest_Daily).
CREATE VIEW Highest_Daily_Visit AS
    SELECT Student_Key, Max(Visit_No) AS Highest_Daily
    FROM Visit_Log
    WHERE Visit_Type = 'Daily'
    GROUP BY Student_Key;

-- The schema's version, which Acc_DB.EstablishConnection reads.
INSERT INTO Lists VALUES (999, 'Version4', 'Number', '5.10.00');
