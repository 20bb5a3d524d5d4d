' Declares the designer half of the results form. It holds the chart, text boxes, radio buttons,
' menu item and tooltip, the form-level state fields, and a table of save-dialog settings. The
' constructor builds the controls, and Dispose releases the designer's component container before
' the base form cleans up.
Imports System.Windows.Forms.DataVisualization
Imports System.Windows.Forms.DataVisualization.Charting

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class resultsFrm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form disposes itself even if releasing the
        ' component container throws.
        Try
            ' The container is released only on an explicit dispose, when disposing is True.
            ' During finalization it is left alone, and it stays Nothing if no component ever
            ' needed one.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets code in the other part of this partial class attach to these controls'
    ''' events through Handles clauses.
    ''' </summary>
    Friend WithEvents ReactivityChart As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents RankedModificationsTabTextBox As System.Windows.Forms.RichTextBox
    Friend WithEvents RankedPeptideTextBox As System.Windows.Forms.RichTextBox
    Friend WithEvents SaveItem2AsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents SinglePeptideSpecificityButton As System.Windows.Forms.RadioButton
    Friend WithEvents MultiPeptideSpecificityButton As System.Windows.Forms.RadioButton
    Friend WithEvents MultiPeptideToBkButton As System.Windows.Forms.RadioButton
    Friend WithEvents AnnotationToolTip As System.Windows.Forms.ToolTip

    Private IsModified As Boolean = False
    Private UpdatingFormData As Boolean = False
    ''' <summary>
    ''' Starts at 1, so the first modification analysis tab refers to modification number one rather
    ''' than zero.
    ''' </summary>
    Private ModificationTabNumber As Integer = 1    'the modification number of the current modification analysis tab
    ''' <summary>
    ''' Starts at (-1, -1), which lies outside any pair of non-negative coordinates.
    ''' </summary>
    Private LastArrayToolTipPoint As New Point(-1, -1)  'the last point on the array that a tooltip was triggered for
    Private AnnotationPictureOffsetY As Integer = 0     'data associated with the AnnotationPictureBox after dragging
    Private SpecificityChartMode As SpecificityChartModeEnum = SpecificityChartModeEnum.MULTIPEP
    ''' <summary>
    ''' Each filled entry holds four strings: a save-dialog title, a suffix for the file name, an
    ''' extension and a dialog filter. The 27 entries cover png images, csv tables and one txt log.
    ''' Entries built from four Nothing values carry no save settings.
    ''' </summary>
    Private TabsInfo() As TabInfoStructure = {
        New TabInfoStructure("Save Spot Alignment Image As...", "_slide.png", ".png", "PNG Files|*.png"),
        New TabInfoStructure(Nothing, Nothing, Nothing, Nothing),
        New TabInfoStructure(Nothing, Nothing, Nothing, Nothing),
        New TabInfoStructure("Save Spot Intensity Chart As...", "_figXY.png", ".png", "PNG Files|*.png"),
        New TabInfoStructure("Save Spot Intensity Error As...", "_fig1.png", ".png", "PNG Files|*.png"),
        New TabInfoStructure(Nothing, Nothing, Nothing, Nothing),
        New TabInfoStructure("Save Background Intensity Chart As...", "_fig2.png", ".png", "PNG Files|*.png"),
        New TabInfoStructure(Nothing, Nothing, Nothing, Nothing),
        New TabInfoStructure(Nothing, Nothing, Nothing, Nothing),
        New TabInfoStructure("Save Specificity Chart As...", "_fig3.png", ".png", "PNG Files|*.png"),
        New TabInfoStructure(Nothing, Nothing, Nothing, Nothing),
        New TabInfoStructure(Nothing, Nothing, Nothing, Nothing),
        New TabInfoStructure("Save Reactivity Analysis As...", "_fig6.png", "png", "PNG Files|*.png"),
        New TabInfoStructure(Nothing, Nothing, Nothing, Nothing),
        New TabInfoStructure(Nothing, Nothing, Nothing, Nothing),
        New TabInfoStructure("Save Modification Analysis As...", "_fig5.png", "png", "PNG Files|*.png"),
        New TabInfoStructure(Nothing, Nothing, Nothing, Nothing),
        New TabInfoStructure(Nothing, Nothing, Nothing, Nothing),
        New TabInfoStructure("Save Annotated Image As...", "_fig4.png", ".png", "PNG Files|*.png"),
        New TabInfoStructure(Nothing, Nothing, Nothing, Nothing),
        New TabInfoStructure(Nothing, Nothing, Nothing, Nothing),
        New TabInfoStructure("Save Intensities Data As...", "_data.csv", "csv", "CSV Files|*.csv"),
        New TabInfoStructure("Save Ranked Peptides As...", "_ranked_list.csv", "csv", "CSV Files|*.csv"),
        New TabInfoStructure("Save Ranked Modifications Data As...", "_ranked_modifications.csv", "csv", "CSV Files|*.csv"),
        New TabInfoStructure("Save Protocol Log As...", "_protocol.txt", "txt", "Text Files|*.txt"),
        New TabInfoStructure(Nothing, Nothing, Nothing, Nothing),
        New TabInfoStructure(Nothing, Nothing, Nothing, Nothing)
    }

    ''' <summary>
    ''' InitializeComponent must run first so every control exists before any other code on the form
    ''' touches it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class    'resultsFrm class
