Option Compare Text
Option Strict On
Option Explicit On
Imports System
Imports System.Collections.ObjectModel

''' <summary>
''' Lookup of cities and their zip codes, built from the distinct City/Zip pairs in Contacts, with
''' one entry per city.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> Public Class CityZip

#Region " Private Data Members "
  ''' <summary>
  ''' Flat list of pairs: an even index holds a city and the next index holds its zip. Every reader
  ''' steps by 2 and stops once it passes the target, so entries must stay in ascending city order.
  ''' Update keeps that order.
  ''' </summary>
  Private CZ As List(Of String)
#End Region

#Region " Constructor "
  ''' <summary> Constructed from zero. </summary>
  Public Sub New()
    Initializer()
  End Sub

  Private Sub Initializer()
    ' Initializer has to go here becasue the reader has to close 
    ' first before the Catch block or Finally statement can be executed.
    Dim lclInternalCity As String
    Dim lclZipDesired As String
    Dim lclZipTxt As String
    Dim lclCity As String
    ' Stays 0 until a row with a city and a zip has been read. The final pair is only added when
    ' it is above 0.
    Dim lclLogic As Integer = 0
    Dim zipLen As Integer
    Dim rdr As SqlClient.SqlDataReader = Nothing

    Try
      ' Created before the query so the list exists, possibly empty, if loading fails and the
      ' error is not rethrown.
      CZ = New List(Of String)
      lclZipDesired = "Select DISTINCT City, Zip from Contacts (Nolock)"
      lclZipDesired += " WHERE City IS NOT NULL and Zip IS NOT NULL"
      ' Sorting by City lets each city's rows be merged as they arrive, and lets the lookups stop
      ' early.
      lclZipDesired += " Order by City, Zip"
      rdr = StartDB.DB_Access.Run_SQL_Select(StartDB.NA_Globals.DBType, lclZipDesired)
      lclInternalCity = "11111"
      lclZipDesired = "xxxxx"
      If rdr.HasRows Then

        ' Add city and first zip code found for that city.
        ' Accumulate zip codes until city changes or zip code changes.
        ' If city changes before zip code, then just add the city and first zip code entry.
        Do While rdr.Read
          ' Make the zip 5 characters long.
          lclZipTxt = GenDB.CatchNullC(rdr, 1).Trim
          lclZipTxt = SharedFns.MaxLength(lclZipTxt, 5)
          lclCity = GenDB.CatchNullC(rdr, 0).Trim

          ' If this is the first city found, set initial values for Internal city
          ' name and zip code to avoid trailing problem.
          If lclLogic = 0 AndAlso lclZipTxt.Length <> 0 AndAlso lclCity.Length <> 0 Then
            lclInternalCity = lclCity
            lclZipDesired = lclZipTxt
            lclLogic = 1
          End If

          ' Compare the zip code with that for the previous new record.
          ' If the first 5 digits are the same, combine (Add .Zip to .Internal)
          ' Else if the city changes, then Add .Internal to .Desired
          If lclZipTxt.Length <> 0 AndAlso lclCity.Length <> 0 Then
            If String.Compare(lclInternalCity, lclCity, StringComparison.InvariantCultureIgnoreCase) = 0 Then
              ' Cities match, see if first chars in zip codes match, but don't check for a 
              ' zero length string. We don't want to cut the length. Allow minimum of one chars
              ' in mask.
              ' Zip codes start similarly; truncate zip code length to match.
              zipLen = lclZipDesired.Length
              ' Shortens the kept zip until it equals the new zip cut to the same length, never
              ' below one character. This leaves the prefix shared by all of the city's zips:
              ' 12345 then 12389 keeps 123.
              Do While lclZipDesired <> SharedFns.MaxLength(lclZipTxt, zipLen)
                If zipLen <= 1 Then Exit Do
                lclZipDesired = SharedFns.MaxLength(lclZipDesired, zipLen - 1)
                zipLen -= 1
              Loop
            Else
              ' When we get here, city doesn't match. Add a record for the previous zip code 
              ' and put in the one where city changes.

              ' Add the .City to .Desired (the first part of .Desired);
              ' i.e., the first record added will be .Desired(0)
              CZ.Add(lclInternalCity)

              ' Add the .Zip to .Desired (the second part of .Desired);
              ' i.e., the first record added will be .Desired(1)
              CZ.Add(lclZipDesired)

              ' Set the internal zip code variable = to the one starting on this record.
              ' Got a new record, then set up next record.
              lclLogic += 1
              lclInternalCity = lclCity
              lclZipDesired = lclZipTxt
            End If
          End If
        Loop
      End If
      ' The last city is never followed by a change of city, so its pair has to be stored after
      ' the loop.
      If lclLogic > 0 Then
        If lclInternalCity.Length > 0 AndAlso lclZipDesired.Length > 0 Then
          ' Append last City and Zip code on the temp data lists.
          ' Make sure something is actually there. If listing alphabetically, the last record
          ' may be empty.
          ' Add the .City to .Desired (the first part of .Desired);
          ' i.e., the first record added will be .Desired(0)
          CZ.Add(lclInternalCity)

          ' Add the .Zip to .Desired (the second part of .Desired);
          ' i.e., the first record added will be .Desired(1)
          CZ.Add(lclZipDesired)
        End If
      End If
    Catch thrownException As Exception
      ' When HandleError returns True the exception is rethrown and construction fails. Otherwise
      ' the object keeps whatever pairs were loaded before the error.
      If StartDB.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.ShowUser, 235066,
                "Error while loading City/Zip data.",
                thrownException, "No remedy is available.", "CityZip:Initializer") Then Throw
    Finally
      ' Always close the data reader when finished.
      StartDB.DB_Access.CloseDataReader(rdr)
    End Try
  End Sub
#End Region

#Region " Public methods "
  ''' <summary> Attempts to find a match on the desired city. If the UI control is ItemSource bound, 
  ''' this has no effect as the display is automatically updated </summary>
  ''' <param name="cty"> City Name only</param>
  ''' <returns>The full city name plus .Zip code</returns>
  Public Function Find_City(cty As String) As String
    Find_City = ""
    cty = cty.Trim.ToUpper
    ' Prefix match: each stored city is cut to the length of the search text. The result is the
    ' first matching stored name in proper case, or an empty string when the input is blank or
    ' nothing matches.
    Dim lclPos As Integer = cty.Length
    If lclPos <= 0 Then Exit Function  ' Nothing to find.
    Dim lclInternal As String
    Dim lclIndex As Integer
    ' Ending at Count - 2 means CZ(lclIndex) is always the city of a complete pair.
    For lclIndex = 0 To CZ.Count - 2 Step 2
      lclInternal = CZ(lclIndex)
      If lclInternal.Length > lclPos Then lclInternal = lclInternal.Substring(0, lclPos)
      Select Case String.Compare(lclInternal, cty, StringComparison.InvariantCultureIgnoreCase)
        Case -1 : Continue For
        Case 0 : Find_City = StrConv(CZ(lclIndex), VbStrConv.ProperCase) : Exit For
        Case 1 : Exit For ' Go beyond where it would have been found.
      End Select
    Next lclIndex
  End Function

  ''' <summary>
  ''' Returns each distinct city ("City") or zip ("Zip") in list order. Any other typ gives an empty
  ''' collection. Option Compare Text makes the typ test case-insensitive.
  ''' </summary>
  Public Function Get_Uniq(typ As String) As ObservableCollection(Of String)
    Dim lclIndex As Integer
    Dim lclTempList As ObservableCollection(Of String) = New ObservableCollection(Of String)

    ' All these functions assume sorting is on 'City'.
    If typ = "City" Then
      lclIndex = 0
    ElseIf typ = "Zip" Then
      lclIndex = 1
    Else
      Return lclTempList
    End If
    Do While lclIndex <= CZ.Count - 1
      ' Contains drops repeats, which occur when several cities share a zip.
      If Not lclTempList.Contains(CZ(lclIndex)) Then lclTempList.Add(CZ(lclIndex))
      lclIndex += 2
    Loop
    Return lclTempList
  End Function

  ''' <summary> Returns the zip code for the given city </summary>
  ''' <param name="cty"> City name </param>
  ''' <returns> 5-digit zip code, no more or less </returns>
  Public Function Get_Zip(cty As String) As String
    ' Exact, case-insensitive match on the city. The zip returned is the stored one, which is
    ' shorter than five characters when the city's zips were merged to a common prefix.
    Get_Zip = ""
    cty = cty.Trim.ToUpper
    If cty.Length <= 0 Then Exit Function
    Dim lclIndex As Integer
    For lclIndex = 0 To CZ.Count - 2 Step 2
      Select Case String.Compare(CZ(lclIndex), cty, StringComparison.InvariantCultureIgnoreCase)
        Case -1 : Continue For
        Case 0 : Get_Zip = CZ(lclIndex + 1) : Exit For
        Case 1 : Exit For ' Go beyond where it would have been found.
      End Select
    Next
  End Function

  ''' <summary>
  ''' Adds a city and zip, or merges the zip into an existing city, keeping the list in city order.
  ''' A blank city or zip is ignored.
  ''' </summary>
  Public Sub Update(cty As String, Zip As String)
    Dim zippY As String = ""
    Dim lclPos As Integer
    Dim lclIndex As Integer
    cty = cty.Trim
    If cty.Length = 0 Then Exit Sub
    ' Find out if anthing is to be modified or added.
    Zip = Zip.Trim
    Zip = SharedFns.MaxLength(Zip, 5)
    If Zip.Length = 0 Then Exit Sub
    Dim wasFound As Boolean = False
    For lclIndex = 0 To CZ.Count - 1 Step 2
      zippY = CZ(lclIndex)
      Select Case String.Compare(zippY, cty, StringComparison.InvariantCultureIgnoreCase)
        Case -1 : Continue For
        Case 0
          zippY = CZ(lclIndex + 1)
          lclPos = zippY.Length
          ' Same narrowing as in Initializer: the stored zip becomes the prefix it shares with
          ' Zip, at least one character long. It is only written back when it changed.
          If zippY <> SharedFns.MaxLength(Zip, lclPos) Then
            Do While zippY <> SharedFns.MaxLength(Zip, lclPos)
              If lclPos <= 1 Then Exit Do
              zippY = SharedFns.MaxLength(zippY, lclPos - 1)
              lclPos -= 1
            Loop
            CZ(lclIndex + 1) = zippY
          End If
        wasFound = True
        Exit For
        Case 1
          ' Inserting Zip first and then cty at the same index leaves cty before Zip, ahead of the
          ' first larger city.
          CZ.Insert(lclIndex, Zip)
          CZ.Insert(lclIndex, cty)
        wasFound = True
        Exit For ' Go beyond where it would have been found.
      End Select
    Next
    ' No larger city exists, or the list is empty, so the pair goes at the end.
    If wasFound = False Then
      CZ.Add(cty)
      CZ.Add(Zip)
    End If
  End Sub
#End Region

End Class
