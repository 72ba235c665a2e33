' Declares the shared part of a DotNetBar Office2007Form: a Dispose override, the
' designer-declared controls (thumbnail view, annotation list, filter box, context menus, timer),
' and a large set of public fields holding the open document's state for code outside this
' listing. That state covers file names, annotation lookup tables, bookmarks, per-page rotation
' and exam question and response arrays. Most fields are Public, so other code can read and write
' them directly. Win32 scroll functions and message constants are declared here so the form can
' read scroll positions and post scroll requests to window handles.
Imports O2S.Components.PDFRender4NET
Imports O2S.Components.PDFView4NET
Imports O2S.Components.PDFView4NET.Annotations
Imports DevComponents.DotNetBar
Imports DevComponents.AdvTree


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormDocument
    Inherits DevComponents.DotNetBar.Office2007Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally ensures MyBase.Dispose still runs when disposing the component container
        ' throws, so the form's own handles are released either way.
        Try
            ' Components are only released on the explicit disposing path; components stays
            ' Nothing when the form holds no container-based components, hence the check.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses on these controls wire their events automatically when the
    ''' fields are assigned.
    ''' </summary>
    Friend WithEvents ElementStyle2 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents TabItem6 As DevComponents.DotNetBar.TabItem
    Friend WithEvents ContextMenuStrip3 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem_DeleteFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_EditFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PdfPageThumbnailView1 As O2S.Components.PDFView4NET.PDFPageThumbnailView
    Friend WithEvents ContextMenuStrip4 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem_TextCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_Preview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents ListViewEx_Annotation As DevComponents.DotNetBar.Controls.ListViewEx
    Friend WithEvents ColumnHeader_Icon As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader_Subject As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader_PageNo As System.Windows.Forms.ColumnHeader
    Friend WithEvents Panel_Fillter As System.Windows.Forms.Panel
    Friend WithEvents TextBoxX_Fillter As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX

    Public frmForm1 As Form1
    Public notes_text() As String
    Public notes_creationDate() As String
    Public notes_modifiedDate() As String
    Public selected_annotation As O2S.Components.PDFView4NET.Annotations.PDFAnnotation

    Public incrementalSearchStarted As Boolean
    Public DocumentChange As Boolean
    Public FileName, PdfFileName, xmlFileName As String

    'for annotations
    Public admin_annotation As Boolean
    Public ViewMode As String
    Public reset_Type As Integer
    Public reset_annotation As Object
    Public reset_annotation_save As O2S.Components.PDFView4NET.Annotations.PDFAnnotation
    Public doc_filename As String

    Public docuemnt_open As Boolean
    Public FA_InsertFalg As Boolean
    Public FA_Description As String
    Public FA_Contents As String
    Public FA_FileName As String

    ' page-change ------------------------------------------------------------------------------------------------
    Public page_Rotation() As Integer
    Public rotate90 As Boolean


    'hold the annotation value
    Public ha_annotation As System.Collections.Hashtable
    Public ha_fontname As System.Collections.Hashtable
    Public ha_fontsize As System.Collections.Hashtable
    Public ha_origianl_id As System.Collections.Hashtable
    Public ha_annotation_indexid As System.Collections.Hashtable

    ''' <summary>
    ''' The annotation count per row is held in all_annotation_cnt rather than taken from the array
    ''' bounds, so the two must be updated together.
    ''' </summary>
    Public all_annotation(,) As annotation_item_info
    Public all_annotation_cnt() As Integer
    Public all_annotation_total As Integer

    Dim search_flag As Boolean
    Public program_change As Boolean
    ''' <summary>
    ''' bookmark_count is tracked apart from the array length, so entries past that count should not
    ''' be treated as live bookmarks.
    ''' </summary>
    Public bookmark_info() As bookmark_item_info
    Public bookmark_count As Integer
    Private selected_bookmark_node As System.Windows.Forms.TreeNode

    Public selected_text As O2S.Components.PDFView4NET.Text.PDFTextSelection

    Private sv_FileAttachmentAnnotation As O2S.Components.PDFView4NET.Annotations.PDFFileAttachmentAnnotation

    'for examination 
    Public exam_extract As Boolean
    ''' <summary>
    ''' The exam arrays below share one index layout: the first index is the varnum group and the
    ''' second the item within it, per the inline notes.
    ''' </summary>
    Public exam_cnt() As Integer 'for page
    Public exam_id(,) As String ' exam id  ; varnum , cnt
    Public exam_type(,) As Integer '; varnum,cnt
    Public exam_question(,) As String '; varnum,  cnt
    Public exam_selcount(,) As Integer '; varnum  cnt
    Public exam_anscount(,) As Integer '; varnum  cnt
    Public exam_ans(,) As String '        ;  varnum, cnt
    ''' <summary>
    ''' Adds a third index for the answer choice, bounded by the matching exam_anscount entry.
    ''' </summary>
    Public exam_selectvalue(,,) As String '   exam_selectvalue(num, i,j ) ' varnum, i= cnt ,j = anscount
    Public exam_explian(,) As String '; varnum  cnt
    Public exam_imagefile(,) As String '; varnum   cnt

    ''' <summary>
    ''' Response arrays mirror the question arrays' (varnum, cnt) shape, so they need resizing
    ''' alongside them.
    ''' </summary>
    Public exam_response_ans(,) As String '    ;   varnum   cnt
    Public exam_response_collect(,) As Boolean '       ; (varnum,cnt)
    Public exam_response_start(,) As DateTime '; varnum,cnt
    Public exam_response_end(,) As DateTime '; varnum ,cnt
    Public exam_header_start() As DateTime
    Public exam_header_end() As DateTime


    Private p_ExitFlag As Boolean
    Private lbl As System.Windows.Forms.Label
    Private lbl_flag As Boolean
    Private txtlbl As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Both scroll functions take a window handle and a bar id, 0 for horizontal and 1 for
    ''' vertical, matching the SBS constants below.
    ''' </summary>
    Private Declare Function GetScrollPos Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal nBar As Integer) As Integer
    Private Declare Function SetScrollPos Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal nBar As Integer, ByVal nPos As Integer, ByVal bRedraw As Boolean) As Integer
    ''' <summary>
    ''' PostMessage queues the message and returns at once, so a posted scroll is applied only after
    ''' the target window's message loop handles it.
    ''' </summary>
    Private Declare Function PostMessageA Lib "user32.dll" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Boolean
    Const SBS_HORZ As Integer = &H0
    Const SBS_VERT As Integer = &H1
    Const WM_VSCROLL As Integer = &H115
    Const WM_HSCROLL As Integer = &H114

    ''' <summary>
    ''' For WM_HSCROLL and WM_VSCROLL, the low word of wParam carries a request such as
    ''' SB_THUMBPOSITION and the high word the target position.
    ''' </summary>
    Const SB_THUMBPOSITION As Integer = &H4
    ''' <summary>
    ''' Holds the last mouse-down coordinates so later mouse events can work out a movement offset
    ''' from them.
    ''' </summary>
    Private mouse_down_x As Integer
    Private mouse_down_y As Integer

    Public pointerimg As System.Windows.Forms.PictureBox

End Class
