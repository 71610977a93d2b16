' Stands in for Helpers.Gui.ListControlHelper, ListBoxHelper and SSTabHelper: the extender
' components and the tab helper the form designers and frmMain/EFMCom call.
Namespace Helpers.Gui

    ''' <summary>Keeps an integer (item data) for each item of the list and combo boxes it is given.</summary>
    Public Class ListControlHelper
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly mItemData As New Dictionary(Of Control, Integer())
        Private mInitializing As Boolean

        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        ''' <summary>Sets the item data of ctrl's items, the first value for the first item and so on.</summary>
        Public Sub SetItemData(ctrl As Control, data As Integer())
            mItemData(ctrl) = CType(data.Clone(), Integer())
            ' During initialisation the items are added after this call; they are matched in EndInit.
            If Not mInitializing Then MatchItems(ctrl)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            mInitializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            mInitializing = False
            For Each ctrl In New List(Of Control)(mItemData.Keys)
                MatchItems(ctrl)
            Next
        End Sub

        ' One value per item: values past the last item are dropped, items past the last value get 0.
        Private Sub MatchItems(ctrl As Control)
            Dim count = ItemCount(ctrl)
            If count < 0 Then Return
            Dim data = mItemData(ctrl)
            ReDim Preserve data(count - 1)
            mItemData(ctrl) = data
        End Sub

        Private Shared Function ItemCount(ctrl As Control) As Integer
            If TypeOf ctrl Is ComboBox Then Return DirectCast(ctrl, ComboBox).Items.Count
            If TypeOf ctrl Is ListBox Then Return DirectCast(ctrl, ListBox).Items.Count
            Return -1
        End Function
    End Class

    ''' <summary>Sets the selection mode of the list boxes it is given.</summary>
    Public Class ListBoxHelper
        Inherits Component

        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Sub SetSelectionMode(ctrl As ListBox, mode As SelectionMode)
            ctrl.SelectionMode = mode
        End Sub
    End Class

    Public NotInheritable Class SSTabHelper
        Private Sub New()
        End Sub

        ''' <summary>Shows the tab page at index.</summary>
        Public Shared Sub SetSelectedIndex(tabs As TabControl, index As Integer)
            tabs.SelectedIndex = index
        End Sub
    End Class

End Namespace
