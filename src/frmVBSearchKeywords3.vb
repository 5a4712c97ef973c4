' Declares the main form's controls, its constants and its state fields, and disposes the designer
' component container when the form is disposed. The control fields use WithEvents, so handlers
' elsewhere in this partial class can bind to them through Handles clauses. The array and string
' fields start as Nothing and are filled by other code in the class.
Imports VBSearchKeywords3.Win32API

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmVBSearchKeywords3
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach to each control, and assigning a different control to
    ''' the field moves those handlers to the new instance. Friend scope exposes each control to the
    ''' whole assembly.
    ''' </summary>
    Friend WithEvents BTN_OK As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BTN_CANCEL As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents STS_STATUS As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DGV_KEYWORDS As System.Windows.Forms.DataGridView
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CHK_OMIT_COMMENTS As Windows.Forms.CheckBox
    Friend WithEvents CHK_CASE As Windows.Forms.CheckBox
    Friend WithEvents CHK_REGEX As Windows.Forms.CheckBox
    Friend WithEvents Label4 As Windows.Forms.Label
    Friend WithEvents CBO_SYSTEM_TITLE As Windows.Forms.ComboBox
    ''' <summary>
    ''' These fields use control types from the project's own namespace, not the stock Windows Forms
    ''' classes.
    ''' </summary>
    Friend WithEvents CCN_TXT_PATHNAME As VBSearchKeywords3.TXT_PATHNAME
    Friend WithEvents BTN_PATHNAME As Windows.Forms.Button
    Friend WithEvents CCN_DGV_PATHNAME As VBSearchKeywords3.DGV_PATHNAME
    Friend WithEvents DataGridViewTextBoxColumn1 As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GRB_MODE As VBSearchKeywords3.ColoredGroupBox1
    Friend WithEvents OPT_VB As Windows.Forms.RadioButton
    Friend WithEvents OPT_SIN As Windows.Forms.RadioButton
    Friend WithEvents Panel1 As Windows.Forms.Panel
    Friend WithEvents MenuStrip1 As Windows.Forms.MenuStrip
    Friend WithEvents MNU_CLEAR_KEYWORD As Windows.Forms.ToolStripMenuItem
    Friend WithEvents MNU_CLEAR_OMITPATH As Windows.Forms.ToolStripMenuItem
    Friend WithEvents CHK_PREV_NEXT As Windows.Forms.CheckBox
    Friend WithEvents BTN_PATHNAME2 As Windows.Forms.Button
    Friend WithEvents GRB_OPTION As VBSearchKeywords3.ColoredGroupBox1
    Friend WithEvents MNU_DELETE_TITLE As Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip1 As Windows.Forms.ToolTip
    Friend WithEvents MNU_GUIDE As Windows.Forms.ToolStripMenuItem
    Friend WithEvents GRB_MULTI As VBSearchKeywords3.ColoredGroupBox1
    Friend WithEvents OPT_AND As Windows.Forms.RadioButton
    Friend WithEvents OPT_OR As Windows.Forms.RadioButton
    Friend WithEvents ContextMenuStrip1 As Windows.Forms.ContextMenuStrip
    Friend WithEvents CMS_PASTE As Windows.Forms.ToolStripMenuItem
    Friend WithEvents GRB_INSTANCE As VBSearchKeywords3.ColoredGroupBox1
    Friend WithEvents OPT_OLD_INSTANCE As Windows.Forms.RadioButton
    Friend WithEvents OPT_NEW_INSTANCE As Windows.Forms.RadioButton
    Friend WithEvents CHK_SEPARATE_MODULE As Windows.Forms.CheckBox
    Friend WithEvents CHK_WORDWRAP As Windows.Forms.CheckBox

    ''' <summary>
    ''' These private constants are fixed at compile time and can be seen only inside this class.
    ''' </summary>
    Private Const g_cnsFldCnt As Integer = 4
    Private Const g_cnsFldCnt2 As Integer = 2
    Private Const g_cnsCellMaxChars As Integer = 910

    ''' <summary>
    ''' This field stays Nothing until something assigns an instance to it.
    ''' </summary>
    Private g_objOmitDoubleClick As clsOmitDoubleClick2

    ''' <summary>
    ''' An array declared without bounds is Nothing until it is assigned or ReDim'd, so code must
    ''' test for Nothing before calling UBound or reading Length.
    ''' </summary>
    Private g_tblKeyword() As String

    Private g_tblOmitFolder() As String

    Private g_tblSystem() As g_typSystem

    ''' <summary>
    ''' Object elements can hold any type, so readers must cast them.
    ''' </summary>
    Private g_tblSouceRow() As Object

    Private g_tblSouceRow2() As Object

    Private g_strProgramId As String
    Private g_strProcedure As String

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base Dispose still runs if components.Dispose throws.
        Try
            ' When disposing is False, the call comes from the finalizer and managed objects must
            ' not be touched. AndAlso skips the call when components is Nothing.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Base disposal releases the window handle and the child controls.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
