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


    ''' <summary>
    ''' Defaults to Nothing until assigned, so any use must first check for Nothing.
    ''' </summary>
    Private lclCallingForm As VisitDtl

    ''' <summary>
    ''' Defaults to False when the window is constructed.
    ''' </summary>
    Private lclmodified As Boolean


End Class
