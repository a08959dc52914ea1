' Defines part of a child form derived from FRM__CHIL. It holds six integer module values exposed
' through read-only properties, a DataSet shared by two BindingSource objects, grid and toolbar
' controls, and a CLECTGEST and CLE__CLDP reference. It also declares Win32 calls for starting a
' process under other credentials and for turning an error code into system text.
Imports System.Runtime.InteropServices

Imports DevExpress.Utils.Extensions
Imports DevExpress.Utils.Svg
Imports DevExpress.XtraBars
Imports Microsoft.VisualBasic.CompilerServices

Partial Public Class FRMCTGEST
    Inherits FRM__CHIL

#Region " Dichiarazioni "
    ''' <summary>
    ''' Backing fields for the six read-only properties below, which return them unchanged; all
    ''' start at zero except ModuliSupExt_P.
    ''' </summary>
    Private Moduli_P As Integer = 0
    Private ModuliExt_P As Integer = 0
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 4096
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    Public oCleGest As CLECTGEST
    Public oCallParams As CLE__CLDP

    Public dsGest As New DataSet
    Public dcTestate As New BindingSource
    Public dcRighe As New BindingSource
    Private proxyInstance As Object = Nothing

    Public strURL As String = ""
    Public strNomeFileAgg As String = ""
    Public strURLDoc As String = ""
#End Region

    Public WithEvents tlbVisParam As NTSBarMenuItem

#Region "API"
    ''' <summary>
    ''' Win32 call that launches a program under the given user name, domain and password. It
    ''' returns non-zero on success and fills PROCESS_INFO; the environment pointer is passed here
    ''' as a plain Integer.
    ''' </summary>
    <DllImport("advapi32.dll", EntryPoint:="CreateProcessWithLogonW")>
    Public Shared Function CreateProcessWithLogonW(<MarshalAs(UnmanagedType.LPWStr)> ByVal lpUsername As String, <MarshalAs(UnmanagedType.LPWStr)> ByVal lpDomain As String, <MarshalAs(UnmanagedType.LPWStr)> ByVal lpPassword As String, ByVal dwLogonFlags As Integer, <MarshalAs(UnmanagedType.LPWStr)> ByVal lpApplicationName As String, <MarshalAs(UnmanagedType.LPWStr)> ByVal lpCommandLine As String, ByVal lpCreationFlags As Integer, ByVal lpVoid As Integer, <MarshalAs(UnmanagedType.LPWStr)> ByVal lpCurrentDirectory As String, ByRef lpStartupInfo As STARTUP_INFO, ByRef lpProcessInfo As PROCESS_INFO) As Integer
    End Function
    ''' <summary>
    ''' LOGON_WITH_PROFILE loads the user's profile for the new process; CREATE_DEFAULT_ERROR_MODE
    ''' gives it the default error mode instead of the caller's.
    ''' </summary>
    Const LOGON_WITH_PROFILE = &H1
    Const CREATE_DEFAULT_ERROR_MODE = &H4000000

    ''' <summary>
    ''' The ANSI FormatMessage writes into a caller-supplied String, so that buffer must already
    ''' hold at least nSize characters. With FORMAT_MESSAGE_FROM_SYSTEM, the message id is a Win32
    ''' error code such as one returned by GetLastError.
    ''' </summary>
    Private Declare Function FormatMessage Lib "kernel32" Alias "FormatMessageA" (ByVal dwFlags As Integer, ByVal lpSource As IntPtr, ByVal dwMessageId As Integer, ByVal dwLanguageId As Integer, ByVal lpBuffer As String, ByVal nSize As Integer, ByVal Args As IntPtr) As Integer
    Private Declare Function GetLastError Lib "kernel32" () As Integer
    Const FORMAT_MESSAGE_FROM_SYSTEM = &H1000&
#End Region

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Public WithEvents grTestate As SytaVan.NTSGrid
    Public WithEvents grvTestate As SytaVan.NTSGridView
    Public WithEvents lbElaborazione As NTSLabel
    Public WithEvents tlbStrumenti As NTSBarSubItem
    Public WithEvents tlbStampaControlloTotali As NTSBarMenuItem

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit Dispose and only if it was created; the
        ' base form is disposed in every case.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Public ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property

    Public ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property

    Public ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property

    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property

    Public ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property

    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property

End Class
