' Stand-in for Microsoft.VisualBasic.Compatibility.VB6 (the VB6 compatibility library, not to be
' had here): only the item data of combo box items, kept per combo item.
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms

Namespace Microsoft.VisualBasic.Compatibility.VB6
    Public Module Support
        Private ReadOnly ItemData As New ConditionalWeakTable(Of ComboBox, Dictionary(Of Integer, Integer))

        Public Sub SetItemData(ByVal cb As ComboBox, ByVal Item As Integer, ByVal Value As Integer)
            ItemData.GetOrCreateValue(cb)(Item) = Value
        End Sub

        Public Function GetItemData(ByVal cb As ComboBox, ByVal Item As Integer) As Integer
            Dim dValues As Dictionary(Of Integer, Integer) = Nothing
            If ItemData.TryGetValue(cb, dValues) AndAlso dValues.ContainsKey(Item) Then Return dValues(Item)
            Return 0
        End Function
    End Module
End Namespace
