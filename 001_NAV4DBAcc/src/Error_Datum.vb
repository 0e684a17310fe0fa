#Region "Imports directives"
Imports VB = Microsoft.VisualBasic
Imports System.Windows
Imports System.Windows.Controls
#End Region

''' <summary>Holds information about a specific error that is being handled</summary>
<System.Runtime.InteropServices.ComVisibleAttribute(False)>
Public Class Error_Datum

#Region "Member variables"

    ''' <summary>The error number of the current or current active error</summary>
    Private lclerr_num As Integer = 0

    ''' <summary>The error message[s] you wish to display to the user</summary>
    Private lclerr_msg As String = ""

    ''' <summary>Information to the user on what might be done to fix the problem</summary>
    Private lclerr_remedy As String = ""

    ''' <summary>Contains the description for the error that has been issued</summary>
    Private lclerr_descrip As String = ""

    ''' <summary>The path identifying where the error occurred.</summary>
    Private lclerr_path As String = ""

    ''' <summary>The Detailed StackTrace from the Exception</summary>
    Private lclerr_errTrace As String = ""

    ''' <summary>The date and time the error was encountered</summary>
    Private lclerr_timestamp As DateTime = Date.Now     'initial value for error

#End Region

#Region "Constructors"

    ''' <summary>
    ''' The timestamp still gets the creation time from its initializer, and number 0 marks no
    ''' error.
    ''' </summary>
    Public Sub New()
        'default constructor, not an error
    End Sub

    ''' <summary>
    ''' Values are stored exactly as given. The trimming, the Description fallback and the "No
    ''' remedy" filter of the setters are not applied, so a remedy of "No remedy is available."
    ''' passed here is kept.
    ''' </summary>
    Public Sub New(ByVal errNum As Integer, _
                   ByVal msg As String, _
                   ByVal descrip As String, _
                   ByVal remedy As String, _
                   ByVal codeLoc As String)
        lclerr_num = errNum
        lclerr_msg = msg
        lclerr_remedy = remedy
        lclerr_descrip = descrip
        lclerr_path = codeLoc
        lclerr_errTrace = ""
        lclerr_timestamp = Date.Now
    End Sub

    Public Sub New(ByVal errNum As Integer, _
                   ByVal msg As String, _
                   ByVal descrip As String, _
                   ByVal remedy As String, _
                   ByVal codeLoc As String, _
                   ByVal errTrace As String)
        lclerr_num = errNum
        lclerr_msg = msg
        lclerr_remedy = remedy
        lclerr_descrip = descrip
        lclerr_path = codeLoc
        lclerr_errTrace = errTrace
        lclerr_timestamp = Date.Now
    End Sub

#End Region

#Region "Properties"

    ''' <summary>Description associated with the error number</summary>
    ''' <value>Text description</value>
    ''' <returns>Test description</returns>
    Public Property Description() As String

        Get
            Return lclerr_descrip
        End Get

        Set(ByVal descrip As String)
            ' Set errNumber before Description. An empty or blank description is replaced by
            ' the Get_Descrip text only when the number is already nonzero.
            If IsDBNull(descrip) OrElse descrip Is Nothing Then
                lclerr_descrip = ""
            Else
                lclerr_descrip = descrip.Trim
            End If

            'If no description is supplied, one can be associated with the error number
            If lclerr_descrip.Length = 0 AndAlso lclerr_num <> 0 Then
                lclerr_descrip = Get_Descrip(lclerr_num)
            End If
        End Set

    End Property

    ''' <summary>Error Number</summary>
    ''' <value>Integer representing a code designating the current error</value>
    ''' <returns>Error number of current error</returns>
    Public Property errNumber() As Integer

        Get
            Return lclerr_num
        End Get

        Set(ByVal number As Integer)
            If IsDBNull(number) Then
                lclerr_num = 0
            Else
                lclerr_num = number
            End If
        End Set

    End Property

    ''' <summary>StackTrace associated with the current error</summary>
    ''' <value>String containing the stack trace data</value>
    ''' <returns>String containing the stack trace data</returns>
    Public Property errTrace() As String

        Get
            Return lclerr_errTrace
        End Get

        Set(ByVal trace As String)
            If IsDBNull(trace) OrElse trace Is Nothing Then
                lclerr_errTrace = ""
            Else
                ' Trace, location and message are trimmed only when set through their
                ' properties.
                lclerr_errTrace = trace.Trim
            End If
        End Set

    End Property

    ''' <summary>Identifies the current location in the code to identify where the error occurred</summary>
    ''' <value>String containing path to location of current error</value>
    ''' <returns>String containing path to location of current error</returns>
    ''' <remarks>Subroutine.subroutine etc., Class.Subroutine, Thread.Class.Subroutine</remarks>
    Public Property Location() As String

        Get
            Return lclerr_path
        End Get

        Set(ByVal locText As String)
            If IsDBNull(locText) OrElse locText Is Nothing Then
                lclerr_path = ""
            Else
                lclerr_path = locText.Trim
            End If
        End Set

    End Property

    ''' <summary>Error Message associated with the current error</summary>
    ''' <value>String containing error message data for current error</value>
    ''' <returns>String containing error message data for current error</returns>
    Public Property Message() As String

        Get
            Return lclerr_msg
        End Get

        Set(ByVal msgText As String)
            If IsDBNull(msgText) OrElse msgText Is Nothing Then
                lclerr_msg = ""
            Else
                lclerr_msg = msgText.Trim
            End If
        End Set

    End Property

    ''' <summary>Action the user can take to correct, or circumvent, the current error</summary>
    ''' <value>String containing remedy for current error</value>
    ''' <returns>String containing remedy for current error</returns>
    Public Property Remedy() As String

        Get
            Return lclerr_remedy
        End Get

        Set(ByVal remedyText As String)
            If IsDBNull(remedyText) OrElse remedyText Is Nothing Then
                lclerr_remedy = ""
            Else
                ' Contains is case-sensitive here, so any remedy containing "No remedy" is
                ' dropped, while "no remedy" is kept.
                lclerr_remedy = remedyText.Trim

                'if they found a way to circumvent the remedy message that says there is no remedy, then why show the message?
                If lclerr_remedy.Contains("No remedy") Then
                    lclerr_remedy = ""
                End If
            End If
        End Set

    End Property

