' Saves a student's record or a single visit, with whichever child collections changed, as an
' encrypted text backup file, and reads such files back into live objects. Backup picks the kind
' of record. A private BkUp overload serializes it as a header followed by tagged records joined
' with recDelim, and GetFileName plus WriteBUFile put it on disk. The Restore overloads reverse
' this through ReadBUFile, merging each tagged record into the caller's objects. The list
' pendingRecs ties both sides together: every file named or restored during this object's life is
' recorded there, so later backups of the same student or visit overwrite one file, until Delete
' removes both the file and its entry.
Option Compare Text
Option Explicit On
Option Strict On

Imports System.IO
Imports NAV4_DBAcc
Imports DorvaLor

Public Class RecordBackup
	''' <summary>
	''' Every path in the class is built by plain concatenation with this folder, so it must always
	''' end with a directory separator; the default and the BackupFolder setter both keep that rule.
	''' </summary>
	Private lclBackupFolder As String = Directory.GetCurrentDirectory() & Path.DirectorySeparatorChar
	Private lclLastErrorText As String = ""
	''' <summary>
	''' Each record object writes and reads its fields joined by this single character through its
	''' Text property, while recDelim separates whole records in a file, so the two characters must
	''' differ.
	''' </summary>
	Private fldDelim As String = Convert.ToChar(164)
	Private recDelim As String = Convert.ToChar(187)
	''' <summary>
	''' Every backup file is written through Encrypt in WriteBUFile and read back through Decrypt in
	''' ReadBUFile.
	''' </summary>
	Private crypt As New CryptoMemoryStream()
	''' <summary>
	''' Backup sets the matching flag to True just before calling BkUp, and Delete clears it when
	''' that kind of backup is removed; BkUp writes nothing while its flag is False.
	''' </summary>
	Private ok2SaveSI As Boolean = False
	Private ok2SaveVL As Boolean = False
	''' <summary>
	''' Flat list of four-string groups: student key, type code ("SI", "VL" or other), secondary key
	''' (visit number, or empty for SI) and the bare file name. Every add and removal works on a
	''' whole group, so the count stays a multiple of four.
	''' </summary>
	Private pendingRecs As New List(Of String)

	''' <summary>
	''' Backup reads only these fields, which the *_Rec properties below get and replace; Backup
	''' itself takes no record arguments.
	''' </summary>
	Private lclstudRec As New Student
	Private lclvstRec As New Visit_Log
	Private lclvstMed As New Visit_Meds
	Private lclvstProc As New Visit_Procs
	Private lclvstSpcl As New Visit_Spcls
	Private lclvstImpAss As New Visit_ImpAsses

	Public Property BackupFolder As String
		Get
			Return lclBackupFolder
		End Get
		Set(val As String)
			' A blank name or a folder that does not exist falls back to the current directory,
			' and a missing trailing separator is added first, so "Backups" becomes "Backups" plus
			' the separator when that folder exists.
			If val.Trim.Length = 0 Then
				val = Directory.GetCurrentDirectory() & Path.DirectorySeparatorChar
			Else
				If Not val.EndsWith(Path.DirectorySeparatorChar) Then val &= Path.DirectorySeparatorChar
				If Not Directory.Exists(val) Then
					val = Directory.GetCurrentDirectory() & Path.DirectorySeparatorChar
				End If
			End If
			lclBackupFolder = val
		End Set
	End Property

	Public Property LastErrorText As String
		Get
			Return lclLastErrorText
		End Get
		Set(value As String)
			lclLastErrorText = value
		End Set
	End Property

	Public Property Student_Rec As Student
		Get
			Return lclstudRec
		End Get
		Set(value As Student)
			lclstudRec = value
		End Set
	End Property

	Public Property VisitImpAss_Rec As Visit_ImpAsses
		Get
			Return lclvstImpAss
		End Get
		Set(value As Visit_ImpAsses)
			lclvstImpAss = value
		End Set
	End Property

	Public Property VisitLog_Rec As Visit_Log
		Get
			Return lclvstRec
		End Get
		Set(value As Visit_Log)
			lclvstRec = value
		End Set
	End Property

	Public Property VisitMed_Rec As Visit_Meds
		Get
			Return lclvstMed
		End Get
		Set(value As Visit_Meds)
			lclvstMed = value
		End Set
	End Property

	Public Property VisitProc_Rec As Visit_Procs
		Get
			Return lclvstProc
		End Get
		Set(value As Visit_Procs)
			lclvstProc = value
		End Set
	End Property

	Public Property VisitSpcl_Rec As Visit_Spcls
		Get
			Return lclvstSpcl
		End Get
		Set(value As Visit_Spcls)
			lclvstSpcl = value
		End Set
	End Property

	''' <summary>
	''' typ selects what to save: "SI" writes lclstudRec and "VL" writes the visit records, with arg
	''' holding the change letters for the visit; any other typ does nothing. The comparison ignores
	''' case because of Option Compare Text. The Boolean from BkUp is not passed back, so failures
	''' show up only in the log.
	''' </summary>
	Public Sub Backup(ByVal typ As String, arg As String)
		If typ.ToUpper = "SI" Then
			' A student with key 0 or below is skipped entirely, and its flag stays as it was.
			If lclstudRec.Student_Key > 0 Then
				If uiTrace Then LogIt.LogMulti("RecordBackup.Backup: File to be backed up -- SI_" & lclstudRec.Student_Key.ToString)
				ok2SaveSI = True
				BkUp(lclstudRec)
			End If

		ElseIf typ.ToUpper = "VL" Then
			' Unlike SI, the key check happens inside BkUp, so this flag is set even when the
			' visit has no student key.
			ok2SaveVL = True
			If uiTrace Then LogIt.LogMulti("RecordBackup.Backup: File to be backed up -- VL_" & arg)
			BkUp(arg, lclvstRec, lclvstMed, lclvstProc, lclvstSpcl, lclvstImpAss)
		End If
	End Sub

	''' <summary>
	''' Builds one text block from the student and each child collection whose Modified flag is set,
	''' then writes it. Returns True when it wrote the file or had nothing to write (flag off, no
	''' key, nothing modified), and False when serialization or the write failed.
	''' </summary>
	Private Function BkUp(ByRef studRec As Student) As Boolean
		Dim e As Boolean = False
		Dim buTxt As String, x As Integer

		Try
			If ok2SaveSI Then
				If studRec.Student_Key > 0 AndAlso studRec.Modified("Any") Then
					' The header becomes element 0 after splitting, and both Restore overloads
					' start parsing at index 1, so it is never read back as data.
					buTxt = "Ver:5.12.03 Type:SI"
					buTxt &= recDelim & "Student:" & studRec.Text(fldDelim)
					' Each contact is written as a link record followed by its contact data
					' record; Restore needs this order because a Contact1 record can only attach
					' to a link already in Contax.
					If studRec.Modified("CONTAX") Then
						For x = 0 To studRec.Contax.Count - 1
							buTxt &= recDelim & "Contact0:" & studRec.Contax(x).Text(fldDelim)
							buTxt &= recDelim & "Contact1:" & studRec.Contax(x).ContactData.Text(fldDelim)
						Next
					End If
					If studRec.Modified("MEDZ") Then
						For x = 0 To studRec.Medz.Count - 1
							With studRec.Medz(x)
								' Doses and tracking entries follow their Med record, since
								' Restore drops any MedD or MedT whose parent Med is not yet
								' present.
								buTxt &= recDelim & "Med:" & .Text(fldDelim)
								For y = 0 To .Doses.Count - 1
									buTxt &= recDelim & "MedD:" & .Doses(y).Text(fldDelim)
								Next
								For y = 0 To .Tracking.Count - 1
									buTxt &= recDelim & "MedT:" & .Tracking(y).Text(fldDelim)
								Next
							End With
						Next
					End If
					If studRec.Modified("ALERTZ") Then
						For x = 0 To studRec.Alertz2.Count - 1
							With studRec.Alertz2(x)
								' Notes follow their alert for the same reason: Restore attaches a
								' note only to an alert already in Alertz2.
								buTxt &= recDelim & "Alert:" & .Text(fldDelim)
								For y = 0 To .Notes.Count - 1
									buTxt &= recDelim & "AlertNote:" & .Notes(y).Text(fldDelim)
								Next
							End With
						Next
					End If
					If studRec.Modified("IMMUNZ") Then
						For x = 0 To studRec.Immunz.Count - 1
							buTxt &= recDelim & "Immun:" & studRec.Immunz(x).Text(fldDelim)
						Next
					End If
					If studRec.Modified("SCREENZ") Then
						For x = 0 To studRec.Screenz.Count - 1
							buTxt &= recDelim & "Screening:" & studRec.Screenz(x).Text(fldDelim)
						Next
					End If
					If studRec.Modified("PROCS") Then
						For x = 0 To studRec.Procs.Count - 1
							buTxt &= recDelim & "Proc:" & studRec.Procs(x).Text(fldDelim)
						Next
					End If
					' The empty secondary key means any pending SI entry for this student matches,
					' so a restored or earlier backup file of the student is reused and
					' overwritten.
					Dim fn As String = GetFileName(studRec.Student_Key, "SI", "")
					If Not WriteBUFile(fn, buTxt) Then
						Return False
					End If
				End If
			End If
			' Also reached when nothing was written, so a skipped save is reported as success.
			e = True
		Catch ex As Exception
			LogIt.LogMulti("RecordBackup.Backup(Student): Error - " & ex.Message)
			e = False
		End Try
		Return e
	End Function

	''' <summary>
	''' Visit counterpart: chngd lists which child collections changed by letter, and the visit log
	''' itself is always written. Returns False for an empty chngd or a failed write, and True when
	''' the file was written or the flag or student key ruled out saving.
	''' </summary>
	Private Function BkUp(ByVal chngd As String,
						  ByRef vstRec As Visit_Log,
						  ByRef vstMed As Visit_Meds,
						  ByRef vstProc As Visit_Procs,
						  ByRef vstSpcl As Visit_Spcls,
						  ByRef impAssess As Visit_ImpAsses) As Boolean

		Dim buTxt As String, x As Integer
		Dim ok As Boolean = False

		If chngd.Trim.Length = 0 Then Return False

		Try
			If ok2SaveVL AndAlso vstRec.Student_Key > 0 Then
				buTxt = "Ver:5.12.03 Type:VL"
				buTxt &= recDelim & "Visit_Log:" & vstRec.Text(fldDelim)
				If chngd.Contains("M") Then
					For x = 0 To vstMed.Count - 1
						buTxt &= recDelim & "Visit_Med:" & vstMed(x).Text(fldDelim)
					Next
				End If
				If chngd.Contains("P") Then
					For x = 0 To vstProc.Count - 1
						buTxt &= recDelim & "Visit_Proc:" & vstProc(x).Text(fldDelim)
					Next
				End If
				If chngd.Contains("S") Then
					For x = 0 To vstSpcl.Count - 1
						buTxt &= recDelim & "Visit_Spcl:" & vstSpcl(x).Text(fldDelim)
					Next
				End If
				If chngd.Contains("I") Then
					For x = 0 To impAssess.Count - 1
						buTxt &= recDelim & "Visit_ImpAss:" & impAssess(x).Text(fldDelim)
					Next
				End If
				' The visit number is the secondary key, so each visit of a student gets its own
				' file, for example "RcdBU_123-7_VL_" plus the timestamp for student 123, visit 7.
				Dim fn As String = GetFileName(vstRec.Student_Key, "VL", vstRec.Visit_No.ToString)
				If WriteBUFile(fn, buTxt) Then
					ok = True
				Else
					ok = False
				End If
			Else
				ok = True
			End If
		Catch ex As Exception
			LogIt.LogMulti("RecordBackup.Backup(Visit_Log): Error - " & ex.Message)
			ok = False
		End Try
		Return ok
	End Function

	''' <summary>
	''' Deletes every backup file in the folder created earlier than dat, pending or not, without
	''' touching pendingRecs. One exception, such as from a locked file, ends the loop, so files
	''' later in the list stay until the next call.
	''' </summary>
	Public Sub ClearOldFiles(dat As DateTime)

		Try
			Dim flst() As String = GetFileList()
			Dim fn As String
			If flst.Length > 0 Then
				For Each fn In flst
					If dat > IO.File.GetCreationTime(fn) Then
						File.Delete(fn)
					End If
				Next
			End If

		Catch ex As Exception
			LogIt.LogMulti("RecordBackup.ClearOldFiles: Error - " & ex.Message)
		End Try
	End Sub

	''' <summary>
	''' Removes every pending group matching studKey and typ, and othKey too unless othKey is empty,
	''' deleting its file when it exists. Returns True if at least one group matched, and False when
	''' none did or a deletion kept failing.
	''' </summary>
	Public Function Delete(studKey As Integer,
						   typ As String,
						   othKey As String) As Boolean
		Dim e As Boolean = False

		Try

			' Walks the groups from the last one down so that removing a group does not shift any
			' group still to be visited; with 8 entries ndx takes 4 then 0, and with none the loop
			' does not run.
			For ndx As Integer = pendingRecs.Count - 4 To 0 Step -4
				If pendingRecs(ndx) = studKey.ToString AndAlso
				   pendingRecs(ndx + 1) = typ Then

					If othKey.Length = 0 OrElse pendingRecs(ndx + 2) = othKey Then

						If File.Exists(lclBackupFolder & pendingRecs(ndx + 3)) Then
							' Up to four attempts with a pause from Share_Rpts.Delay(0.5) between
							' them; after the fourth failure the exception is rethrown to the
							' outer handler, which ends the whole loop and returns False.
							For x = 0 To 3
								Try
									File.Delete(lclBackupFolder & pendingRecs(ndx + 3))
									If uiTrace Then LogIt.LogMulti("RecordBackup.Delete: File deleted -- " & lclBackupFolder & pendingRecs(ndx + 3))
									Exit For
								Catch ex2 As Exception
									If x = 3 Then
										LogIt.LogMulti("RecordBackup.Delete: Error(0) - " & ex2.Message)
										Throw
									End If
									Share_Rpts.Delay(0.5)
								End Try
							Next
						End If

						' Clearing the flag stops BkUp from writing this type again until Backup
						' sets it anew.
						If typ.ToUpper = "SI" Then
							ok2SaveSI = False

						ElseIf typ.ToUpper = "VL" Then
							ok2SaveVL = False
						End If

						If uiTrace Then LogIt.LogMulti("RecordBackup.Delete: Removing from collection -- " & pendingRecs(ndx + 3))
						' The group is removed even when its file was already gone. Each RemoveAt
						' shifts the next item down to ndx, so four calls at the same index remove
						' the whole group.
						pendingRecs.RemoveAt(ndx)
						pendingRecs.RemoveAt(ndx)
						pendingRecs.RemoveAt(ndx)
						pendingRecs.RemoveAt(ndx)


						e = True
					End If
				End If
			Next

		Catch ex As Exception
			LogIt.LogMulti("RecordBackup.Delete: Error(1) - " & ex.Message)
			e = False
		End Try

		Return e
	End Function

	''' <summary>
	''' Returns full paths of every backup file at the top level of the folder, with no filter by
	''' student or type.
	''' </summary>
	Public Function GetFileList() As String()
		Return Directory.GetFiles(lclBackupFolder,
							"RcdBU_*.txt",
							IO.SearchOption.TopDirectoryOnly)
	End Function

	''' <summary>
	''' For studKy 12 the wildcard is "RcdBU_12*.txt"; Like is case-insensitive under Option Compare
	''' Text, and [_-] lists two characters, so "RcdBU_12_SI_..." and "RcdBU_12-5_VL_..." pass while
	''' "RcdBU_123_SI_..." does not.
	''' </summary>
	Public Function GetFileList(studKy As Integer) As String()
		Dim flnm As String = "RcdBU_" & studKy.ToString & "*.txt"

		' The key must end at "_" (SI) or "-" (visit pieces), so student 12 does not get
		' the files of student 123.
		Return Array.FindAll(Directory.GetFiles(lclBackupFolder, flnm,
						   IO.SearchOption.TopDirectoryOnly),
						   Function(f) Path.GetFileName(f) Like "RcdBU_" & studKy.ToString & "[_-]*")
	End Function

	''' <summary>
	''' Reads a student backup and merges it into studRec: each record replaces the matching item in
	''' its collection or is appended, and the matching Modified flag is set so a later save sees
	''' what changed. Succeeds only when the file holds a Student record; otherwise the file and any
	''' pending SI entry for the student are removed.
	''' </summary>
	Public Function Restore(fn As String, ByRef studRec As Student) As Boolean
		Dim e As Boolean = False

		Try
			If File.Exists(fn) Then
				Dim txt As String
				txt = ReadBUFile(fn)

				If txt.Length > 0 Then
					Dim ln As String = ""
					Dim x As Integer, y As Integer, ok As Boolean = False
					Dim lstRecs() As String

					'convert into array for easier parsing
					Dim delm As Char = Convert.ToChar(167)
					' Turns each record delimiter into one Char so a plain Split(Char) yields one
					' element per record, element 0 being the header.
					txt = txt.Replace(recDelim, CStr(delm))
					lstRecs = txt.Split(delm)

					'Get student's record piece
					For x = 1 To lstRecs.Length - 1
						ln = lstRecs(x)
						' Each Substring length equals its tag's length, 8 for "Student:" here, so
						' ln keeps only the field text.
						If ln.StartsWith("Student:") Then
							ln = ln.Substring(8)
							studRec.Text(fldDelim) = ln
							studRec.Modified("Student") = True
							ok = True

						ElseIf ln.StartsWith("Contact0:") Then	'ContLink portion - must come before the contacts.
							' A link matches an existing one only when all four keys agree; a
							' match is overwritten in place rather than duplicated, so restoring
							' onto an already loaded student keeps one entry per link.
							ln = ln.Substring(9)
							Dim cl As New ContLink
							cl.Text(fldDelim) = ln

							'Has this same link been fetched maybe already?
							'If so, be sure to overlay it with this latest data
							y = -1
							For ndx As Integer = 0 To studRec.Contax.Count - 1
								With studRec.Contax(ndx)
									If .Source_Key = cl.Source_Key AndAlso
									   .Source_Type = cl.Source_Type AndAlso
									   .Contact_Type = cl.Contact_Type AndAlso
									   .Contact_Key = cl.Contact_Key Then
										y = ndx
										Exit For
									End If
								End With
							Next ndx
							If y = -1 Then
								studRec.Contax.Add(cl)
							Else
								studRec.Contax(y) = cl
							End If
							studRec.Modified("Contax") = True

						ElseIf ln.StartsWith("Contact1:") Then		'actual Contact piece
							ln = ln.Substring(9)
							Dim ct As New Contact
							ct.Text(fldDelim) = ln

							' Contact data attaches to the first link with the same Contact_Key;
							' with no such link it is dropped and no flag is set.
							y = -1
							For ndx As Integer = 0 To studRec.Contax.Count - 1
								If studRec.Contax(ndx).Contact_Key = ct.Contact_Key Then
									y = ndx
									Exit For
								End If
							Next ndx
							If y > -1 Then
								studRec.Contax(y).ContactData = ct
								studRec.Modified("Contax") = True
							End If

						ElseIf ln.StartsWith("Med:") Then
							ln = ln.Substring(4)
							Dim md As New MedGeneral
							md.Text(fldDelim) = ln

							'Has this med been fetched maybe already?
							'If so, be sure to overlay it with this latest data
							y = -1
							For ndx As Integer = 0 To studRec.Medz.Count - 1
								With studRec.Medz(ndx)
									If .Student_Key = md.Student_Key AndAlso
									   .Med_Key = md.Med_Key AndAlso
									   .Med_No = md.Med_No Then
										y = ndx
										Exit For
									End If
								End With
							Next ndx
							If y = -1 Then
								studRec.Medz.Add(md)
							Else
								studRec.Medz(y) = md
							End If
							studRec.Modified("Medz") = True

						ElseIf ln.StartsWith("MedD:") Then		'Med doses
							ln = ln.Substring(5)
							Dim mdd As New MedDose
							mdd.Text(fldDelim) = ln

							'Be sure its containing MedGeneral has been added
							y = -1
							For ndx As Integer = 0 To studRec.Medz.Count - 1
								With studRec.Medz(ndx)
									If .Student_Key = mdd.Student_Key AndAlso
									   .Med_Key = mdd.Med_Key AndAlso
									   .Med_No = mdd.Med_No Then
										y = ndx
										Exit For
									End If
								End With
							Next ndx
							' A dose whose parent med is missing is dropped; within the parent,
							' DoseTime_No and Seq_No identify the dose to replace.
							If y > -1 Then
								Dim z As Integer = -1
								For ndx As Integer = 0 To studRec.Medz(y).Doses.Count - 1
									With studRec.Medz(y).Doses(ndx)
										If .DoseTime_No = mdd.DoseTime_No AndAlso
										   .Seq_No = mdd.Seq_No Then
											z = ndx
											Exit For
										End If
									End With
								Next ndx
								If z = -1 Then
									studRec.Medz(y).Doses.Add(mdd)
								Else
									studRec.Medz(y).Doses(z) = mdd
								End If
								studRec.Modified("Medz") = True
							End If

						ElseIf ln.StartsWith("MedT:") Then		'Med tracking
							ln = ln.Substring(5)
							Dim mdT As New MedTrack
							mdT.Text(fldDelim) = ln

							'Be sure its containing MedGeneral has been added
							y = -1
							For ndx As Integer = 0 To studRec.Medz.Count - 1
								With studRec.Medz(ndx)
									If .Student_Key = mdT.Student_Key AndAlso
									   .Med_Key = mdT.Med_Key AndAlso
									   .Med_No = mdT.Med_No Then
										y = ndx
										Exit For
									End If
								End With
							Next ndx
							If y > -1 Then
								' Tracking entries are matched within their parent med by
								' Brought_Date and Seq_No, and dropped when the parent is missing.
								Dim z As Integer = -1
								For ndx As Integer = 0 To studRec.Medz(y).Tracking.Count - 1
									With studRec.Medz(y).Tracking(ndx)
										If .Brought_Date = mdT.Brought_Date AndAlso
										   .Seq_No = mdT.Seq_No Then
											z = ndx
											Exit For
										End If
									End With
								Next ndx
								If z = -1 Then
									studRec.Medz(y).Tracking.Add(mdT)
								Else
									studRec.Medz(y).Tracking(z) = mdT
								End If
								studRec.Modified("Medz") = True
							End If

						ElseIf ln.StartsWith("Alert:") Then
							ln = ln.Substring(6)
							Dim al As New AlertGeneral
							al.Text(fldDelim) = ln

							y = -1
							For ndx As Integer = 0 To studRec.Alertz2.Count - 1
								With studRec.Alertz2(ndx)
									If .Student_Key = al.Student_Key AndAlso
									   .Alert_No = al.Alert_No Then
										y = ndx
										Exit For
									End If
								End With
							Next ndx
							If y = -1 Then
								studRec.Alertz2.Add(al)
							Else
								studRec.Alertz2(y) = al
							End If
							studRec.Modified("Alertz") = True

						ElseIf ln.StartsWith("AlertNote:") Then
							' A note goes to the first alert with the same student key and alert
							' number, replacing the note with the same Seq_No; no Modified flag is
							' set here, and the Alert record written before it sets "Alertz".
							ln = ln.Substring(10)
							Dim an As New AlertNote
							an.Text(fldDelim) = ln

							For ndx As Integer = 0 To studRec.Alertz2.Count - 1
								With studRec.Alertz2(ndx)
									If .Student_Key = an.Student_Key AndAlso
									   .Alert_No = an.Alert_No Then
										Dim z As Integer = -1
										For y = 0 To .Notes.Count - 1
											If .Notes(y).Seq_No = an.Seq_No Then
												z = y
												Exit For
											End If
										Next y
										If z = -1 Then
											.Notes.Add(an)
										Else
											.Notes(z) = an
										End If
										Exit For
									End If
								End With
							Next ndx

						ElseIf ln.StartsWith("Immun:") Then
							ln = ln.Substring(6)
							Dim im As New Immunization
							im.Text(fldDelim) = ln

							y = -1
							For ndx As Integer = 0 To studRec.Immunz.Count - 1
								With studRec.Immunz(ndx)
									If .Student_Key = im.Student_Key AndAlso
									   .Immuniz_Code = im.Immuniz_Code AndAlso
									   .Treatment_No = im.Treatment_No Then
										y = ndx
										Exit For
									End If
								End With
							Next ndx
							If y = -1 Then
								studRec.Immunz.Add(im)
							Else
								studRec.Immunz(y) = im
							End If
							studRec.Modified("Immunz") = True

						ElseIf ln.StartsWith("Screening:") Then
							ln = ln.Substring(10)
							Dim scr As New Screening
							scr.Text(fldDelim) = ln

							y = -1
							For ndx As Integer = 0 To studRec.Screenz.Count - 1
								With studRec.Screenz(ndx)
									If .Student_Key = scr.Student_Key AndAlso
									   .Screening_Type = scr.Screening_Type AndAlso
									   .Screening_Date = scr.Screening_Date AndAlso
									   .Screening_Measure = scr.Screening_Measure Then
										y = ndx
										Exit For
									End If
								End With
							Next ndx
							If y = -1 Then
								studRec.Screenz.Add(scr)
							Else
								studRec.Screenz(y) = scr
							End If
							studRec.Modified("Screenz") = True

						ElseIf ln.StartsWith("Proc:") Then
							ln = ln.Substring(5)
							Dim proc As New Procedure
							proc.Text(fldDelim) = ln

							y = -1
							For ndx As Integer = 0 To studRec.Procs.Count - 1
								With studRec.Procs(ndx)
									If .Student_Key = proc.Student_Key AndAlso
									   .Proc_No = proc.Proc_No AndAlso
									   .Seq_No = proc.Seq_No Then
										y = ndx
										Exit For
									End If
								End With
							Next ndx
							If y = -1 Then
								studRec.Procs.Add(proc)
							Else
								studRec.Procs(y) = proc
							End If
							studRec.Modified("Procs") = True

						End If
					Next
					' Only a Student record makes the restore count; child records without one
					' still change studRec, but the result is False.
					e = ok

					If ok Then
						' Registering the restored file name lets the next SI backup of this
						' student reuse it through GetFileName and overwrite it instead of
						' starting a new file. Only the bare name is stored; Delete and
						' WriteBUFile add the folder back.
						pendingRecs.Add(studRec.Student_Key.ToString)
						pendingRecs.Add("SI")
						pendingRecs.Add("")
						Dim fnNoPath As String = ""
						SharedFns.Split_PthFn(fn, "", fnNoPath)
						pendingRecs.Add(fnNoPath)
					Else
						' A file with no Student record is treated as unusable: Delete drops any
						' pending SI entry for the student and its file, then the file named by fn
						' is deleted directly.
						Delete(studRec.Student_Key, "SI", "")
						File.Delete(fn)
					End If

				End If
			End If
		Catch ex As Exception
			LogIt.LogMulti("RecordBackup.Restore(SI): Error - " & ex.Message)
			e = False
		End Try

		Return e
	End Function

	'Retore a visit (SV,LV,etc.) info
	Public Function Restore(fn As String,
					   ByRef vstRec As Visit_Log,
					   ByRef vstMed As Visit_Meds,
					   ByRef vstProc As Visit_Procs,
					   ByRef vstSpcl As Visit_Spcls,
					   ByRef impAsses As Visit_ImpAsses,
					   ByRef chngd As String) As Boolean
		' Visit counterpart: fills the given visit objects and returns in chngd one letter per
		' record read (L, M, P, S, I), so "LMM" means the log and two medication records. That
		' string is in the form Backup expects for a "VL" save, and the result is True whenever it
		' is not empty.
		Dim e As Boolean = False

		Try
			chngd = ""

			If File.Exists(fn) Then
				Dim txt As String
				txt = ReadBUFile(fn)

				If txt.Length > 0 Then
					Dim ln As String = ""
					Dim x As Integer, y As Integer, ok As Boolean = False
					Dim lstRecs() As String

					'convert into array for easier parsing
					Dim delm As Char = Convert.ToChar(167)
					txt = txt.Replace(recDelim, CStr(delm))
					lstRecs = txt.Split(delm)

					'Get visit (SL,etc) record's piece
					For x = 1 To lstRecs.Length - 1
						ln = lstRecs(x)
						If ln.StartsWith("Visit_Log:") Then
							ln = ln.Substring(10)
							vstRec.Text(fldDelim) = ln
							' The restored log is stamped with the current time rather than
							' keeping the time stored in the file.
							vstRec.Last_Changed = DateTime.Now
							chngd &= "L"

						ElseIf ln.StartsWith("Visit_Med:") Then
							ln = ln.Substring(10)
							chngd &= "M"
							Dim vm As New Visit_Med
							vm.Text(fldDelim) = ln
							' As in the student restore, an item with the same keys is overwritten
							' and anything else is appended; no Modified flags exist here, so
							' chngd alone records what changed.
							y = -1
							For ndx As Integer = 0 To vstMed.Count - 1
								With vstMed(ndx)
									If .Student_Key = vm.Student_Key AndAlso
									   .Visit_No = vm.Visit_No AndAlso
									   .Revision_No = vm.Revision_No AndAlso
									   .Med_Key = vm.Med_Key AndAlso
									   .Med_No = vm.Med_No Then
										y = ndx
										Exit For
									End If
								End With
							Next ndx
							If y = -1 Then
								vstMed.Add(vm)
							Else
								vstMed(y) = vm
							End If

						ElseIf ln.StartsWith("Visit_Proc:") Then
							ln = ln.Substring(11)
							chngd &= "P"
							Dim vp As New Visit_Proc
							vp.Text(fldDelim) = ln
							y = -1
							For ndx As Integer = 0 To vstProc.Count - 1
								With vstProc(ndx)
									If .Student_Key = vp.Student_Key AndAlso
									   .Visit_No = vp.Visit_No AndAlso
									   .Revision_No = vp.Revision_No AndAlso
									   .Proc_No = vp.Proc_No AndAlso
									   .Seq_No = vp.Seq_No Then
										y = ndx
										Exit For
									End If
								End With
							Next ndx
							If y = -1 Then
								vstProc.Add(vp)
							Else
								vstProc(y) = vp
							End If

						ElseIf ln.StartsWith("Visit_Spcl:") Then
							ln = ln.Substring(11)
							chngd &= "S"
							Dim vs As New Visit_Spcl
							vs.Text(fldDelim) = ln
							y = -1
							For ndx As Integer = 0 To vstSpcl.Count - 1
								With vstSpcl(ndx)
									If .Student_Key = vs.Student_Key AndAlso
									   .Visit_No = vs.Visit_No AndAlso
									   .Revision_No = vs.Revision_No AndAlso
									   .Visit_Type = vs.Visit_Type Then
										y = ndx
										Exit For
									End If
								End With
							Next ndx
							If y = -1 Then
								vstSpcl.Add(vs)
							Else
								vstSpcl(y) = vs
							End If

						ElseIf ln.StartsWith("Visit_ImpAss:") Then
							ln = ln.Substring(13)
							chngd &= "I"
							Dim vi As New Visit_ImpAss
							vi.Text(fldDelim) = ln
							y = -1
							For ndx As Integer = 0 To impAsses.Count - 1
								With impAsses(ndx)
									If .Student_Key = vi.Student_Key AndAlso
									   .Visit_No = vi.Visit_No AndAlso
									   .Revision_No = vi.Revision_No Then
										y = ndx
										Exit For
									End If
								End With
							Next ndx
							If y = -1 Then
								impAsses.Add(vi)
							Else
								impAsses(y) = vi
							End If
						End If

					Next
					' Any visit record, even without a Visit_Log, counts as success; a file with
					' only a header does not.
					e = (chngd.Length > 0)

					If e Then
						pendingRecs.Add(vstRec.Student_Key.ToString)
						pendingRecs.Add("VL")
						pendingRecs.Add(vstRec.Visit_No.ToString)
						Dim fnNoPath As String = ""
						SharedFns.Split_PthFn(fn, "", fnNoPath)
						pendingRecs.Add(fnNoPath)
					Else
						' Passing the visit number removes only that visit's pending entry,
						' leaving other visits of the student alone; since no Visit_Log was read
						' here, vstRec still holds the keys the caller passed in.
						Delete(vstRec.Student_Key, "VL", vstRec.Visit_No.ToString)
						File.Delete(fn)
					End If

				End If
			End If

		Catch ex As Exception
			LogIt.LogMulti("RecordBackup.Restore(VL): Error - " & ex.Message)
			e = False
		End Try

		Return e
	End Function

	''' <summary>
	''' Returns the bare file name for a student, type and secondary key, reusing a pending name
	''' when one matches and otherwise building and registering a new one. An empty othKey matches
	''' any pending entry of that student and type.
	''' </summary>
	Private Function GetFileName(ByVal studKey As Integer, ByVal typ As String, othKey As String) As String
		Dim fn As String = "RcdBU_XXX-ZZZ_YYY.txt"


		'First, see if file was already determined
		Dim ndx As Integer
		' Scans forward in groups of four, and the first match wins.
		For ndx = 0 To pendingRecs.Count - 4 Step 4
			If pendingRecs(ndx) = studKey.ToString AndAlso
			   pendingRecs(ndx + 1) = typ Then
				If othKey.Length = 0 OrElse pendingRecs(ndx + 2) = othKey Then
					Return pendingRecs(ndx + 3)
				End If
			End If
		Next

		fn = fn.Replace("XXX", studKey.ToString)
		fn = fn.Replace("YYY", typ)
		' Only SI drops the secondary key together with its hyphen; every other type, listed or
		' not, puts othKey in place of ZZZ. So student 123 gives "RcdBU_123_SI.txt" before the
		' timestamp, and "RcdBU_123-7_VL.txt" with othKey "7".
		Select Case typ
			Case "SI"
				fn = fn.Replace("-ZZZ", "")
			Case "VL"
				fn = fn.Replace("ZZZ", othKey)
			Case "VM"
				fn = fn.Replace("ZZZ", othKey)
			Case "VP"
				fn = fn.Replace("ZZZ", othKey)
			Case "VS"
				fn = fn.Replace("ZZZ", othKey)
			Case "VI"
				fn = fn.Replace("ZZZ", othKey)
			Case "IHP"
				fn = fn.Replace("ZZZ", othKey)
			Case Else
				fn = fn.Replace("ZZZ", othKey)
		End Select
		' Adds the creation time to the second, giving "RcdBU_123_SI_" then yyMMdd_HHmmss then
		' ".txt". Because the name is registered below, later saves in this session keep that
		' first timestamp.
		fn = fn.Replace(".txt", DateTime.Now.ToString("_yyMMdd_HHmmss") & ".txt")

		' Registering here is what makes the lookup above return the same name next time; the
		' entry stays until Delete removes it.
		pendingRecs.Add(studKey.ToString)
		pendingRecs.Add(typ)
		pendingRecs.Add(othKey)
		pendingRecs.Add(fn)

		Return fn
	End Function

	Private Function ReadBUFile(fn As String) As String
		Dim e As String = ""

		Try
			' A name without a root is taken as relative to the backup folder. GetFileList
			' returns full paths, which pass through unchanged.
			If Not Path.IsPathRooted(fn) Then fn = lclBackupFolder & fn

			' Any failure yields "", which both Restore overloads treat as nothing to restore,
			' leaving the file in place. An empty file is returned as "" without calling Decrypt.
			e = File.ReadAllText(fn)
			If e.Length > 0 Then
				e = crypt.Decrypt(e)
			End If
			If uiTrace Then LogIt.LogMulti("RecordBackup.ReadBUFile: " & fn)
		Catch ex As Exception
			LogIt.LogMulti("RecordBackup.ReadBUFile: Error - " & ex.Message)
			e = ""
		End Try

		Return e
	End Function

	Private Function WriteBUFile(ByVal fn As String, ByVal txt As String) As Boolean
		Dim ok As Boolean = False

		Try
			' Empty text is rejected before encryption, and nothing is written.
			If txt.Length = 0 Then
				Return False
			End If
			txt = crypt.Encrypt(txt)
			' WriteAllText replaces any existing file with the same name, which is how repeated
			' backups of a pending record overwrite one file.
			File.WriteAllText(lclBackupFolder & fn, txt)
			ok = True
			If uiTrace Then LogIt.LogMulti("RecordBackup.WriteBUFile: " & lclBackupFolder & fn)

		Catch ex As Exception
			LogIt.LogMulti("RecordBackup.WriteBUFile: Error - " & ex.Message)
			ok = False
		End Try

		Return ok
	End Function

End Class
