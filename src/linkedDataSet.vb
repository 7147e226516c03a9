' Holds a document's linked data sources, keyed by each source's ID. New sources are created from
' a saved blueprint, as an internal table, or by linking external data. The collection starts with
' one placeholder entry. Each add method drops that placeholder when it is still the only entry
' and has no table, so the first real source replaces it. Removal takes a source out of the
' collection before unlinking it, and dataChanged lets listeners reset when a table changes.
Imports System.Data
Imports System.Windows.Forms
Imports System.Drawing.Design
Imports System.ComponentModel
Imports System.Xml
Imports System.Xml.Schema
Imports System.Security


Public Class LinkedDataSet '' mainly here to create new LinkedData objects, and hold overall collection

    Event dataChanged(ByVal tableKey As String) ' programs can hook in here and update to changes to tables

    Private mAllLinkedData As New Collection()

    Private Const mNodeName As String = "LinkedData"

    Public Sub New()
        ' The placeholder under key "1" keeps index 1 valid before any source exists. For example,
        ' adding an internal table to a fresh set leaves Count at 1, not 2.
        mAllLinkedData.Add(New LinkedData(Me), "1")
    End Sub
    Public Function GetKey(ByVal Index As Integer) As String
        ' The Collection class exposes no way to read a key by index, so the key is read from its internal list.

        Dim bflags As System.Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Dim m_itemsList As Object = mAllLinkedData.GetType.GetMethod("InternalItemsList", bflags).Invoke(mAllLinkedData, Nothing) 'CollectionT__InternalItemsList(Of System.String, MidaDex.LinkedData)
        Dim anIndexer As System.Reflection.PropertyInfo = m_itemsList.GetType.GetProperty("Item", bflags)
        ' Collection indices start at 1 and the internal list starts at 0, so GetKey(1) reads list
        ' item 0.
        Dim listItem As Object = (anIndexer.GetValue(m_itemsList, New Object() {Index - 1}))
        ' If the runtime's internal member names differ, GetMethod or GetField returns Nothing and
        ' the next call throws.
        Return listItem.GetType.GetField("m_Key", bflags).GetValue(listItem)

    End Function
    Public Sub broadcastChanges(ByVal tableKey As String)
        RaiseEvent dataChanged(tableKey)
        ' either means that the table name has changed, entries have changed or data has been refreshed. in any case, the receiver of this event should reset data.
    End Sub

    Public ReadOnly Property NodeName() As String
        Get
            Return mNodeName
        End Get
    End Property

    Public Sub addFromBluePrint(ByVal blueprint As XmlNode)
        If mAllLinkedData.Count = 1 Then
            If Me(1).linkedDataTable Is Nothing Then
                AllLinkedData.Remove(1)
            End If
        End If
        Dim ld As New LinkedData(Me)
        ld.blueprint = blueprint
        mAllLinkedData.Add(ld, ld.LinkedDataID)
    End Sub

    Public Sub addNewInternalDataTable()
        Dim ld As New LinkedData(Me)
        ' The table is built before the placeholder check, so if building it throws, the
        ' collection is left unchanged.
        ld.makeInternalDataTable()
        If mAllLinkedData.Count = 1 Then
            If DirectCast(mAllLinkedData.Item(1), LinkedData).linkedDataTable Is Nothing Then
                mAllLinkedData.Remove(1)
            End If
        End If
        mAllLinkedData.Add(ld, ld.LinkedDataID)
    End Sub

    Public Sub linkMoreExternalData()
        Dim ld As New LinkedData(Me)
        ld.linkExternalData(True)
        ' When no table results, neither the collection nor the listeners are touched.
        If ld.linkedDataTable IsNot Nothing Then
            If mAllLinkedData.Count = 1 Then
                If DirectCast(mAllLinkedData.Item(1), LinkedData).linkedDataTable Is Nothing Then
                    mAllLinkedData.Remove(1)
                End If
            End If
            mAllLinkedData.Add(ld, ld.LinkedDataID)
            ld.broadcastChanges()
        End If
    End Sub

    Public ReadOnly Property AllLinkedData() As Collection
        Get
            Return mAllLinkedData
        End Get
    End Property

    Public Sub Remove(ByVal i As Integer, Optional ByVal silent As Boolean = False)
        ' An index above Count only shows an error dialog and removes nothing.
        If i > mAllLinkedData.Count Then
            With New frmErrorDisplay("LinkedDataSet:Remove(Integer)", "Index is out of bounds", i & " > " & mAllLinkedData.Count, "", "", True, False)
                .ShowDialog()
                .Dispose()
            End With
        ElseIf i = mAllLinkedData.Count Then
            With DirectCast(mAllLinkedData.Item(i), LinkedData)
                ' The With block keeps the item referenced, so it can still be unlinked after it
                ' leaves the collection.
                mAllLinkedData.Remove(i)
                .unLinkExternalData(silent)
            End With
        Else
            With DirectCast(mAllLinkedData.Item(i), LinkedData)
                mAllLinkedData.Remove(i)
                .unLinkExternalData(silent)
            End With
        End If
    End Sub

    Public Sub Remove(ByVal i As String, Optional ByVal silent As Boolean = False)
        ' A missing key, or any error while unlinking, is swallowed without notice.
        Try
            With DirectCast(mAllLinkedData.Item(i), LinkedData)
                mAllLinkedData.Remove(i)
                .unLinkExternalData(silent)
            End With
        Catch ex As Exception
        End Try
    End Sub

    Default Public ReadOnly Property LinkedData(ByVal i As Integer) As LinkedData
        Get
            ' Past the end, the error dialog shows the stack trace and the last item is returned
            ' instead. With three entries, for example, index 5 returns item 3.
            If i > mAllLinkedData.Count Then
                With New frmErrorDisplay("LinkedDataSet:Table(Integer)", "Index is out of bounds", i & " > " & mAllLinkedData.Count & vbLf & Environment.StackTrace.ToString, "", "", True, False)
                    .ShowDialog()
                    .Dispose()
                End With
                Return DirectCast(mAllLinkedData.Item(mAllLinkedData.Count), LinkedData)
            Else
                Return DirectCast(mAllLinkedData.Item(i), LinkedData)
            End If
        End Get
    End Property

    Default Public ReadOnly Property LinkedData(ByVal i As String) As LinkedData
        Get
            ' An unknown key returns Nothing rather than throwing.
            Try
                Return DirectCast(mAllLinkedData.Item(i), LinkedData)
            Catch ex As Exception
                Return Nothing
            End Try

        End Get
    End Property

    Public Sub refreshAllLinkedData()
        Dim ld As LinkedData
        For x As Integer = 1 To mAllLinkedData.Count
            ld = LinkedData(x)
            If ld IsNot Nothing Then
                ' Only sources whose type is neither Embedded nor None are refreshed.
                If ld.ExternalDataType <> MidaDex.LinkedData.ExternalDataTypes.Embedded And Not ld.ExternalDataType = MidaDex.LinkedData.ExternalDataTypes.None Then
                    ld.refresh()
                End If
            End If
        Next
    End Sub

    Public Function AnyExternalDataSets() As Boolean
        For x As Integer = 1 To AllLinkedData.Count
            Dim ld As LinkedData = LinkedData(x)
            If ld IsNot Nothing Then
                ' This uses the same test as refreshAllLinkedData. The first match returns True,
                ' and an empty collection returns False.
                If Not ld.ExternalDataType = MidaDex.LinkedData.ExternalDataTypes.Embedded And Not ld.ExternalDataType = MidaDex.LinkedData.ExternalDataTypes.None Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function
End Class
