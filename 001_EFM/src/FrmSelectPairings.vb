''' <summary>
''' Localizes the dialog's captions and resets its state: SetUIChanges fills every caption from
''' EFM_RM resource strings, and SetupForm takes the main form's icon, disables Apply and OK, and
''' clears WasCancelled.
''' </summary>
Public Class FrmSelectPairings

    Public Property WasCancelled As Boolean = False
    Public Property Applied As Boolean = False

    Public Sub SetUIChanges()

        gbSelectedTags.Text = EFM_RM.GetString("01107")
        ' Remove captions take a leading arrow and add captions a trailing one, with double arrows
        ' marking the all-items buttons.
        cmdRemoveAll.Text = String.Format("<-- {0}", EFM_RM.GetString("01108"))
        cmdAddAll.Text = String.Format("{0} -->", EFM_RM.GetString("01109"))
        cmdRemove.Text = String.Format("<- {0}", EFM_RM.GetString("01110"))
        cmdAdd.Text = String.Format("{0} ->", EFM_RM.GetString("01111"))
        gbTagSelector.Text = EFM_RM.GetString("01112")
        Me.Text = EFM_RM.GetString("01113")

        cmdCancel.Text = EFM_RM.GetString("00001")
        cmdOK.Text = EFM_RM.GetString("00000")
        cmdApply.Text = EFM_RM.GetString("00002")

    End Sub
    Public Sub SetupForm()

        Me.Icon = frmMain.DefInstance.Icon
        cmdApply.Enabled = False
        cmdOK.Enabled = False
        WasCancelled = False

    End Sub
End Class
