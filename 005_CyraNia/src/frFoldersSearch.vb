' A partial Windows Form class that declares the search controls as WithEvents fields, keeps
' per-form filter and paging state, builds its controls in the constructor and releases its
' component container on disposal.
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frFoldersSearch
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btCreateExcelReport As Button
    Friend WithEvents chkShowSubfolders As CheckBox
    Friend WithEvents chkLocks As CheckBox
    Friend WithEvents txtSearchFolder As TextBox
    Friend WithEvents Panel4 As Panel
    Friend WithEvents btSearchFolder As Button
    Friend WithEvents Panel5 As Panel

    ''' <summary>
    ''' This view is created along with each form instance, so it exists before the constructor body
    ''' runs.
    ''' </summary>
    Dim objDataView As New DataView
    Dim bolDateFrom As Boolean
    Dim bolDateTo As Boolean
    Dim strKeyWordCriteria As String
    Dim strAll As String = ""
    Dim txtSelectedCellValue As String
    Dim txtSelectedCellName As String
    Dim bolFilter As Boolean = False
    Dim txtSelectedCellHeaderText As String
    ''' <summary>
    ''' PageSize starts at 5,000,000, while NumberOfRecords and TotalPages start at zero.
    ''' </summary>
    Private PageSize As Integer = 5000000
    Dim NumberOfRecords As Integer
    Dim TotalPages As Integer

    ''' <summary>
    ''' InitializeComponent must run here so the WithEvents controls are assigned before anything
    ''' uses them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base Dispose still runs if disposing the components
        ' throws.
        Try
            ' Components are disposed only on an explicit Dispose call, and only if the container
            ' was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
