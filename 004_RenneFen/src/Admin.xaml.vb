Imports System.Windows.Controls.Primitives

Imports System.Windows.Markup

Imports System.Net.Mail
Imports System.Xml.XPath
Imports System.ComponentModel.TypeConverter
Imports System.Security.Cryptography

Imports NAV4_DBAcc
Imports DorvaLor

Partial Public Class Admin
    Inherits System.Windows.Window


#Region " Variable Declarations and routines needed for Multiple pages "

    ''' <summary>
    ''' Starts as Nothing until the field tree is built (InitForm).
    ''' </summary>
    Private selFlds As RptCriteria          'Group Changes

    ''' <summary>
    ''' Declaring an array with no bounds leaves it Nothing, not a zero-length array, so Length,
    ''' UBound or For Each on it throws. ReDim Preserve on the Nothing value is allowed and creates
    ''' a new array.
    ''' </summary>
    Private rptParms_lst() As String

#End Region


End Class
