' Builds connection strings for an Access file through OLE DB or for SQL Server, reads typed
' values from SqlDataReader rows with defaults for nulls, and converts values to and from inline
' SQL literal text. The INI-driven Build_ConnectionString records the chosen database in
' NA_Globals.CurDB, while the argument-driven overloads only return text. The drXxx helpers turn a
' column name into an ordinal and pass it to the matching CatchNullX, which swaps DBNull for a
' default. Prep_Fld overloads quote and format values for SQL text, the UnPrep_Fld family reads
' such text back, and failures go to DB_Access.Error_Hndlr. Option Compare Text makes every = and
' Select Case string test in this module ignore case.
Option Compare Text

Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Text
Imports System.Windows
Imports Microsoft.VisualBasic.Devices

Public Module GenDB
   ''' <summary>Field lengths for Prep_Fld(datum, leng)</summary>
   Public Enum Fld_Type As Short
      ''' <summary>
      ''' The value 32 is meant as the leng argument of Prep_Fld(datum As String, leng As Short),
      ''' which cuts trimmed text to that many characters before quoting.
      ''' </summary>
      LengthVarChar = 32
   End Enum

   ''' <summary>
   ''' Empty user id and password make the full overload take credentials from the INI file or from
   ''' its built-in fallbacks.
   ''' </summary>
   Public Function Build_ConnectionString(ByRef dbtyp As Short, ByRef IniFile As String) As String

      Return Build_ConnectionString(dbtyp, IniFile, "", "")

   End Function

   ''' <summary>
   ''' dbtyp picks the target: -123 builds an OLE DB string for an Access file, 1 reads the
   ''' "SQL-Express" INI section, 2 reads the "SQL-Server" section, and any other value returns "".
   ''' A non-empty userid or Pswd overrides the INI values. The Access and SQL cases both set
   ''' NA_Globals.CurDB, to the file path or to the catalog name. On an error the result is ""
   ''' unless the handler asks for a rethrow.
   ''' </summary>
   Public Function Build_ConnectionString(ByRef dbtyp As Short, ByRef IniFile As String, ByRef userid As String,
                                          ByRef Pswd As String) As String

      Dim rVal As String = ""
      Dim curDir As String = ""
      Dim iniTxt As String = ""
      Dim numTxt As Integer = 0
      Dim yesno As Boolean
      Dim secName As String
      Dim keyName As String

      Try
         Select Case dbtyp
            Case -123       ' MS Access database
               Dim curServer As String = ""
               ' Later steps join file names straight onto curDir (curDir & "*.mdb"), so it has to
               ' end with a path separator.
               curDir = SharedFns.EndDelim(System.Environment.CurrentDirectory)
               ' When the program runs from its build output folder, dropping "\bin\Debug" makes
               ' the search look in the project folder instead.
               curDir = curDir.Replace("\bin\Debug", "")
               secName = "Access"
               Dim oleBldr As New OleDbConnectionStringBuilder

               keyName = "Provider"                                      ' MDB Provider
               iniTxt = SafeNativeMethods.Get_INI_Val(IniFile, secName, keyName)
               If iniTxt.Length = 0 Then iniTxt = "Microsoft.Jet.OLEDB.4.0"

               rVal = "Provider=" & iniTxt
               oleBldr.Provider = iniTxt

               keyName = "Dbq"                                      ' get database file from IniFile file...
               iniTxt = SafeNativeMethods.Get_INI_Val(IniFile, secName, keyName)       'iniTxt = full path or "[APP_PATH]\" + database filename...
               If iniTxt.Length > 0 Then
                  ' The token is replaced without regard to case, so "[APP_PATH]\Data\x.mdb"
                  ' becomes curDir & "Data\x.mdb".
                  iniTxt = Replace(iniTxt, "[App_Path]\", curDir, 1, -1, CompareMethod.Text)
                  ' A configured file that no longer exists is blanked so that the search below
                  ' runs, just as it does when the key is missing.
                  If Not File.Exists(iniTxt) Then iniTxt = ""       ' database not found in ini file, oh look for it...
               End If
               If iniTxt.Length = 0 Then               ' let's look for it...
                  iniTxt = curDir & "*.mdb"
                  ' The first .mdb in curDir is taken, but when that match is NADB0.MDB the
                  ' parameterless call moves on to the next match; an empty result sends control
                  ' to the demo file.
                  curServer = SharedFns.Dir_FN(iniTxt)
                  If curServer.ToUpper = "NADB0.MDB" Then curServer = SharedFns.Dir_FN()
                  If curServer.Length > 0 Then              'found it!! (GOT TO FIND THE LAST DB USED)
                     iniTxt = curDir & curServer            ' prep to output
                  Else
                     iniTxt = curDir & "Demo\Demo.mdb"      ' load the demo database...
                     If Not File.Exists(iniTxt) Then
                        iniTxt = "A Nurse's Aide database could not be located on your machine." & CRLF
                        iniTxt &= "Either call your system administrator, or try re-installing the program." & CRLF
                        iniTxt &= CRLF & "The program cannot continue."
                        SharedFns.ShowMsg(iniTxt, "Database not Found")
                        ' Nothing is written to the INI file on this path, and the caller gets "".
                        Return ""
                     End If
                  End If
                  ' The path that was found, or the demo path, is written back under Access/Dbq so
                  ' the next start reads it directly; the status in numTxt is not checked.
                  numTxt = SafeNativeMethods.Set_INI_Val(IniFile, secName, keyName, iniTxt)

                  curServer = "The program could not locate the last database you used." & CRLF
                  curServer &= " Instead, the following database is being used:" & CRLF & CRLF
                  curServer &= "      " & iniTxt & CRLF & CRLF
                  curServer &= "You may select another database in the 'Administrivia' forms," & CRLF
                  curServer &= "     'System Maint.' tab."

                  ShowMsg(curServer, "Last Database not Found")
               End If

               NA_Globals.CurDB = iniTxt
               rVal = rVal & ";Data Source=" & iniTxt
               oleBldr.DataSource = iniTxt

               ' The user name only decides whether the built-in password applies. It is never
               ' added to the Access connection string.
               If userid.Length = 0 Then
                  keyName = "UserID"                              ' No encrypted password for Access MDB
                  iniTxt = SafeNativeMethods.Get_INI_Val(IniFile, secName, keyName)
                  If iniTxt.Length = 0 Then iniTxt = "NursesAide"
               Else
                  iniTxt = userid
               End If

               ' iniTxt is always non-empty here, because it is either the non-empty userid, the
               ' INI value, or the default.
               If iniTxt.Length > 0 Then
                  ' A supplied password always wins. Without one, the built-in password is added
                  ' only for the default user name, matched without regard to case.
                  If Pswd.Length > 0 Then
                     rVal &= ";Jet OLEDB:Database Password=" & Pswd
                     oleBldr("Jet OLEDB:Database Password") = Pswd
                  Else
                     If iniTxt = "NursesAide" Then
                        rVal &= ";Jet OLEDB:Database Password=<ACCESS_DB_PASSWORD>"
                        oleBldr("Jet OLEDB:Database Password") = "<ACCESS_DB_PASSWORD>"
                     End If
                  End If
               End If

               ' The builder's text replaces the hand-built rVal. The builder quotes values that
               ' contain separators, such as a password holding ';'.
               rVal = oleBldr.ToString()

               ' * * * * * * * * * * *
            Case 1  ' SQL SERVER EXPRESS version database
               ' curServer here names the INI section, not a server.
               Dim curServer As String = "SQL-Express"         ' name of SQL Express instance.
               Dim sqlBldr As New SqlConnectionStringBuilder   ' ref: https://www.connectionstrings.com/sql-server/
               With sqlBldr
                  .ApplicationName = "NA_DBAccess_XXX"
                  keyName = "Data_Source"
                  iniTxt = SafeNativeMethods.Get_INI_Val(IniFile, curServer, keyName)
                  ' With no Data_Source key the target is the SQLEXPRESS named instance on this
                  ' machine, e.g. "WS01\SQLEXPRESS".
                  If iniTxt.Length = 0 Then iniTxt = System.Environment.MachineName & "\SQLEXPRESS"    ' default is local db
                  .DataSource = iniTxt

                  keyName = "Initial_Catalog"
                  iniTxt = SafeNativeMethods.Get_INI_Val(IniFile, curServer, keyName)
                  If iniTxt.Length = 0 Then iniTxt = "NursesAide"          ' default is standard NurseAide 4 db
                  NA_Globals.CurDB = iniTxt
                  .InitialCatalog = iniTxt

                  keyName = "Packet_Size"
                  iniTxt = SafeNativeMethods.Get_INI_Val(IniFile, curServer, keyName)
                  ' A missing or non-numeric value falls back to 8192. A numeric value goes
                  ' through CInt, so "4096.7" becomes 4097, and a value CInt cannot hold throws
                  ' into the Catch below, giving "".
                  If iniTxt.Length = 0 Then
                     numTxt = 8192
                  Else
                     If IsNumeric(iniTxt) Then
                        numTxt = CInt(iniTxt)
                     Else
                        numTxt = 8192
                     End If
                  End If
                  .PacketSize = numTxt

                  keyName = "ConnectTimeout"
                  iniTxt = SafeNativeMethods.Get_INI_Val(IniFile, curServer, keyName)
                  ' Same pattern as the packet size: a missing or non-numeric value gives 20
                  ' seconds.
                  If iniTxt.Length = 0 Then
                     numTxt = 20
                  Else
                     If IsNumeric(iniTxt) Then
                        numTxt = CInt(iniTxt)
                     Else
                        numTxt = 20
                     End If
                  End If
                  .ConnectTimeout = numTxt

                  keyName = "Encrypt"
                  iniTxt = SafeNativeMethods.Get_INI_Val(IniFile, curServer, keyName)
                  If iniTxt.Length = 0 Then
                     yesno = False
                  Else
                     ' Only the first character counts: "Yes", "true" and "t" turn encryption on,
                     ' while "No", "1" or any other text leaves it off.
                     If "YT".Contains(iniTxt.Substring(0, 1).ToUpper) Then
                        yesno = True
                     Else
                        yesno = False
                     End If
                  End If
                  .Encrypt = yesno

                  keyName = "Security"
                  iniTxt = SafeNativeMethods.Get_INI_Val(IniFile, curServer, keyName)
                  If iniTxt.Length = 0 Then iniTxt = "SQL"  ' use SQL Server security unless we are told otherwise
                  ' Because of Option Compare Text, "sql" also selects SQL authentication. Any
                  ' other non-empty value, whatever it is, turns on integrated security.
                  If iniTxt = "SQL" Then        ' Use SQL Server authentication
                     If userid.Length = 0 Then
                        keyName = "UserID"
                        iniTxt = SafeNativeMethods.Get_INI_Val(IniFile, curServer, keyName)
                     Else
                        iniTxt = userid
                     End If
                     ' With no user name from either source, neither UserID nor Password is set,
                     ' yet IntegratedSecurity is still forced to False below.
                     If iniTxt.Length > 0 Then
                        .UserID = iniTxt
                        If Pswd.Length > 0 Then
                           .Password = Pswd
                        Else
                           keyName = "EncryptedPassword"
                           iniTxt = SafeNativeMethods.Get_INI_Val(IniFile, curServer, keyName)
                           ' A stored EncryptedPassword is decrypted through CryptoMemoryStream
                           ' and is used before the built-in fallback.
                           If iniTxt.Length > 0 Then
                              Dim enc As New CryptoMemoryStream()
                              .Password = enc.Decrypt(iniTxt)
                           Else
                              ' Inside Case 1 this test always holds, so the built-in password is
                              ' used whenever no password was supplied or stored.
                              If dbtyp = 1 Then .Password = "<SQL_EXPRESS_PASSWORD>"  ' SQL_Express
                           End If
                        End If
                     End If
                     .IntegratedSecurity = False      ' Use SQL Server security
                  Else
                     .IntegratedSecurity = True       ' use windoze security
                  End If

                  ' With PersistSecurityInfo True, reading ConnectionString back from an open
                  ' connection still returns the password.
                  .PersistSecurityInfo = True      ' do NOT remove security credentials from connString
                  ' Enlist False stops the connection from joining an ambient System.Transactions
                  ' transaction on its own.
                  .Enlist = False                  ' Create Connection removed from pool upon closure  
                  .Pooling = True                  ' Create Connection drawn From existing pool If available, Else New

               End With
               rVal = sqlBldr.ToString

            ' Unlike Case 1, the default server is a fixed name, the user name is looked up per
            ' machine, and the built-in password applies only to hosts ending in
            ' .database.windows.net.
            Case 2     ' SQL Server on Azure (cloud)
               Dim curServer As String = "SQL-Server"       ' name of SQL Server instance.
               Dim sqlBldr As New SqlConnectionStringBuilder   ' ref: https://www.connectionstrings.com/sql-server/  
               With sqlBldr
                  .ApplicationName = "NA_DBAccess_XXX"
                  keyName = "Data_Source"
                  iniTxt = SafeNativeMethods.Get_INI_Val(IniFile, curServer, keyName)
                  If iniTxt.Length = 0 Then iniTxt = "SolnoTec4"      ' default is test server
                  .DataSource = iniTxt

                  keyName = "Initial_Catalog"
                  iniTxt = SafeNativeMethods.Get_INI_Val(IniFile, curServer, keyName)
                  If iniTxt.Length = 0 Then iniTxt = "NursesAide"          ' default is standard NurseAide 4 db
                  NA_Globals.CurDB = iniTxt
                  .InitialCatalog = iniTxt

                  keyName = "Packet_Size"
                  iniTxt = SafeNativeMethods.Get_INI_Val(IniFile, curServer, keyName)
                  If iniTxt.Length = 0 Then
                     numTxt = 8192
                  Else
                     If IsNumeric(iniTxt) Then
                        numTxt = CInt(iniTxt)
                     Else
                        numTxt = 8192
                     End If
                  End If
                  .PacketSize = numTxt

                  keyName = "ConnectTimeout"
                  iniTxt = SafeNativeMethods.Get_INI_Val(IniFile, curServer, keyName)
                  If iniTxt.Length = 0 Then
                     numTxt = 20
                  Else
                     If IsNumeric(iniTxt) Then
                        numTxt = CInt(iniTxt)
                     Else
                        numTxt = 20
                     End If
                  End If
                  .ConnectTimeout = numTxt

                  keyName = "Encrypt"
                  iniTxt = SafeNativeMethods.Get_INI_Val(IniFile, curServer, keyName)
                  If iniTxt.Length = 0 Then
                     yesno = False
                  Else
                     If "YT".Contains(iniTxt.Substring(0, 1).ToUpper) Then
                        yesno = True
                     Else
                        yesno = False
                     End If
                  End If
                  .Encrypt = yesno

                  keyName = "Security"
                  iniTxt = SafeNativeMethods.Get_INI_Val(IniFile, curServer, keyName)
                  If iniTxt.Length = 0 Then iniTxt = "SQL"  ' use SQL Server security unless we are told otherwise
                  If iniTxt = "SQL" Then        ' Use SQL Server authentication
                     If userid.Length = 0 Then
                        keyName = "UserIDs"
                        ' The user name is looked up in section "UserIDs" under this computer's
                        ' name, e.g. a line "WS01=someuser", so each workstation can sign in
                        ' differently.
                        iniTxt = SafeNativeMethods.Get_INI_Val(IniFile, keyName, Environment.MachineName)
                     Else
                        iniTxt = userid
                     End If
                     If iniTxt.Length > 0 Then
                        .UserID = iniTxt
                        If Pswd.Length > 0 Then
                           .Password = Pswd
                        Else
                           keyName = "EncryptedPassword"
                           iniTxt = SafeNativeMethods.Get_INI_Val(IniFile, curServer, keyName)
                           If iniTxt.Length > 0 Then
                              Dim enc As New CryptoMemoryStream()
                              .Password = enc.Decrypt(iniTxt)
                           Else
                              ' The fallback password is set only for the default user name on a
                              ' .database.windows.net host. Otherwise Password stays unset and the
                              ' server decides at login.
                              If .DataSource.Contains(".database.windows.net") Then
                                 If .UserID = "NursesAide" Then
                                    .Password = "<AZURE_SQL_PASSWORD>"
                                 End If
                              End If
                           End If
                        End If
                     End If
                     .IntegratedSecurity = False      ' Use SQL Server security
                  Else
                     .IntegratedSecurity = True       ' use windoze security
                  End If

                  .PersistSecurityInfo = True      ' do NOT remove security credentials from connString
                  .Enlist = False                  ' Create Connection removed from pool upon closure  
                  .Pooling = True                  ' Create Connection drawn From existing pool If available, Else New

               End With

               rVal = sqlBldr.ToString

         End Select

      Catch ex As Exception
         rVal = ""
         ' HandleError returns True when the error should propagate, and Throw then rethrows the
         ' original exception with its stack intact.
         If DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.LogAndContinue, 235017,
                                      "Error creating connection string.",
                                      ex, "No remedy is available.",
                                      "Acc_DB:Build_ConnectionString") Then Throw
      End Try

      Return rVal

   End Function

   ''' <summary>
   ''' Empty strings and zero numbers passed to the full overload mean "use the default", so this
   ''' call gives default security, timeout, packet size, and encryption off.
   ''' </summary>
   Public Function Build_ConnectionString(srvrName As String, dbName As String) As String

      Return Build_ConnectionString(srvrName, dbName, "", "", "", 0, 0, False)

   End Function

   Public Function Build_ConnectionString(srvrName As String, dbName As String, usrID As String, Pswd As String) As String        ' SQL Server db on internet drive (won't work if NA on Azure)

      Return Build_ConnectionString(srvrName, dbName, usrID, Pswd, "", 0, 0, False)

   End Function

   Public Function Build_ConnectionString(srvrName As String, dbName As String, usrID As String,
                                          Pswd As String, securityMode As String) As String        ' SQL Server db on internet drive (won't work if NA on Azure)

      Return Build_ConnectionString(srvrName, dbName, usrID, Pswd, securityMode, 0, 0, False)

   End Function

   Public Function Build_ConnectionString(srvrName As String, dbName As String, usrID As String,
                                          Pswd As String, securityMode As String,
                                          connTimeOut As Integer) As String        ' SQL Server db on internet drive (won't work if NA on Azure)

      Return Build_ConnectionString(srvrName, dbName, usrID, Pswd, securityMode, connTimeOut, 0, False)

   End Function

   ''' <summary>
   ''' Unlike the dbtyp overload, this one reads no INI file and leaves NA_Globals.CurDB unchanged.
   ''' It can only fail inside the builder setters, and in that case it returns whatever the builder
   ''' held before the failure.
   ''' </summary>
   Public Function Build_ConnectionString(srvrName As String, dbName As String, usrID As String,
                                          Pswd As String, securityMode As String,
                                          connTimeOut As Integer, pktSize As Integer, encrpt As Boolean) As String

      ' ref: https://www.connectionstrings.com/sql-server/

      Dim sqlBldr As New SqlConnectionStringBuilder

      Try
         With sqlBldr
            .ApplicationName = "NA_DBAccess_XXX"

            If srvrName.Length = 0 Then srvrName = "SolnoTec4"         ' default is test server
            .DataSource = srvrName

            If dbName.Length = 0 Then dbName = "NursesAide"           ' default is standard NurseAide 4 db
            .InitialCatalog = dbName

            If securityMode.Length = 0 Then securityMode = "SQL"        ' use SQL Server security unless we are told otherwise
            If securityMode = "SQL" Then        ' Use SQL Server authentication
               ' An empty usrID replaces both the user and the password with built-in defaults, so
               ' a Pswd passed alone is discarded; e.g. ("", "x") yields the default user with the
               ' built-in password.
               If usrID.Length = 0 Then         ' use default password if none given
                  usrID = "NursesAide"
                  Pswd = "<SQL_EXPRESS_PASSWORD>"       ' default for "SQL-Express" db
               End If
               .UserID = usrID
               If Pswd.Length > 0 Then
                  .Password = Pswd
               Else        ' No password given... OK, maybe it's Azure cloud SQL...
                  ' This branch runs only when a user name was given without a password.
                  If .DataSource.Contains(".database.windows.net") AndAlso .UserID = "NursesAide" Then
                     .Password = "<AZURE_SQL_PASSWORD>"
                  End If
               End If
               .IntegratedSecurity = False      ' Use SQL Server security
            Else
               .IntegratedSecurity = True       ' use windoze security
            End If

            ' Only zero maps to 8192; other values go to the builder unchanged, and if the builder
            ' rejects one, the Catch handles it.
            If pktSize = 0 Then pktSize = 8192
            .PacketSize = pktSize

            If connTimeOut = 0 Then connTimeOut = 20
            .ConnectTimeout = connTimeOut

            .PersistSecurityInfo = True      ' do NOT remove security credentials from connString
            .Enlist = False                  ' Create Connection removed from pool upon closure  
            .Pooling = True                  ' Create Connection drawn From existing pool If available, Else New

            .Encrypt = encrpt

         End With

      Catch ex As Exception
         If DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.LogAndContinue, 235146,
                     "Error creating connection string.",
                     ex, "No remedy is available.",
                     "Acc_DB:Build_ConnectionString") Then Throw
      End Try

      Return sqlBldr.ToString

   End Function

   ''' <summary>
   ''' ASCII decoding turns each byte above 127 into '?', so non-ASCII text does not survive a round
   ''' trip with StringToByteArray.
   ''' </summary>
   Public Function ByteArrayToString(dBytes() As Byte) As String

      Return New System.Text.ASCIIEncoding().GetString(dBytes)

   End Function

   Public Function CatchNullB(dr As SqlDataReader, Index As Integer) As Boolean

      Return CatchNullB(dr, Index, False)

   End Function

   ''' <summary>
   ''' GetBoolean needs a bit column; any other column type throws InvalidCastException, which is
   ''' not caught here.
   ''' </summary>
   Public Function CatchNullB(dr As SqlDataReader, Index As Integer, dflt As Boolean) As Boolean

      If dr.IsDBNull(Index) Then
         Return dflt
      Else
         Return dr.GetBoolean(Index)
      End If

   End Function

   Public Function CatchNullC(dr As SqlDataReader, Index As Integer) As String

      Return CatchNullC(dr, Index, "")

   End Function

   Public Function CatchNullC(dr As SqlDataReader, Index As Integer, dflt As String) As String

      If dr.IsDBNull(Index) Then
         Return dflt
      Else
         Return dr.GetString(Index)
      End If

   End Function

   Public Function CatchNullD(dr As SqlDataReader, Index As Integer) As Date

      ' 1/1/1900 is the same floor that Prep_Fld(Date) and UnPrep_FldD use, so a null date reads
      ' back as that floor.
      Return CatchNullD(dr, Index, #1/1/1900#)

   End Function

   Public Function CatchNullD(dr As SqlDataReader, Index As Integer, dflt As Date) As Date

      If dr.IsDBNull(Index) Then
         Return dflt
      Else
         Return dr.GetDateTime(Index)
      End If

   End Function

   Public Function CatchNullF(dr As SqlDataReader, Index As Integer) As Decimal

      Return CatchNullF(dr, Index, 0.0@)

   End Function

   Public Function CatchNullF(dr As SqlDataReader, Index As Integer, dflt As Decimal) As Decimal

      If dr.IsDBNull(Index) Then
         Return dflt
      Else
         Return dr.GetDecimal(Index)
      End If

   End Function

   Public Function CatchNullI(dr As SqlDataReader, Index As Integer) As Integer

      Return CatchNullI(dr, Index, 0)

   End Function

   Public Function CatchNullI(dr As SqlDataReader, Index As Integer, dflt As Integer) As Integer

      If dr.IsDBNull(Index) Then
         Return dflt
      Else
         Return dr.GetInt32(Index)
      End If

   End Function

   Public Function CatchNullR(dr As SqlDataReader, Index As Integer) As Double

      Return CatchNullR(dr, Index, 0.0)

   End Function

   Public Function CatchNullR(dr As SqlDataReader, Index As Integer, dflt As Double) As Double

      If dr.IsDBNull(Index) Then
         Return dflt
      Else
         Return dr.GetDouble(Index)
      End If

   End Function

   Public Function CatchNullS(dr As SqlDataReader, Index As Integer) As Short

      Return CatchNullS(dr, Index, 0)

   End Function

   ''' <summary>
   ''' smallint columns are read directly. For an int column, GetInt16 throws InvalidCastException
   ''' and the Int32 read is narrowed with CShort, which throws OverflowException above 32767.
   ''' </summary>
   Public Function CatchNullS(dr As SqlDataReader, Index As Integer, dflt As Short) As Short

      If dr.IsDBNull(Index) Then
         Return dflt
      Else
         Try
            Return dr.GetInt16(Index)
         Catch ex As InvalidCastException
            Return CShort(CatchNullI(dr, Index, dflt))
         End Try
      End If

   End Function

   Public Function CatchNullToString(dr As SqlDataReader, Index As Integer) As String

      Return CatchNullToString(dr, Index, "")

   End Function

   ''' <summary>
   ''' Picks the typed SqlXxx getter from the server's type name and returns that value's ToString.
   ''' ep records the last step reached, so the log line shows where a failure happened before the
   ''' exception is rethrown.
   ''' </summary>
   Public Function CatchNullToString(dr As SqlDataReader, Index As Integer, dflt As String) As String

      Dim ep As Integer = 0

      Try

         If dr.IsDBNull(Index) Then
            ep = 1
            Return dflt
         End If

         ep = 2
         Dim dBase As String = dr.GetDataTypeName(Index)

         ep = 3
         ' Option Compare Text makes these Case labels match without regard to case. A type name
         ' not listed reaches the final Return and yields an empty string.
         Select Case dBase

            ' Because of Option Compare Text, type names such as "NVARCHAR" also match these
            ' labels.
            Case "char", "nchar", "ntext", "nvarchar", "text", "varchar"   ' string
               ep = 4
               Return dr.GetSqlString(Index).ToString

            Case "int"     ' Int32
               ep = 5
               Return dr.GetSqlInt32(Index).ToString

            Case "bit"     ' boolean
               ep = 6
               Return dr.GetSqlBoolean(Index).ToString  ' is this the orginal value (vs a dumb Int16?)

            Case "smallint"    ' Int16
               ep = 7
               Return dr.GetSqlInt16(Index).ToString

            Case "datetime", "smalldatetime"  ' date time
               ep = 8
               Return dr.GetSqlDateTime(Index).ToString

            Case "float"    ' double
               ep = 9
               Return dr.GetSqlDouble(Index).ToString

            Case "money", "smallmoney"    ' real
               ep = 10
               Return dr.GetSqlMoney(Index).ToString

            Case "real"    ' single
               ep = 11
               Return dr.GetSqlSingle(Index).ToString

            Case "decimal", "numeric"  ' paper decimal
               ep = 12
               Return dr.GetSqlDecimal(Index).ToString

            Case "tinyint"       ' Byte
               ep = 13
               Return dr.GetSqlByte(Index).ToString

            Case "binary", "image", "timestamp", "varbinary"  ' byte array
               ep = 14
               Return dr.GetSqlBinary(Index).ToString

            Case "bigint"    ' Int64
               ep = 15
               Return dr.GetSqlInt64(Index).ToString

            Case "sql_variant"  ' what ever is here...
               ep = 16
               Return dr.GetSqlValue(Index).ToString

            Case "uniqueidentifier"    ' globally unique identifier
               ep = 17
               Return dr.GetSqlGuid(Index).ToString

            Case "xml"     'xml 
               ep = 18
               Return dr.GetSqlXml(Index).ToString

            ' These types are read through GetValue, so their text follows CLR ToString and
            ' current-culture formatting, not the SqlTypes formatting used above.
            Case "date", "datetime2", "time", "datetimeoffset"   ' date, time of day
               ep = 20
               Return dr.GetValue(Index).ToString

         End Select

         ep = 19
         Return ""   'should never get here, 

      Catch ex As Exception
         Put2LogFile("GenDB.CatchNullToString: Error (Location=" & ep.ToString & ") - " & ex.Message)
         Throw
      End Try

   End Function

   Public Function CatchNullY(dr As SqlDataReader, Index As Integer) As Byte()

      ' b(0) declares upper bound 0, so the default is a one-element array holding a zero byte,
      ' not an empty array.
      Dim b(0) As Byte

      Return CatchNullY(dr, Index, b)

   End Function

   Public Function CatchNullY(dr As SqlDataReader, Index As Integer, dflt() As Byte) As Byte()

      If dr.IsDBNull(Index) Then
         Return dflt
      Else
         ' The explicit SqlBinary-to-Byte() conversion returns the value's bytes.
         Return CType(dr.GetSqlBinary(Index), Byte())
      End If

   End Function

   ''' <summary>
   ''' "Top 1" still returns the column schema when the table is empty, and FieldCount can be read
   ''' without calling Read. On a handled error the result is 0.
   ''' </summary>
   Public Function ColumnCount(dbTyp As Short, tblName As String) As Integer

      Dim colCount As Integer = 0
      Dim qStr As String
      Dim curAgent As SqlDataReader = Nothing

      Try
         qStr = "Select Top 1 * FROM " & tblName & " (Nolock)"
         If dbaTrace Then logit.LogMulti("GenDB.ColumnCount: Select statement = " & qStr)
         curAgent = DB_Access.Run_SQL_Select(dbTyp, qStr)
         colCount = curAgent.FieldCount
      Catch ex As Exception
         If DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.LogAndContinue, 235145,
                          "Error determining # of columns in table '" & tblName & "'.",
                          ex, "No remedy is available.",
                          "GenDB:ColumnCount") Then Throw
      Finally
         ' Runs on success and on failure alike; if Run_SQL_Select threw, curAgent is still
         ' Nothing when it is passed here.
         DB_Access.CloseDataReader(curAgent)
      End Try

      Return colCount

   End Function

   ''' <summary>
   ''' Doubles each apostrophe for SQL literals, e.g. O'Neil becomes O''Neil. UnDouble_Quotes
   ''' reverses this.
   ''' </summary>
   Public Function Double_Quotes(inpStr As String) As String

      Return inpStr.Replace("'", "''")

   End Function

    Public Function drBool(ByRef dr As SqlDataReader, colName As String) As Boolean

        Return drBool(dr, colName, False)
    End Function

    ''' <summary>
    ''' A column missing by name makes GetOrdinal throw, and so does a type mismatch inside
    ''' CatchNullB. Both are caught and give False whatever dflt is; the other drXxx helpers return
    ''' their own fixed values in the same way.
    ''' </summary>
    Public Function drBool(ByRef dr As SqlDataReader, colName As String, dflt As Boolean) As Boolean

      Dim iNo As Integer

      Try
         iNo = dr.GetOrdinal(colName)
         Return CatchNullB(dr, iNo, dflt)
      Catch ex As Exception
         Return False
      End Try

   End Function

   Public Function drDat(ByRef dr As SqlDataReader, colName As String) As Date

      Return drDat(dr, colName, #1/1/1900#)

   End Function

   Public Function drDat(ByRef dr As SqlDataReader, colName As String, dflt As Date) As Date

      Dim iNo As Integer

      Try
         iNo = dr.GetOrdinal(colName)
         Return CatchNullD(dr, iNo, dflt)
      Catch ex As Exception
         ' Any failure, a missing column included, gives 1/1/1900 regardless of dflt.
         Return #1/1/1900#
      End Try

   End Function

   Public Function drDbl(ByRef dr As SqlDataReader, colName As String) As Double

      Return drDbl(dr, colName, 0.0)

   End Function

   Public Function drDbl(ByRef dr As SqlDataReader, colName As String, dflt As Double) As Double

      Dim iNo As Integer

      Try
         iNo = dr.GetOrdinal(colName)
         Return CatchNullR(dr, iNo, dflt)
      Catch ex As Exception
         ' -999.0 marks a failed lookup or read, which a caller can tell apart from dflt.
         Return -999.0
      End Try

   End Function

   Public Function drDec(ByRef dr As SqlDataReader, colName As String) As Decimal

      Return drDec(dr, colName, 0.0@)

   End Function

   Public Function drDec(ByRef dr As SqlDataReader, colName As String, dflt As Decimal) As Decimal

      Dim iNo As Integer

      Try
         iNo = dr.GetOrdinal(colName)
         Return CatchNullF(dr, iNo, dflt)
      Catch ex As Exception
         Return -999D
      End Try

   End Function

   Public Function drInt(ByRef dr As SqlDataReader, colName As String) As Integer

      Return drInt(dr, colName, 0)

   End Function

   Public Function drInt(ByRef dr As SqlDataReader, colName As String, dflt As Integer) As Integer

      Dim iNo As Integer

      Try
         iNo = dr.GetOrdinal(colName)
         Return CatchNullI(dr, iNo, dflt)
      Catch ex As Exception
         ' The same -999 marker is used for integers and, below, for shorts and decimals.
         Return -999
      End Try

   End Function

   Public Function drShrt(ByRef dr As SqlDataReader, colName As String) As Short

      Return drShrt(dr, colName, 0)

   End Function

   Public Function drShrt(ByRef dr As SqlDataReader, colName As String, dflt As Short) As Short

      Dim iNo As Integer

      Try
         iNo = dr.GetOrdinal(colName)
         Return CatchNullS(dr, iNo, dflt)
      Catch ex As Exception
         Return -999
      End Try

   End Function

   Public Function drStr(ByRef dr As SqlDataReader, colName As String) As String

      Return drStr(dr, colName, "")

   End Function

   Public Function drStr(ByRef dr As SqlDataReader, colName As String, dflt As String) As String

      Dim iNo As Integer

      Try
         iNo = dr.GetOrdinal(colName)
         Return CatchNullC(dr, iNo, dflt)
      Catch ex As Exception
         ' "nnf!" comes back when the column is missing or is not a string type, so callers
         ' compare against this literal, not against dflt.
         Return "nnf!"
      End Try

   End Function

   Public Function drToString(ByRef dr As SqlDataReader, colName As String) As String

      Return drToString(dr, colName, "")

   End Function

   Public Function drToString(ByRef dr As SqlDataReader, colNo As Integer) As String

      Return drToString(dr, colNo, "")

   End Function

   Public Function drToString(ByRef dr As SqlDataReader, colName As String, dflt As String) As String

      Dim iNo As Integer

      Try
         iNo = dr.GetOrdinal(colName)
         Return drToString(dr, iNo, dflt)
      Catch ex As Exception
         ' "cnnf!" means the column name itself was not found; a failure reading the value gives
         ' "nnf!" from the ordinal overload.
         Return "cnnf!"
      End Try

   End Function

   Public Function drToString(ByRef dr As SqlDataReader, colNo As Integer, dflt As String) As String

      Try
         Return CatchNullToString(dr, colNo, dflt)
      Catch ex As Exception
         Return "nnf!"
      End Try

   End Function

   ''' <summary>
   ''' Any failure is swallowed and gives "", so callers cannot tell an unreachable server from an
   ''' empty reply.
   ''' </summary>
   Public Function Get_SQLServerVersionInfo(dbtyp As Short) As String

      Dim rVal As String = ""
      Dim qStr As String
      Dim curAgent As SqlDataReader = Nothing

      Try
         qStr = "Select @@Version"
         curAgent = DB_Access.Run_SQL_Select(dbtyp, qStr)
         If curAgent.HasRows AndAlso curAgent.Read Then
            rVal = CatchNullC(curAgent, 0, "")
         End If
      Catch ex As Exception
      Finally
         DB_Access.CloseDataReader(curAgent)
      End Try

      Return rVal

   End Function

   ''' <summary>
   ''' Takes the text between the first "- " and the next "(", keeps the first dot, and removes the
   ''' rest. E.g. "- 8.00.760 (Intel X86)" becomes "8.00.760", then "8.00760", then 8.0076. It
   ''' returns 0.0 when the reply is empty or either marker is missing.
   ''' </summary>
   Public Function Get_SQLServerVersionNumber(ByVal dbtyp As Short) As Double

      ' E.g.
      ' Microsoft SQL Server 2002 - 8.00.760 (Intel X86)   Oct  7 2002 20:37:18   Copyright (c) 1988-2002 Microsoft Corporation  Enterprise Edition
      ' Mar  5 2022 20:48:11
      ' Copyright (c) Microsoft Corporation
      ' Developer Edition (64-bit) on Linux(Ubuntu 18.04.5 
      ' LTS)

      Dim rVal As Double = 0.0
      Dim svrInfo As String

      svrInfo = Get_SQLServerVersionInfo(dbtyp)
      If svrInfo.Length > 0 Then
         Dim k1 As Integer = svrInfo.IndexOf("- ")
         If k1 > -1 Then
            Dim k2 As Integer = svrInfo.IndexOf("("c, k1)
            If k2 > -1 Then
               svrInfo = svrInfo.Substring(k1 + 1, k2 - k1 - 1).Trim
               k1 = svrInfo.IndexOf("."c)
               ' The search for a second dot starts just past the first. With one dot, or none, it
               ' finds -1 and the loop does not run.
               k1 = svrInfo.IndexOf("."c, k1 + 1)
               Do While k1 > -1
                  svrInfo = svrInfo.Substring(0, k1) & svrInfo.Substring(k1 + 1)
                  ' The search restarts at k1 because removing the dot shifted the next character
                  ' into that position.
                  k1 = svrInfo.IndexOf("."c, k1)
               Loop
               rVal = SharedFns.ParseDbl(svrInfo)
            End If
         End If
      End If

      Return rVal

   End Function

   ''' <summary>
   ''' Exactly these three return codes count as duplicate-key errors; every other code returns
   ''' False.
   ''' </summary>
   Public Function Is_DupKey_Err(rc As Integer) As Boolean

      Select Case rc
         ' Can't have duplicate keys in table...
         Case -2147217900
            Return True
         ' Can't add duplicate keys in table...
         Case -2147217873
            Return True
         ' Duplicate key violation...
         Case 2627
            Return True
         Case Else
            Return False
      End Select

   End Function

   Public Function parse4SQLInjection(inpStr As String) As String

      Return parse4SQLInjection(inpStr, False, True)

   End Function

   Public Function parse4SQLInjection(inpStr As String, isTextString As Boolean) As String

      Return parse4SQLInjection(inpStr, isTextString, True)


   End Function

   ''' <summary>
   ''' Walks the text one character at a time, flipping inTxt at each apostrophe; isTextString means
   ''' the input starts inside a quoted literal. The whole input becomes "" when a ';' appears
   ''' outside quotes (while isSingleStmt is set), when "--" appears anywhere at or after a '-'
   ''' outside quotes, or when the quotes end unbalanced. E.g. "Name='A;B'" passes unchanged, but
   ''' "1; DELETE" returns "".
   ''' </summary>
   Public Function parse4SQLInjection(inpStr As String, isTextString As Boolean, isSingleStmt As Boolean) As String

      Dim aChr As String
      Dim k1 As Integer
      Dim ii As Integer

      Dim inTxt As Boolean = isTextString

      If Not String.IsNullOrEmpty(inpStr) Then
         For k1 = 0 To inpStr.Length - 1
            aChr = inpStr.Substring(k1, 1)
            If aChr = "'" Then
               ' A doubled apostrophe flips the state twice, so O''Neil inside a literal leaves
               ' inTxt as it was.
               inTxt = Not inTxt
            Else
               If aChr = ";" Then
                  If Not inTxt AndAlso isSingleStmt Then
                     inpStr = ""
                     Exit For
                  End If
               Else
                  If aChr = "-" Then
                     If Not inTxt Then
                        ' The search runs from this '-' to the end, so a "--" inside a later
                        ' quoted literal also clears the input, e.g. "a - b = '--'".
                        ii = inpStr.IndexOf("--", k1, StringComparison.InvariantCultureIgnoreCase)
                        If ii > -1 Then
                           inpStr = ""
                           Exit For
                        End If
                     End If
                  End If
               End If
            End If
         Next
      End If

      ' An odd number of apostrophes leaves inTxt different from its starting value and blanks the
      ' input.
      If inTxt <> isTextString Then inpStr = ""

      Return inpStr

   End Function

   ''' <summary>
   ''' For each '.', collects the run of up to three letters just before it. Letter runs longer than
   ''' three keep their last three characters ("ABCD.x" gives "BCD"), and a digit before the '.'
   ''' stops the match entirely, so "T3.Id" adds nothing. "dbo" is skipped, repeats are added again,
   ''' and case is taken from the original text.
   ''' </summary>
   Public Function parseWhereClause4TblAbbrs(sqlWhere As String) As List(Of String)

      ' FROM CodeProject.com [Parsing Table and Column Names from a SQL Query Expression (C#)]
      ' article: https://www.codeproject.com/KB/questions/Parsing_Table_Column_Names/Parsing_Table_Column_Names.zip

      Dim strHay As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
      Dim strUpper As String = sqlWhere.ToUpper()
      Dim strAbbr As String
      Dim k1 As Integer
      Dim ii As Integer

      Dim rList As New List(Of String)

      If sqlWhere.Length < 3 Then Return rList
      ' The search starts at index 1, so a '.' at position 0 is never taken, and every later index
      ' has ii - 1 >= 0.
      k1 = 1
      ii = strUpper.IndexOf("."c, k1)
      Do While ii > 0
         If strHay.Contains(strUpper.Substring(ii - 1, 1)) Then     ' is previous character a letter (to allow code T3.Name)
            strAbbr = sqlWhere.Substring(ii - 1, 1)     ' build candidate table abbreviation
            If ii - 2 >= 0 Then
               If strHay.Contains(strUpper.Substring(ii - 2, 1)) Then   ' yes, check next previous character next, too.
                  strAbbr = sqlWhere.Substring(ii - 2, 1) & strAbbr
                  If ii - 3 >= 0 Then
                     If strHay.Contains(strUpper.Substring(ii - 3, 1)) Then   ' yes, check more characters
                        strAbbr = sqlWhere.Substring(ii - 3, 1) & strAbbr
                     End If
                  End If
               End If
            End If

            If String.Compare("dbo", strAbbr, StringComparison.InvariantCultureIgnoreCase) <> 0 Then rList.Add(strAbbr)

         End If

         k1 = ii + 1
         ii = strUpper.IndexOf("."c, k1)
      Loop

      Return rList


      ' Rules:
      '    1. Table Abbrs can be up to three characters (and must start with a letter)
      '    2. Tables Abbrs are always followed by a period (without spaces)
      '           E.g.
      '                  user1.Content       ' no
      '                  user1 uz    ' TableAbbr must be followed by a period (".")      ' no
      '                  Where X.Name = User1.Content                          ' yes

   End Function

   Public Function Prep_Fld(datum As Boolean) As String

      If datum Then
         Return "1"
      Else
         Return "0"
      End If

   End Function

   ''' <summary>
   ''' Every dbtyp yields "1" for True; the Catch is reached only if the handler is consulted for an
   ''' unexpected exception.
   ''' </summary>
   Public Function Prep_Fld(dbtyp As Short, datum As Boolean) As String

      Try
         If datum Then
            Select Case dbtyp
               Case DBTypes.MSAccess
                  Return "1"
               Case DBTypes.SQLServer
                  Return "1"
               Case Else            ' Unknown
                  Return "1"
            End Select
         Else
            Return "0"
         End If
      Catch ex As Exception
         If DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Continue, 235032,
                                      "Error manipulating data.",
                                      ex, "No remedy is available.",
                                      "Acc_DB:Prep_Fld") Then Throw
         Return CStr(datum)
      End Try

   End Function

   Public Function Prep_Fld(datum As String) As String

      ' A null or blank value becomes a quoted single space, "' '", not an empty literal.
      If datum Is Nothing Then
         datum = " "
      Else                          ' replace single quote characters with double single quotes (SQL-Server standard)
         datum = datum.Trim

         If datum.Length = 0 Then datum = " " Else datum = Double_Quotes(datum)
      End If

      Return "'" + datum + "'"

   End Function

   ''' <summary>
   ''' Text is cut to leng characters before Prep_Fld doubles apostrophes, so the output can hold
   ''' more than leng characters. E.g. leng 3 with "ab'c" gives "ab'", which is then written out as
   ''' 'ab'''.
   ''' </summary>
   Public Function Prep_Fld(datum As String, leng As Short) As String

      If String.IsNullOrEmpty(datum) Then
         datum = ""
      Else
         datum = datum.Trim
         If datum.Length > leng Then datum = datum.Substring(0, leng)
      End If

      Return Prep_Fld(datum)

   End Function

   Public Function Prep_Fld(datum As Date) As String

      Return Prep_Fld(datum, False)

   End Function

   ''' <summary>
   ''' The escaped slashes stay literal whatever the culture, and HH is the 24-hour clock. E.g. 4
   ''' Mar 2021 5:06:07 PM with time gives '2021/03/04 17:06:07'.
   ''' </summary>
   Public Function Prep_Fld(datum As Date, withTime As Boolean) As String

      Dim fmtTxt As String

      If withTime Then
         fmtTxt = "{0:yyyy\/MM\/dd HH:mm:ss}"
      Else
         fmtTxt = "{0:yyyy\/MM\/dd}"
      End If

      ' Dates earlier than 1900, including an unset Date, are written as '1900/01/01'.
      If datum < #1/1/1900# Then datum = #1/1/1900#
      Return "'" & String.Format(fmtTxt, datum) & "'"

   End Function

   ''' <summary>
   ''' Unlike Prep_Fld(datum, withTime), no 1900 floor is applied here. Every dbtyp wraps the text
   ''' in single quotes.
   ''' </summary>
   Public Function Prep_Fld(dbtyp As Short, datum As Date, withTime As Boolean) As String

      Dim fmtTxt As String

      Try
         If withTime Then
            fmtTxt = String.Format("{0:yyyy\/MM\/dd HH:mm:ss}", datum)
            Select Case dbtyp
               Case DBTypes.MSAccess
                  Return "'" + fmtTxt + "'"
               Case DBTypes.SQLServer
                  Return "'" + fmtTxt + "'"
               Case Else
                  Return "'" + fmtTxt + "'"
            End Select
         Else
            fmtTxt = String.Format("{0:yyyy\/MM\/dd}", datum)
            Select Case dbtyp
               Case DBTypes.MSAccess
                  Return "'" + fmtTxt + "'"
               Case DBTypes.SQLServer
                  Return "'" + fmtTxt + "'"
               Case Else
                  Return "'" + fmtTxt + "'"
            End Select
         End If
      Catch ex As Exception
         If DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Continue, 235034,
                                      "Error manipulating data.",
                                      ex, "No remedy is available.",
                                      "Acc_DB:Prep_Fld") Then Throw
         Return CStr(datum)
      End Try

   End Function

   ''' <summary>
   ''' ToString follows the current culture. This matters for the Decimal and Double overloads
   ''' below, whose decimal separator depends on the machine's settings.
   ''' </summary>
   Public Function Prep_Fld(datum As Integer) As String

      Return datum.ToString

   End Function

   Public Function Prep_Fld(datum As Short) As String

      Return datum.ToString

   End Function

   Public Function Prep_Fld(datum As Decimal) As String

      Return datum.ToString

   End Function

   Public Function Prep_Fld(datum As Double) As String

      Return datum.ToString

   End Function

   ''' <summary>
   ''' Splits inp_str on the first character of delim, finds the first segment whose leading
   ''' attrib.Length characters equal attrib (ignoring case), and replaces everything after that
   ''' segment's first '=' with new_txt. E.g. "Data Source=A;Initial Catalog=B" with ("Data Source",
   ''' "C") gives "Data Source=C;Initial Catalog=B". A key with a leading space does not match, and
   ''' when nothing matches the text comes back unchanged.
   ''' </summary>
   Public Function Rep_Attrib(inp_str As String, attrib As String,
                             new_txt As String, delim As String) As String

      ' allows replacing of a parameter in a string delimited by , and =
      ' attrib should reflect the field label to be changed
      '         including the = sign whether or not it is already there

      Dim ii, kk, jj As Integer
      Dim wk_s As String = ""
      Dim in_len As Integer = inp_str.Length

      ii = attrib.Length
      If ii = 0 Then Return inp_str
      ' Input no longer than the attribute label cannot hold both the label and a value, so it is
      ' returned as given.
      If in_len <= ii Then Return inp_str

      attrib = attrib.ToUpper
      Dim inp_ary As String() = inp_str.Split(Convert.ToChar(delim))
      For kk = inp_ary.GetLowerBound(0) To inp_ary.GetUpperBound(0)
         wk_s = inp_ary(kk)
         If attrib = SharedFns.MaxLength(wk_s, ii).ToUpper Then
            jj = wk_s.IndexOf("=", StringComparison.InvariantCultureIgnoreCase)
            ' jj > 0 requires at least one character before '='; the kept prefix runs through the
            ' '=' itself.
            If jj > 0 Then
               wk_s = SharedFns.MaxLength(wk_s, jj + 1) & new_txt
               inp_ary(kk) = wk_s
               Exit For
            End If
         End If
      Next

      wk_s = String.Join(delim, inp_ary)
      Return wk_s

   End Function

   ''' <summary>
   ''' Each character outside ASCII is encoded as '?', so the bytes match the text only for 7-bit
   ''' input.
   ''' </summary>
   Public Function StringToByteArray(str As String) As Byte()

      Return New System.Text.ASCIIEncoding().GetBytes(str)

   End Function

   Public Function UnDouble_Quotes(inpStr As String) As String

      Return inpStr.Replace("''", "'")

   End Function

   ''' <summary>
   ''' returns varying data type as a function of typ
   ''' </summary>
   ''' <param name="typ"></param>
   ''' <param name="datum"></param>
   ''' <returns>value casted to .Net object</returns>
   ''' <remarks></remarks>
   ''' HAS BEEN DEPRECATED - DO NOT USE.  USE CLASS DATABASE_DRIVER.UNPREP_FLD() instead
   Public Function UnPrep_Fld(typ As String, datum As String) As Object

      Dim item As String, rVal As Object

      Select Case typ
         Case "C", "c"      ' string
            item = datum.Trim
            If item.Length = 0 Then
               rVal = item
            Else
               If item.StartsWith("'", StringComparison.InvariantCultureIgnoreCase) Then
                  item = item.Substring(1)
                  If item.Length = 0 Then
                     rVal = item
                  Else
                     If item.EndsWith("'", StringComparison.InvariantCultureIgnoreCase) Then
                        item = SharedFns.MaxLength(item, item.Length - 1)
                     End If
                     item = UnDouble_Quotes(item)
                     rVal = item.Trim
                  End If
               Else
                  If "NULL " = item.PadRight(5).Substring(0, 5).ToUpper Then
                     rVal = DBNull.Value
                  Else
                     rVal = item
                  End If
               End If
            End If

         Case "I", "i", "R", "r"      ' integer, real   E.G., Convert string into a double data-type
            If IsNumeric(datum) Then
               rVal = Val(datum)
            Else
               rVal = DBNull.Value
            End If

         Case "D", "d"      ' date
            datum = datum.Replace("#", "")
            datum = datum.Replace("'", "")
            If IsDate(datum) Then
               rVal = CDate(datum)
            Else
               rVal = DBNull.Value
            End If

         Case "B", "b"       ' boolean
            ' Any '1' anywhere counts, so "10" and "-1" are True while "True" is False.
            rVal = datum.IndexOf("1", StringComparison.InvariantCultureIgnoreCase) >= 0

         Case Else          ' Everything Else
            rVal = DBNull.Value

      End Select

      Return rVal

   End Function

   Public Function UnPrep_FldB(datum As String) As Boolean

      ' Same rule as the "B" case above: "True" gives False, and "1" or "-1" gives True.
      Return datum.IndexOf("1", StringComparison.InvariantCultureIgnoreCase) > -1

   End Function

   Public Function UnPrep_FldC(datum As String) As String
      Dim item As String

      Try
         item = datum.Trim      ' trim required for SQL Server db?
         If item.StartsWith("'", StringComparison.InvariantCultureIgnoreCase) Then
            item = item.Substring(1)
            If item.EndsWith("'", StringComparison.InvariantCultureIgnoreCase) Then
               item = SharedFns.MaxLength(item, item.Length - 1)
            End If
            item = UnDouble_Quotes(item)
         Else
            ' Unlike UnPrep_Fld, only text that is exactly "NULL" after trimming, in any case,
            ' becomes "", because the whole padded string must equal "NULL ".
            If "NULL " = item.PadRight(5).ToUpper Then Return ""
         End If

         Return item.Trim

      Catch ex As Exception
         If DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Continue, 235050,
                                      "Error manipulating data.",
                                      ex, "No remedy is available.",
                                      "Acc_DB:UnPrep_FldC") Then Throw
         ' A Nothing datum fails at Trim and, unless rethrown, is returned as Nothing.
         Return datum
      End Try

   End Function

   Public Function UnPrep_FldD(datum As String) As Date

      Try
         datum = datum.Trim.Replace("#", "")
         datum = datum.Trim.Replace("'", "")
         ' Text that is not a date gives 1/1/1900, the same floor used elsewhere in this module.
         If IsDate(datum) Then Return CDate(datum) Else Return #1/1/1900#
      Catch ex As Exception
         If DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Continue, 235051,
                                      "Error manipulating data.",
                                      ex, "No remedy is available.",
                                      "Acc_DB:UnPrep_FldD") Then Throw
         Return #1/1/1900#
      End Try

   End Function

   Public Function UnPrep_FldI(datum As String) As Integer

      Try
         ' CInt rounds halves to even, so "2.5" gives 2. An out-of-range number such as
         ' "3000000000" throws OverflowException and, if handled, gives 0.
         If IsNumeric(datum) Then Return CInt(datum) Else Return 0
      Catch ex As Exception
         If DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Continue, 235052,
                                      "Error manipulating data.",
                                      ex, "No remedy is available.",
                                      "Acc_DB:UnPrep_FldI") Then Throw
         Return 0
      End Try

   End Function

   Public Function UnPrep_FldR(datum As String) As Double

      Try
         If IsNumeric(datum) Then Return CDbl(datum) Else Return 0.0
      Catch ex As Exception
         If DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Continue, 235053,
                                      "Error manipulating data.",
                                      ex, "No remedy is available.",
                                      "Acc_DB:UnPrep_FldR") Then Throw
         Return 0.0
      End Try

   End Function

   Public Function UnPrep_FldS(datum As String) As Short

      Try
         ' CShort works the same way; "40000" overflows and, if handled, gives 0.
         If IsNumeric(datum) Then Return CShort(datum) Else Return 0
      Catch ex As Exception
         If DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Continue, 235054,
                                      "Error manipulating data.",
                                      ex, "No remedy is available.",
                                      "Acc_DB:UnPrep_FldS") Then Throw
         Return 0
      End Try

   End Function

   Public Function UnPrep_FldY(datum As String) As Byte()

      Dim b(0) As Byte

      Try
         ' Nothing gives the one-element zero-byte array, not an empty array.
         If datum Is Nothing Then Return b
         If IsDBNull(datum) Then Return b
         Return StringToByteArray(datum)
      Catch ex As Exception
         If DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Continue, 235054,
                                      "Error manipulating data.",
                                      ex, "No remedy is available.",
                                      "Acc_DB:UnPrep_FldS") Then Throw
         Return b
      End Try

   End Function

   Public Sub Update_ConnectionString(ByRef connStr As String,
                                      srvr As String, db As String)

      Update_ConnectionString(connStr, srvr, db, "", "")

   End Sub

   ''' <summary>
   ''' Edits connStr in place. Each non-blank argument replaces the value of its existing key, or
   ''' appends ";Key=value" when the key is absent. Rep_Attrib matches a key only at the start of a
   ''' segment, which fits builder output such as "Data Source=x;Initial Catalog=y".
   ''' </summary>
   Public Sub Update_ConnectionString(ByRef connStr As String, srvr As String,
                                      db As String, UserID As String, pswd As String)

      If srvr.Trim.Length > 0 Then
         If 0 > connStr.IndexOf("Data Source", StringComparison.CurrentCultureIgnoreCase) Then
            connStr = connStr & ";Data Source=" & srvr
         Else
            connStr = Rep_Attrib(connStr, "Data Source", srvr, ";")
         End If
      End If

      If db.Trim.Length > 0 Then
         If 0 > connStr.IndexOf("Initial Catalog", StringComparison.CurrentCultureIgnoreCase) Then
            connStr = connStr & ";Initial Catalog=" & db
         Else
            connStr = Rep_Attrib(connStr, "Initial Catalog", db, ";")
         End If
      End If

      If UserID.Trim.Length > 0 Then
         If 0 > connStr.IndexOf("USER ID", StringComparison.CurrentCultureIgnoreCase) Then
            connStr = connStr & ";User ID=" & UserID
         Else
            connStr = Rep_Attrib(connStr, "User ID", UserID, ";")
         End If
         ' Integrated Security is set back to False whenever a User ID is given.
         connStr = Rep_Attrib(connStr, "Integrated Security", "False", ";")      ' use SQL Server security
         If pswd.Trim.Length > 0 Then
            If 0 > connStr.IndexOf("PASSWORD", StringComparison.CurrentCultureIgnoreCase) Then
               connStr = connStr & ";Password=" & pswd
            Else
               connStr = Rep_Attrib(connStr, "Password", pswd, ";")
            End If
         End If
      Else
         ' A blank UserID empties the values of the User ID and Password keys but keeps the keys,
         ' giving e.g. "User ID=;Password=", and turns integrated security on only if that key
         ' already exists.
         connStr = Rep_Attrib(connStr, "User ID", "", ";")
         connStr = Rep_Attrib(connStr, "Password", "", ";")
         connStr = Rep_Attrib(connStr, "Integrated Security", "True", ";")   ' use windows security
      End If

   End Sub

End Module
