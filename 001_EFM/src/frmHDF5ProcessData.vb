' Declares part of a partial Windows Forms class: its disposal override, the controls it exposes
' as WithEvents fields (text boxes, a check box, a combo box, a FlexCell grid and a context menu
' with two items), and private state for a frmMain parent, an XmlDocument, a StreamWriter and a
' pair of previous coordinates.
Imports EFMEngine
Imports FlexCell
Imports System.Xml
Imports System.Drawing.Drawing2D

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmHDF5ProcessData
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if releasing the components throws.
        Try
            ' Components are released only when disposing is True, and the Nothing check covers a
            ' form with no designer-added components.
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
    ''' WithEvents lets Handles clauses elsewhere in the partial class bind to these controls'
    ''' events.
    ''' </summary>
    Friend WithEvents txtDateTimeEndOnColRow As System.Windows.Forms.TextBox
    Friend WithEvents txtDateTimeStartOnColRow As System.Windows.Forms.TextBox
    Friend WithEvents chkTransitions As System.Windows.Forms.CheckBox
    Friend WithEvents cboFirstLast As System.Windows.Forms.ComboBox
    Friend WithEvents TableLayoutPanel9 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblSkipNumberOfSteps As System.Windows.Forms.Label
    Friend WithEvents cmdOutputFolder As System.Windows.Forms.Button
    Friend WithEvents fgTimeSeriesTables As FlexCell.Grid
    Friend WithEvents txtNumberTimeStepToSkip As System.Windows.Forms.TextBox
    Friend WithEvents ContextMenuTimeSeriesTable As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InsertRowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    Private mInitDir As String
    Private mfrmParent As frmMain
    Private mxmlDOMHDF As XmlDocument
    Private mstatuswriter As System.IO.StreamWriter
    ''' <summary>
    ''' These constants run consecutively from 0 to 4, so cGridLastCol holds the highest value.
    ''' </summary>
    Const cGridVariable As Integer = 0
    Const cGridInputTable As Integer = 1
    Const cGridColRowCount As Integer = 2
    Const cGridOutputTableName As Integer = 3
    Const cGridLastCol As Integer = 4
    Private previousX As Integer
    Private previousY As Integer
End Class
