Option Explicit On 
Imports System.io
Imports System.Windows.Forms
Imports System.Data.sqlclient
Imports Microsoft.VisualBasic.FileIO
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ScreenDesigner
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Container that the Windows Forms designer uses for components that are not controls, such as
    ''' timers and image lists.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each Friend WithEvents field holds one control. The WithEvents modifier lets handler methods
    ''' elsewhere in this partial class bind to its events with a Handles clause, and assigning a
    ''' new control to the field moves those handlers to that control. ChartValLenConstant is a
    ''' RadioButton, so with its default AutoCheck, checking it clears any other RadioButton that
    ''' shares its parent container.
    ''' </summary>
    Friend WithEvents ChartValLenConstant As System.Windows.Forms.RadioButton
    Friend WithEvents ChartValUnit As System.Windows.Forms.ComboBox
    Friend WithEvents ValueGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents ValueTagSet As System.Windows.Forms.Button
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents ValueTag As System.Windows.Forms.TextBox
    Friend WithEvents Label61 As System.Windows.Forms.Label
    ''' <summary>
    ''' ValueMin and ValueMax are TextBox fields, so their limits reach code only as Text strings.
    ''' Any comparison between the two, such as the minimum lying below the maximum, depends on
    ''' parsing both first.
    ''' </summary>
    Friend WithEvents ValueMin As System.Windows.Forms.TextBox
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents ValueMax As System.Windows.Forms.TextBox
    ''' <summary>
    ''' ValueDecPlace is a ComboBox whose SelectedIndex is -1 while no entry is chosen, and
    ''' SelectedItem is then Nothing.
    ''' </summary>
    Friend WithEvents ValueDecPlace As System.Windows.Forms.ComboBox
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents Label66 As System.Windows.Forms.Label
    ''' <summary>
    ''' ValueLargeChange, ValueSmallChange and ValIncDecStep are also plain TextBox fields, so each
    ''' step size is read as text and must be parsed before any arithmetic uses it.
    ''' </summary>
    Friend WithEvents ValueLargeChange As System.Windows.Forms.TextBox
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents ValueSmallChange As System.Windows.Forms.TextBox
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents ValIncDecStep As System.Windows.Forms.TextBox
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents ValueGaugeControl As System.Windows.Forms.ComboBox
    Friend WithEvents ValueGaugeWizard As System.Windows.Forms.Button
    Friend WithEvents ChartStyleGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents ChartStyleConType As System.Windows.Forms.ComboBox
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents ChartStyleType As System.Windows.Forms.ComboBox
    Friend WithEvents ChartStyleTestCon As System.Windows.Forms.Button
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents ChartStyleTableName As System.Windows.Forms.TextBox
    Friend WithEvents Label74 As System.Windows.Forms.Label
    ''' <summary>
    ''' ChartStylePassword is declared as an ordinary TextBox, and its Text property returns
    ''' whatever was typed as a plain String.
    ''' </summary>
    Friend WithEvents ChartStylePassword As System.Windows.Forms.TextBox
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents ChartStyleUserName As System.Windows.Forms.TextBox
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents ChartStyleDBaseName As System.Windows.Forms.TextBox
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents ChartStyleSrvAddress As System.Windows.Forms.TextBox
    Friend WithEvents ChartStyleWizard As System.Windows.Forms.Button
    Friend WithEvents StyleGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents ApranceCombo As System.Windows.Forms.ComboBox
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents StyleCombo As System.Windows.Forms.ComboBox
    Friend WithEvents EnableAdding As System.Windows.Forms.CheckBox
    Friend WithEvents EnableDeleting As System.Windows.Forms.CheckBox
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents UpDownCombo As System.Windows.Forms.ComboBox
    Friend WithEvents StyleReadOnly As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' UserObjectDelete is a ToolStripMenuItem, so a Handles clause binds to its Click event. The
    ''' buttons declared after it are ToolStripButton items with their own Click events.
    ''' </summary>
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents UserObjectDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpaceObjectHorizontalEqual As System.Windows.Forms.ToolStripButton
    Friend WithEvents SpaceObjectVerticalEqual As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SizeObjectHorizontalEqual As System.Windows.Forms.ToolStripButton
    Friend WithEvents SizeObjectVerticalEqual As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AddUserObjectButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' TreeView2Copy and FuncTreeViewCpy are separate TreeView fields, and each owns its own Nodes
    ''' collection. A TreeNode can belong to only one tree at a time, so adding a node that is still
    ''' in another tree throws, and copying between trees needs Clone or removal first.
    ''' </summary>
    Friend WithEvents TreeView2Copy As System.Windows.Forms.TreeView
    Friend WithEvents FuncTreeViewCpy As System.Windows.Forms.TreeView
    Friend WithEvents ValueThousandCheck As System.Windows.Forms.CheckBox
    Friend WithEvents TagUsageGroupBox As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' TagUsageDtGrid is a DataGridView. Column6, Column7 and Column8 are its text-box column
    ''' fields, kept so code can reach those columns directly instead of by index or name.
    ''' </summary>
    Friend WithEvents TagUsageDtGrid As System.Windows.Forms.DataGridView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TagUsageCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' TopMostCheckBox is a CheckBox whose Checked value is a Boolean, while its CheckState can
    ''' also be Indeterminate when ThreeState is set.
    ''' </summary>
    Friend WithEvents TopMostCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ResizeGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents ResizeButton As System.Windows.Forms.Button
    Friend WithEvents Label77 As System.Windows.Forms.Label
    ''' <summary>
    ''' ResizeNumeric is a NumericUpDown whose Value is a Decimal bounded by its Minimum and
    ''' Maximum. Assigning a value outside that range throws ArgumentOutOfRangeException, so a
    ''' computed value has to be clamped before it is set.
    ''' </summary>
    Friend WithEvents ResizeNumeric As System.Windows.Forms.NumericUpDown

#Region " DLL Imports "

    ''' <summary>
    ''' Win32 GetDesktopWindow returns the handle of the desktop window, which covers the whole
    ''' screen.
    ''' </summary>
    Declare Function GetDesktopWindow Lib "user32" () As IntPtr

    ''' <summary>
    ''' Win32 LockWindowUpdate stops drawing in the given window until it is called again with zero.
    ''' Only one window in the system can be locked at a time, so a second lock fails while the
    ''' first is still held. Every lock has to be paired with an unlock on all paths, including
    ''' error paths, or the window stays frozen.
    ''' </summary>
    Declare Function LockWindowUpdate Lib "user32" _
                     (ByVal hwndLock As IntPtr) As Long

#End Region

    'Object Page değiştirildiği kodla yapılıyormu belirlemek için kullanılır.
    Friend ObjeTut As Boolean
    'Organize sırasındaki nesnelerin yer aldığı Clintler.
    Private ClientOrgLoc As ArrayList
    'Hata mesajı neden ortaya çıktığında gerekli kontrole dönmek için kullanılır.
    Friend LastPropertyName As String
    ''' <summary>
    ''' LastFunctionName is Private, so only this class's own code reads or writes it. Until it is
    ''' first assigned it holds Nothing.
    ''' </summary>
    Private LastFunctionName As String
    ''' <summary>
    ''' BlokValueChange is a Friend Boolean, so any code in the same assembly can set it, and it
    ''' starts as False when the form is created.
    ''' </summary>
    Friend BlokValueChange As Boolean

End Class
