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

    Friend WithEvents chkLimitArrays As System.Windows.Forms.CheckBox
    Friend WithEvents cmdPickerLimitArrays As System.Windows.Forms.Button
    Friend WithEvents lblLimitArraysCount As System.Windows.Forms.Label

    Private mInitDir As String
    Private mfrmParent As frmMain

    ''' <summary>
    ''' Auto-implemented, so this is Nothing until a list is assigned, and any Add or Count before
    ''' then throws NullReferenceException. Missing values are held as text, so comparing them with
    ''' numeric data needs a conversion first.
    ''' </summary>
    Private Property lstMissingValues As List(Of String)
    Private mxmlDOMHDF As Xml.XmlDocument

    Private mQZData As QZData

    ''' <summary>
    ''' Like every auto-implemented property here, this and the lists below are Nothing until
    ''' assigned. Create or check them before use.
    ''' </summary>
    Private Property ModelData As ModelData
    Private Property SelectedColRows As List(Of Long)
    Private Property LimitArraySelectedColRows As List(Of Long)
    Private Property MlstFilesHDF1 As List(Of String)

End Class
