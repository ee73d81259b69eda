Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO


<System.Serializable()> _
Public Class cls_PropertyBag(Of UserTypeValue, UserTypeNode)
    ''' <summary>
    ''' Root of the node tree, built with the parameterless constructor so its Node is Nothing.
    ''' Every path walk starts here at Stufe 0, and Contents serializes it and replaces it.
    ''' </summary>
    Private MainHash As New cls_NHashTable
    ''' <summary>
    ''' Backing field for Override. It is serialized with the bag, but assigning Contents does not
    ''' carry it over, because the setter copies only MainHash.
    ''' </summary>
    Private tOverride As Boolean

    <System.NonSerialized()> Private pContents As String
    ''' <summary>
    ''' The binder limits deserialization to the bag, its node tables and Hashtable, so Contents and
    ''' ReadContentsFromFile refuse any other type named in the data.
    ''' </summary>
    <System.NonSerialized()> Private binForm As New BinaryFormatter With {.Binder = New cls_BagBinder}
    ''' <summary>
    ''' Reused buffer for the Contents getter, which empties it before every serialization.
    ''' </summary>
    <System.NonSerialized()> Private mStream As New MemoryStream

    ''' <summary>
    ''' An unknown path, or a key absent at the target node, leaves the bag unchanged. Any exception
    ''' is swallowed.
    ''' </summary>
    Public Sub RemoveKey(ByVal key As UserTypeNode, ByVal ParamArray Nodes() As UserTypeNode)
        Try

            RemoveKeyRecursiveWithHash(key, MainHash, 0, Nodes)
        Catch
        End Try
    End Sub


    ''' <summary>
    ''' The recursive helpers all walk the same way: Nodes(Stufe) names the child table to enter,
    ''' Stufe grows by one per level, and once Stufe passes UBound(Nodes) the current table is the
    ''' target. A missing node on the way ends the walk with no change.
    ''' </summary>
    Private Sub RemoveKeyRecursiveWithHash(ByRef ValueKey As UserTypeNode, _
                                        ByRef ParentHash As cls_NHashTable, _
                                        ByVal Stufe As Integer, _
                                        ByVal ParamArray Nodes() As UserTypeNode)

        Try

            If Stufe > UBound(Nodes) Then
                ' Hashtable.Remove does nothing for an absent key, so removing a key twice is
                ' harmless.
                ParentHash.Values.Remove(ValueKey)
                Exit Sub
            End If

            If ParentHash.Keys.ContainsKey(Nodes(Stufe)) Then
                RemoveKeyRecursiveWithHash(ValueKey, CType(ParentHash.Keys.Item(Nodes(Stufe)), cls_NHashTable), Stufe + 1, Nodes)
            End If
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Returns the node's live Values table rather than a copy, so a caller's edits change the bag.
    ''' An unknown path yields Nothing.
    ''' </summary>
    Public Function GetNodeValuesAsHash(ByVal ParamArray Nodes() As UserTypeNode) As Hashtable
        Try
            Return GetNodeValuesAsHashRecursiveWithHash(MainHash, 0, Nodes)
        Catch
        End Try
    End Function

    Private Function GetNodeValuesAsHashRecursiveWithHash(ByRef ParentHash As cls_NHashTable, _
                                        ByVal Stufe As Integer, _
                                        ByVal ParamArray Nodes() As UserTypeNode) As Hashtable

        Try

            If Stufe > UBound(Nodes) Then
                Return ParentHash.Values
            End If

            If ParentHash.Keys.ContainsKey(Nodes(Stufe)) Then
                Return GetNodeValuesAsHashRecursiveWithHash(CType(ParentHash.Keys.Item(Nodes(Stufe)), cls_NHashTable), Stufe + 1, Nodes)
            End If
        Catch
        End Try

    End Function


    ''' <summary>
    ''' Empties only the values stored at the node. Child nodes and their values stay in place.
    ''' </summary>
    Public Sub ClearValuesInNode(ByVal ParamArray Nodes() As UserTypeNode)
        Try
            ClearValuesInNodeRecursiveWithHash(MainHash, 0, Nodes)
        Catch
        End Try
    End Sub


    Private Sub ClearValuesInNodeRecursiveWithHash(ByRef ParentHash As cls_NHashTable, _
                                        ByVal Stufe As Integer, _
                                        ByVal ParamArray Nodes() As UserTypeNode)

        Try

            If Stufe > UBound(Nodes) Then
                ParentHash.Values.Clear()
                Exit Sub
            End If

            If ParentHash.Keys.ContainsKey(Nodes(Stufe)) Then
                ClearValuesInNodeRecursiveWithHash(CType(ParentHash.Keys.Item(Nodes(Stufe)), cls_NHashTable), Stufe + 1, Nodes)
            End If
        Catch
        End Try

    End Sub


    Public Sub RemoveNode(ByVal ParamArray Nodes() As UserTypeNode)

        Try

            RemoveNodeRecursiveWithHash(MainHash, 0, Nodes)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Stops one level early so the last node can be removed from its parent's Keys. For example,
    ''' RemoveNode("a","b") has UBound 1: at Stufe 0 it enters "a", and at Stufe 1 (greater than 0)
    ''' it removes "b" and the whole subtree under it.
    ''' </summary>
    Private Sub RemoveNodeRecursiveWithHash(ByRef ParentHash As cls_NHashTable, _
                                        ByVal Stufe As Integer, _
                                        ByVal ParamArray Nodes() As UserTypeNode)

        Try

            If Stufe > UBound(Nodes) - 1 Then
                ParentHash.Keys.Remove(Nodes(Stufe))
                Exit Sub
            End If

            If ParentHash.Keys.ContainsKey(Nodes(Stufe)) Then
                RemoveNodeRecursiveWithHash(CType(ParentHash.Keys.Item(Nodes(Stufe)), cls_NHashTable), Stufe + 1, Nodes)
            End If
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Counts only the values held directly at the node, not those in child nodes. An unknown path
    ''' returns 0.
    ''' </summary>
    Public Function GetNodeValuesCount(ByVal ParamArray Nodes() As UserTypeNode) As Long

        Try
            Return GetNodeCoundRecursiveWithHash(MainHash, 0, Nodes)
        Catch
        End Try
    End Function

    Public Function ExistNode(ByVal ParamArray Nodes() As UserTypeNode) As Boolean
        Try
            Return ExistNodeRecursiveWithHash(MainHash, 0, Nodes)
        Catch
        End Try
    End Function

    Private Function GetNodeCoundRecursiveWithHash(ByRef ParentHash As cls_NHashTable, _
                                   ByVal Stufe As Integer, _
                                   ByVal ParamArray Nodes() As UserTypeNode) As Long

        Try

            If Stufe > UBound(Nodes) Then
                Return ParentHash.Values.Count
            End If

            If ParentHash.Keys.ContainsKey(Nodes(Stufe)) Then
                Return GetNodeCoundRecursiveWithHash(CType(ParentHash.Keys.Item(Nodes(Stufe)), cls_NHashTable), Stufe + 1, Nodes)
            End If
        Catch
        End Try

    End Function

    Private Function ExistNodeRecursiveWithHash(ByRef ParentHash As cls_NHashTable, _
                                  ByVal Stufe As Integer, _
                                  ByVal ParamArray Nodes() As UserTypeNode) As Boolean

        Try

            ' Reaching the end of the path means every node existed. An empty path therefore
            ' returns True for the root. A missing node falls through to the function default,
            ' False.
            If Stufe > UBound(Nodes) Then
                Return True
            End If

            If ParentHash.Keys.ContainsKey(Nodes(Stufe)) Then
                Return ExistNodeRecursiveWithHash(CType(ParentHash.Keys.Item(Nodes(Stufe)), cls_NHashTable), Stufe + 1, Nodes)
            End If
        Catch
        End Try

    End Function


    Public Function ExistKey(ByVal key As UserTypeNode, ByVal ParamArray Nodes() As UserTypeNode) As Boolean
        Try
            Return ExistKeyRecursiveWithHash(key, MainHash, 0, Nodes)
        Catch
        End Try
    End Function

    Private Function ExistKeyRecursiveWithHash(ByRef ValueKey As UserTypeNode, _
                                   ByRef ParentHash As cls_NHashTable, _
                                   ByVal Stufe As Integer, _
                                   ByVal ParamArray Nodes() As UserTypeNode) As Boolean
        Try

            If Stufe > UBound(Nodes) Then
                Return ParentHash.Values.ContainsKey(ValueKey)
            End If

            If ParentHash.Keys.ContainsKey(Nodes(Stufe)) Then
                Return ExistKeyRecursiveWithHash(ValueKey, CType(ParentHash.Keys.Item(Nodes(Stufe)), cls_NHashTable), Stufe + 1, Nodes)
            End If
        Catch
        End Try

    End Function

    ''' <summary>
    ''' Returns Nothing (the default of UserTypeValue) when the path or the key is missing.
    ''' </summary>
    Public Function GetValue(ByVal key As UserTypeNode, ByVal ParamArray Nodes() As UserTypeNode) As UserTypeValue
        Try
            GetValue = GetValueRecursiveWithHash(key, MainHash, 0, Nodes)
        Catch
        End Try
    End Function

    ''' <summary>
    ''' The cast sits outside any Try, so a value that cannot convert to T raises to the caller
    ''' instead of being swallowed.
    ''' </summary>
    Public Function GetValue(Of T)(ByVal key As UserTypeNode, ByVal ParamArray Nodes() As UserTypeNode) As T
        Return CType(CObj(GetValue(key, Nodes)), T)
    End Function

    Private Function GetValueRecursiveWithHash(ByRef ValueKey As UserTypeNode, _
                                    ByRef ParentHash As cls_NHashTable, _
                                    ByVal Stufe As Integer, _
                                    ByVal ParamArray Nodes() As UserTypeNode) As UserTypeValue
        Try

            If Stufe > UBound(Nodes) Then
                ' A present path with an absent key exits with the default value, the same result
                ' as a missing path.
                If ParentHash.Values.ContainsKey(ValueKey) Then
                    Return CType(ParentHash.Values.Item(ValueKey), UserTypeValue)
                Else
                    Exit Function
                End If
            End If

            If ParentHash.Keys.ContainsKey(Nodes(Stufe)) Then
                Return GetValueRecursiveWithHash(ValueKey, CType(ParentHash.Keys.Item(Nodes(Stufe)), cls_NHashTable), Stufe + 1, Nodes)
            End If
        Catch
        End Try

    End Function

    ''' <summary>
    ''' Returns True whenever the walk finishes without an exception. This includes the case where
    ''' Override is False and the existing value was kept.
    ''' </summary>
    Public Function AddValue(ByVal key As UserTypeNode, _
                             ByVal value As UserTypeValue, _
                             ByVal ParamArray Nodes() As UserTypeNode) As Boolean

        Try
            AddValueRecursiveWithHash(value, key, MainHash, 0, Nodes)
            AddValue = True
        Catch
        End Try

    End Function

    Private Sub AddValueRecursiveWithHash( _
                            ByRef ValueToAdd As UserTypeValue, _
                            ByRef ValueKey As UserTypeNode, _
                            ByRef ParentHash As cls_NHashTable, _
                            ByVal Stufe As Integer, _
                            ByVal ParamArray Nodes() As UserTypeNode)

        Try
            If Stufe > UBound(Nodes) Then
                If ParentHash.Values.ContainsKey(ValueKey) Then
                    ' With Override False, the first value stored under a key wins. With Override
                    ' True, the old entry is removed first, because Hashtable.Add throws on a
                    ' duplicate key.
                    If Not Override Then Exit Sub
                    ParentHash.Values.Remove(ValueKey)
                End If


                ParentHash.Values.Add(ValueKey, ValueToAdd)
                Exit Sub
            End If


            If ParentHash.Keys.ContainsKey(Nodes(Stufe)) Then
                AddValueRecursiveWithHash(ValueToAdd, ValueKey, CType(ParentHash.Keys.Item(Nodes(Stufe)), cls_NHashTable), Stufe + 1, Nodes)
            Else
                ' Missing nodes are created on the way down. For example, AddValue("k", v, "a",
                ' "b") on an empty bag creates "a" under the root and "b" under "a", then stores v
                ' under "k" in b's Values.
                ParentHash.Keys.Add(Nodes(Stufe), New cls_NHashTable(Nodes(Stufe)))
                ' PreNode records the parent's node name, not a reference to the parent table.
                ' Children of the root therefore get Nothing.
                CType(ParentHash.Keys(Nodes(Stufe)), cls_NHashTable).PreNode = ParentHash.Node

                AddValueRecursiveWithHash(ValueToAdd, ValueKey, CType(ParentHash.Keys.Item(Nodes(Stufe)), cls_NHashTable), Stufe + 1, Nodes)
            End If

        Catch
        End Try
    End Sub

    Public Sub SaveContentsToFile(ByVal Path As String)
        Dim sw As StreamWriter = Nothing

        Try
            ' Serializing before the writer opens means a serialization failure leaves an existing
            ' file untouched. Errors are not caught here and reach the caller.
            Dim data As String = Contents
            sw = New StreamWriter(Path)
            sw.Write(data)
        Finally
            If sw IsNot Nothing Then sw.Close()
        End Try
    End Sub

    Public Sub ReadContentsFromFile(ByVal Path As String)

        Dim sr As StreamReader = Nothing

        Try
            sr = New StreamReader(Path)

            ' MainHash is replaced only after a successful deserialization, so a bad file leaves
            ' the current tree intact.
            Contents = sr.ReadToEnd()

        Catch ex As Exception
            ' Failures, such as a missing file, invalid Base64 or a refused type, are reported in
            ' a message box instead of being raised.
            MessageBox.Show(ex.Message)
        End Try

        If sr IsNot Nothing Then sr.Close()
    End Sub

    ''' <summary>
    ''' Replacing an existing key is the default behaviour for new bags.
    ''' </summary>
    Public Sub New()
        Override = True
    End Sub

    Public Property Override() As Boolean

        Get
            Return tOverride
        End Get

        Set(ByVal value As Boolean)
            tOverride = value
        End Set
    End Property

    Public Property Contents() As String

        Get
            Try
                ' Truncating the reused stream stops bytes from a previous, longer serialization
                ' from trailing into the result.
                mStream.SetLength(0)
                binForm.Serialize(mStream, Me)

                Return Convert.ToBase64String(mStream.ToArray)
            Catch
                Throw
            End Try
        End Get

        Set(ByVal value As String)
            Try
                Dim b As cls_PropertyBag(Of UserTypeValue, UserTypeNode)

                ' The Base64 text is decoded and deserialized into a separate bag. The binder
                ' rejects unexpected types before they are created.
                b = CType(binForm.Deserialize(New MemoryStream(Convert.FromBase64String(value))), cls_PropertyBag(Of UserTypeValue, UserTypeNode))

                ' Deserialization runs no field initializers, so the temporary bag has no
                ' formatter or stream. Taking only its MainHash keeps this instance's own
                ' formatter, stream and Override.
                MainHash = b.MainHash
            Catch
                Throw
            End Try
        End Set

    End Property

    <System.Serializable()> _
    Private Class cls_NHashTable
        ''' <summary>
        ''' Maps each child node name to its child cls_NHashTable.
        ''' </summary>
        Public Keys As New Hashtable
        ''' <summary>
        ''' Maps value keys to the values stored at this node.
        ''' </summary>
        Public Values As New Hashtable
        ''' <summary>
        ''' This table's own node name, which stays Nothing for the root.
        ''' </summary>
        Public Node As UserTypeNode
        Public PreNode As UserTypeNode

        Public Sub New()
        End Sub

        Public Sub New(ByVal vName As UserTypeNode)
            Node = vName
        End Sub

    End Class

    ' A contents file holds only the bag, its hash tables and their keys and values (strings and
    ' other primitives need no binding): any other type in the file is refused before it is made.
    Private Class cls_BagBinder
        Inherits System.Runtime.Serialization.SerializationBinder

        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As System.Type
            ' Types are matched by full name only, and the assembly name is ignored. Anything not
            ' in this list falls through to the exception, which aborts the deserialization.
            For Each t As System.Type In New System.Type() {GetType(cls_PropertyBag(Of UserTypeValue, UserTypeNode)), GetType(cls_NHashTable), GetType(Hashtable)}
                If t.FullName = typeName Then Return t
            Next
            Throw New System.Runtime.Serialization.SerializationException("Die Datei enthält einen unerwarteten Typ: " & typeName)
        End Function

    End Class

End Class
