Imports System.Globalization
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.Collections.Generic

Imports H5Assist
Imports EFMEngine

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmHDF5ImportRegime
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents so handlers in this partial class can attach through Handles clauses, as
    ''' the button and label below can.
    ''' </summary>
    Friend WithEvents chkLimitArrays As System.Windows.Forms.CheckBox
    Friend WithEvents cmdPickerLimitArrays As System.Windows.Forms.Button
    Friend WithEvents lblLimitArraysCount As System.Windows.Forms.Label

    Private mInitDir As String
    ''' <summary>
    ''' Typed as frmMain, so members of that form are reachable without casting from Form.
    ''' </summary>
    Private mfrmParent As frmMain

    ''' <summary>
    ''' Stays Nothing until some code assigns a document, so readers must check it first.
    ''' </summary>
    Private mxmlDOMHDF As Xml.XmlDocument

    Private mQZData As QZData

End Class
