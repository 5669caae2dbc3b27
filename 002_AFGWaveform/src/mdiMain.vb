' Declares part of the main form: toolbar labels, text boxes and separators for expected and
' measured waveform values and cursor readings, plus private state fields. Option Compare Text
' makes string comparisons in this file case-insensitive.
Option Compare Text

Imports System.ComponentModel
Imports System.Windows.Forms
Imports NationalInstruments.Visa
Imports chmhelp

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class mdiMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets event handlers in any part of this partial class attach to these controls
    ''' with Handles clauses.
    ''' </summary>
    Friend WithEvents HarmonicToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExpWaveformFreqStripLabel As ToolStripLabel
    Friend WithEvents ExpFreq As ToolStripTextBox
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents ExpWaveformAmpToolStripLabel As ToolStripLabel
    Friend WithEvents ExpAmpVpp As ToolStripTextBox
    Friend WithEvents ToolStripSeparator26 As ToolStripSeparator
    Friend WithEvents MeasSelected_ToolStripLabel10 As ToolStripLabel
    Friend WithEvents ToolStripLabel9 As ToolStripLabel
    Friend WithEvents MeasFreq As ToolStripTextBox
    Friend WithEvents ToolStripLabel10 As ToolStripLabel
    Friend WithEvents MeasLow As ToolStripTextBox
    Friend WithEvents ToolStripSeparator27 As ToolStripSeparator
    Friend WithEvents ToolStripLabel11 As ToolStripLabel
    Friend WithEvents MeasHi As ToolStripTextBox
    Friend WithEvents ToolStripSeparator28 As ToolStripSeparator
    Friend WithEvents ToolStripLabel12 As ToolStripLabel
    Friend WithEvents CursorPhase As ToolStripTextBox
    Friend WithEvents ToolStripLabel13 As ToolStripLabel
    ''' <summary>
    ''' This is a ToolStripLabel rather than a text box, so the user cannot type into it.
    ''' </summary>
    Friend WithEvents CursorVolt As ToolStripLabel
    Friend WithEvents ToolStripLabel14 As ToolStripLabel
    Friend WithEvents MeasPeriod As ToolStripTextBox

    ''' <summary>
    ''' Fields start at zero, or Nothing for the string, until code assigns them.
    ''' </summary>
    Private m_ChildFormNumber As Integer
    Private FileFolder As String
    Private SRate As Double
    Private WaveStart As Long
    Private WaveLength As Long

    ''' <summary>
    ''' UInt32 holds 0 to 4294967295, and VB's default overflow checking throws if a sum exceeds
    ''' that.
    ''' </summary>
    Private FileChecksum As UInt32
End Class
