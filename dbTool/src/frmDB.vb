' Declares part of the main form class: the controls it holds as WithEvents fields, a few private
' state fields, its constructor and its disposal. The designer attribute marks the class as
' designer-managed. The constructor hands control to InitializeComponent, so the form's setup runs
' before any other code uses the fields. Dispose releases the designer's component container and
' then the form itself.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Windows
Imports System.Data.SqlClient

Imports EldaRel.Forms
Imports EldaRel.DatabaseTools
Imports EldaRel.Utilities

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDB
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets a method with a matching Handles clause receive each control's events;
    ''' assigning a new object to one of these fields detaches those handlers from the old object
    ''' and attaches them to the new one.
    ''' </summary>
    Friend WithEvents btnExcelExport As System.Windows.Forms.Button
    Friend WithEvents btnTableIndexes As System.Windows.Forms.Button
    Friend WithEvents ttMain As System.Windows.Forms.ToolTip
    Friend WithEvents hpdbTool As System.Windows.Forms.HelpProvider
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IndexToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents rtbQuery As EldaRel.Forms.SqlServerSyntaxHilightTextBox
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabDictionary As System.Windows.Forms.TabPage
    Friend WithEvents lvDictionary As System.Windows.Forms.ListView
    Friend WithEvents btnAddTable As System.Windows.Forms.Button
    Friend WithEvents txtDataDescription As System.Windows.Forms.TextBox
    Friend WithEvents btnDictionaryUpdate As System.Windows.Forms.Button
    Friend WithEvents chkReturnAll As System.Windows.Forms.CheckBox
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BuyOnnLineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EncryptToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnDictionaryPrint As System.Windows.Forms.Button
    Friend WithEvents btnExportDictionary As System.Windows.Forms.Button
    Friend WithEvents DefaultSizeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnPrintSampleData As System.Windows.Forms.Button
    Friend WithEvents rbSql As System.Windows.Forms.RadioButton
    Friend WithEvents rbWindow As System.Windows.Forms.RadioButton
    Friend WithEvents btnLastConnectionStr As System.Windows.Forms.Button
    Friend WithEvents btnFirstConnectionStr As System.Windows.Forms.Button
    Friend WithEvents btnExportTable As System.Windows.Forms.Button
    Friend WithEvents SupportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    Private mEditMode As Boolean
    ''' <summary>
    ''' With no As clause this field is typed Object, so member calls on it are late-bound and
    ''' resolved at run time rather than checked at compile time.
    ''' </summary>
    Private mlvwColumnSorter = New ListViewColumnSorter()
    Private bCboTablesLoaded As Boolean
    Private mbConnected As Boolean

    ''' <summary>
    ''' InitializeComponent must come first, so code added after it can rely on the controls already
    ''' existing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only an explicit Dispose call passes True, because from a finalizer other managed
        ' objects may already be gone; components stays Nothing when the designer added nothing
        ' that needs it.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs whether or not the block above did, so the form's own window
        ' resources are released either way.
        MyBase.Dispose(disposing)
    End Sub

End Class
