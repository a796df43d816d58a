' Declares the designer half of the main form: a file-system watcher, a context menu, a content
' tab with list, combo, text and link controls whose events the form can handle, plus state for
' list rows and sorting. The constructor builds the controls, and Dispose releases the component
' container before the base form.
Imports System.ComponentModel
Imports ControlLibrary
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    'Windows 窗体设计器所必需的

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Watcher As System.IO.FileSystemWatcher
    Friend WithEvents MenuFilesN As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 粘贴PToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 删除DToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabContent As System.Windows.Forms.TabPage
    Friend WithEvents ComboContentFunctions As System.Windows.Forms.ComboBox
    Friend WithEvents LabelContentGroup As System.Windows.Forms.Label
    Friend WithEvents ListContentFuntions As System.Windows.Forms.ListView
    Friend WithEvents ImageContent As System.Windows.Forms.ImageList
    Friend WithEvents LabelContentChoose As System.Windows.Forms.Label
    Friend WithEvents ComboContentChoose As System.Windows.Forms.ComboBox
    Friend WithEvents LabelContentRange As System.Windows.Forms.Label
    Friend WithEvents ComboContentRange As System.Windows.Forms.ComboBox
    Friend WithEvents TextContentDescription As System.Windows.Forms.RichTextBox
    Friend WithEvents LabelContentDescription As System.Windows.Forms.Label
    Friend WithEvents LabelContentProgress As System.Windows.Forms.Label
    Friend WithEvents LabelContentProgressText As System.Windows.Forms.Label
    Friend WithEvents LinkContentRun As System.Windows.Forms.LinkLabel

    Private Changing As Boolean = False
    ''' <summary>
    ''' FoldList and FileList each map a string key to a ListViewItem and start as Nothing, so they
    ''' must be created before any lookup.
    ''' </summary>
    Private FoldList As Dictionary(Of String, ListViewItem)
    Private FileList As Dictionary(Of String, ListViewItem)
    ''' <summary>
    ''' Each comparer is created once with the form, so every sort reuses the same instance.
    ''' </summary>
    Friend TextSorter As New ListViewSubItemComparerText()
    Friend LengthSorter As New ListViewSubItemComparerFileLength()

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally ensures the base form is disposed even if releasing components throws;
        ' components is skipped when Nothing or when disposing is False.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