#End Region

#Region "Error structures and routines"

    ''' <summary>Returns a formattted datum of data in string form.</summary>
    ''' <returns>String containing a processed version of the error datum data</returns>
    Public Overrides Function ToString() As String
        Dim msgs As String

        ' Only the number, time, message, description and trace are included; remedy and
        ' location are left out. The time carries milliseconds after a colon, and "/" follows
        ' the culture's date separator.
        msgs = "      Error #" & lclerr_num.ToString & CRLF & _
               "      Time: " & lclerr_timestamp.ToString("yyyy/MM/dd HH:mm:ss:fff") & CRLF & _
               "      Message: " & lclerr_msg & CRLF & _
               "      Description: " & lclerr_descrip & CRLF & _
               "      StackTrace: " & lclerr_errTrace

        Return msgs
    End Function

    ''' <summary>Gets description for the current error</summary>
    ''' <param name="errnum">Current error number</param>
    ''' <returns>Description for the current error</returns>
    Public Shared Function Get_Descrip(ByRef errnum As Integer) As String

        ' Gives the number back as text, e.g. 42 gives "[Error # 42 not looked up]". The
        ' errnum argument is not changed.
        Return "[Error # " & errnum.ToString & " not looked up]"

    End Function

    Public Shared Function Get_ADO_Err_Descrip(ByRef errnum As Integer) As String

        Return "(Unknown ADO Error, " & errnum.ToString & ")"

    End Function

    Public Shared Function Get_Project_Err_Descrip(ByRef errnum As Integer) As String

        Return "(Unknown Error, " & errnum.ToString & ")"

    End Function

    Public Shared Function Get_VB_Descrip(ByRef errnum As Integer) As String

        Return "(Error: " & errnum.ToString & ")"

    End Function

    Public Shared Function Get_VB_Descrip2(ByRef errnum As Integer) As String

        Return "(Error: " & errnum.ToString & ")"

    End Function

    Public Shared Function Get_VB_Descrip3(ByRef errnum As Integer) As String

        Return "(Error: " & errnum.ToString & ")"

    End Function

#End Region

End Class
