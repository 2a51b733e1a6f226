' Stand-in for the accounting program's data objects (SageDataObject120 to 150), which can't be had
' here: a plain working replacement written from the callers in SageLinkv2. A workspace connects
' to a company data folder, and every record or post keeps its fields in a text file of that folder
' named after its kind, one line a record. The version namespaces hold thin classes over this core.
Imports System.Globalization
Imports System.IO

Namespace SdoCore

    Public Class Field
        Public Property Value As Object
    End Class

    ''' <summary>Fields by name; a name not yet set reads as Nothing.</summary>
    Public Class Fields
        Friend ReadOnly Values As New Dictionary(Of String, Field)(StringComparer.OrdinalIgnoreCase)

        Default Public ReadOnly Property Item(ByVal sName As String) As Field
            Get
                If Not Values.ContainsKey(sName) Then Values(sName) = New Field
                Return Values(sName)
            End Get
        End Property
    End Class

    Public Class Engine(Of TWorkSpace As {WorkSpaceBase, New})
        Public ReadOnly Property Workspaces As New WorkSpaces(Of TWorkSpace)
    End Class

    Public Class WorkSpaces(Of TWorkSpace As {WorkSpaceBase, New})
        Public Function Add(ByVal sName As String) As TWorkSpace
            Return New TWorkSpace()
        End Function
    End Class

    ''' <summary>Connects to a company data folder and makes that version's objects by name.</summary>
    Public Class WorkSpaceBase
        Friend DataPath As String

        Public Function Connect(ByVal sDataPath As String, ByVal sUserName As String, ByVal sPassword As String, ByVal sName As String) As Boolean
            If String.IsNullOrEmpty(sDataPath) OrElse Not Directory.Exists(sDataPath) Then Return False
            DataPath = sDataPath
            Return True
        End Function

        Public Sub Disconnect()
            DataPath = Nothing
        End Sub

        ''' <summary>The object of this version's namespace with that name, or Nothing.</summary>
        Public Function CreateObject(ByVal sName As String) As Object
            Dim oType As Type = Me.GetType().Assembly.GetType(Me.GetType().Namespace & "." & sName, False, True)
            If DataPath Is Nothing OrElse oType Is Nothing OrElse Not GetType(DataObject).IsAssignableFrom(oType) Then Return Nothing
            Dim oObject As DataObject = CType(Activator.CreateInstance(oType), DataObject)
            oObject.Workspace = Me
            Return oObject
        End Function

        Private Function FileOf(ByVal sKind As String) As String
            Return Path.Combine(DataPath, sKind & ".txt")
        End Function

        ''' <summary>Each line holds NAME=TypeCode:value pairs separated by tabs.</summary>
        Friend Function Load(ByVal sKind As String) As List(Of Dictionary(Of String, Object))
            Dim vRows As New List(Of Dictionary(Of String, Object))
            If Not File.Exists(FileOf(sKind)) Then Return vRows
            For Each sLine As String In File.ReadAllLines(FileOf(sKind))
                Dim vRow As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                For Each sPair As String In sLine.Split(ControlChars.Tab)
                    Dim nEq As Integer = sPair.IndexOf("="c), nColon As Integer = sPair.IndexOf(":"c, nEq)
                    Dim eCode As TypeCode = CType([Enum].Parse(GetType(TypeCode), sPair.Substring(nEq + 1, nColon - nEq - 1)), TypeCode)
                    vRow(sPair.Substring(0, nEq)) = Convert.ChangeType(Uri.UnescapeDataString(sPair.Substring(nColon + 1)), eCode, CultureInfo.InvariantCulture)
                Next
                vRows.Add(vRow)
            Next
            Return vRows
        End Function

        Friend Sub Save(ByVal sKind As String, ByVal vRows As List(Of Dictionary(Of String, Object)))
            Dim vLines As New List(Of String)
            For Each vRow In vRows
                Dim vPairs As New List(Of String)
                For Each kv In vRow
                    If kv.Value IsNot Nothing Then vPairs.Add(kv.Key & "=" & Type.GetTypeCode(kv.Value.GetType()).ToString() & ":" & Uri.EscapeDataString(Convert.ToString(kv.Value, CultureInfo.InvariantCulture)))
                Next
                vLines.Add(String.Join(ControlChars.Tab, vPairs))
            Next
            File.WriteAllLines(FileOf(sKind), vLines)
        End Sub
    End Class

    ''' <summary>
    ''' A record of one kind (its class name), saved by Update under its key fields and loaded again
    ''' by Read. A kind without key fields holds a single record.
    ''' </summary>
    Public Class DataObject
        Private Shared ReadOnly _vKeys As New Dictionary(Of String, String()) From {
            {"SalesRecord", {"ACCOUNT_REF"}}, {"SalesData", {"ACCOUNT_REF"}}, {"StockRecord", {"STOCK_CODE"}},
            {"PriceListRecord", {"REFERENCE"}}, {"PriceListData", {"REFERENCE"}}, {"PriceRecord", {"REFERENCE", "STOCK_CODE"}},
            {"Invoice", {"INVOICE_NUMBER"}}, {"InvoiceItem", {"INVOICE_NUMBER", "ITEM_NUMBER"}},
            {"SopItem", {"ORDER_NUMBER", "ITEM_NUMBER"}}, {"SplitData", {"TRAN_NUMBER", "ITEM_NUMBER"}}}
        Private Shared ReadOnly _vKinds As New Dictionary(Of String, String) From {{"InvoicePost", "Invoice"}, {"InvoiceRecord", "Invoice"}}
        Friend Workspace As WorkSpaceBase
        Friend Scope As Dictionary(Of String, Object)
        Public ReadOnly Property Fields As New Fields

        ''' <summary>The class name, but for invoice posts and records, which share the kind Invoice.</summary>
        Friend ReadOnly Property Kind As String
            Get
                Return If(_vKinds.ContainsKey(Me.GetType().Name), _vKinds(Me.GetType().Name), Me.GetType().Name)
            End Get
        End Property

        Private ReadOnly Property Keys As String()
            Get
                Return If(_vKeys.ContainsKey(Kind), _vKeys(Kind), New String() {})
            End Get
        End Property

        Private Shared Function Matches(ByVal vRow As Dictionary(Of String, Object), ByVal vNames As IEnumerable(Of String), ByVal vValues As Func(Of String, Object)) As Boolean
            For Each sName In vNames
                If Not Object.Equals(If(vRow.ContainsKey(sName), vRow(sName), Nothing), vValues(sName)) Then Return False
            Next
            Return True
        End Function

        Friend Shared Function Save(ByVal oWorkspace As WorkSpaceBase, ByVal sKind As String, ByVal vKeys As String(), ByVal oFields As Fields) As Boolean
            If oWorkspace.DataPath Is Nothing Then Return False
            Dim vRow As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
            For Each kv In oFields.Values
                Dim oValue As Object = kv.Value.Value
                If TypeOf oValue Is [Enum] Then oValue = Convert.ChangeType(oValue, Type.GetTypeCode(oValue.GetType()))
                vRow(kv.Key) = oValue
            Next
            Dim vRows = oWorkspace.Load(sKind)
            Dim nAt As Integer = vRows.FindIndex(Function(r) Matches(r, vKeys, Function(s) If(vRow.ContainsKey(s), vRow(s), Nothing)))
            If nAt < 0 Then vRows.Add(vRow) Else vRows(nAt) = vRow
            oWorkspace.Save(sKind, vRows)
            Return True
        End Function

        Friend Shared Sub Fill(ByVal oFields As Fields, ByVal vRow As Dictionary(Of String, Object))
            oFields.Values.Clear()
            For Each kv In vRow
                oFields(kv.Key).Value = kv.Value
            Next
        End Sub

        Public Function Update() As Boolean
            Return Save(Workspace, Kind, Keys, Fields)
        End Function

        ''' <summary>Loads the record whose key fields hold these values, in the order of the keys.</summary>
        Public Function Read(ParamArray vKey() As Object) As Boolean
            Dim vNames = Keys
            Dim oRow = Workspace.Load(Kind).Find(Function(r) Matches(r, vNames, Function(s) Convert.ChangeType(vKey(Array.IndexOf(vNames, s)), If(r.ContainsKey(s) AndAlso r(s) IsNot Nothing, r(s).GetType(), GetType(String)), CultureInfo.InvariantCulture)))
            If oRow Is Nothing Then Return False
            Fill(Fields, oRow)
            Return True
        End Function

        ''' <summary>Moves to the first record held of this kind, within the scope a Link set.</summary>
        Public Function MoveFirst() As Boolean
            Dim oRow = Workspace.Load(Kind).Find(Function(r) Scope Is Nothing OrElse Matches(r, Scope.Keys, Function(s) Scope(s)))
            If oRow Is Nothing Then Return False
            Fill(Fields, oRow)
            Return True
        End Function

        ''' <summary>Nothing to release: the record holds no open file.</summary>
        Public Sub Close()
        End Sub
    End Class

    Public Class Items(Of TItem As {DataObject, New})
        Inherits List(Of TItem)
        Friend Workspace As WorkSpaceBase

        Public Shadows Function Add() As TItem
            Dim oItem As New TItem()
            oItem.Workspace = Workspace
            MyBase.Add(oItem)
            Return oItem
        End Function
    End Class

    ''' <summary>
    ''' A post: its header and item lines. Update numbers the header in NumberField and saves it
    ''' with its items, each carrying that number and its ITEM_NUMBER.
    ''' </summary>
    Public MustInherit Class Post(Of TItem As {DataObject, New})
        Inherits DataObject
        Private Shared ReadOnly _vNumbers As New Dictionary(Of String, String) From {{"TransactionPost", "TRAN_NUMBER"}, {"SopPost", "ORDER_NUMBER"}, {"Invoice", "INVOICE_NUMBER"}}
        Private _oItems As Items(Of TItem)

        Private ReadOnly Property NumberField As String
            Get
                Return _vNumbers(Kind)
            End Get
        End Property

        Public ReadOnly Property Header As Fields
            Get
                Return Fields
            End Get
        End Property

        Public ReadOnly Property Items As Items(Of TItem)
            Get
                If _oItems Is Nothing Then _oItems = New Items(Of TItem) With {.Workspace = Workspace}
                Return _oItems
            End Get
        End Property

        Public Shadows Function Update() As Boolean
            If Workspace.DataPath Is Nothing Then Return False
            If Header(NumberField).Value Is Nothing Then
                Header(NumberField).Value = Workspace.Load(Kind).Count + 1
            End If
            Save(Workspace, Kind, {NumberField}, Header)
            For i As Integer = 0 To Items.Count - 1
                Items(i).Fields(NumberField).Value = Header(NumberField).Value
                Items(i).Fields("ITEM_NUMBER").Value = i + 1
                Items(i).Update()
            Next
            Return True
        End Function

        ''' <summary>Loads the post with that number and its items.</summary>
        Public Shadows Function Read(ByVal nNumber As Integer) As Boolean
            Dim oRow = Workspace.Load(Kind).Find(Function(r) Object.Equals(r(NumberField), nNumber))
            If oRow Is Nothing Then Return False
            Fill(Header, oRow)
            Items.Clear()
            For Each vItem In Workspace.Load(GetType(TItem).Name).FindAll(Function(r) Object.Equals(r(NumberField), nNumber))
                Fill(Items.Add().Fields, vItem)
            Next
            Return True
        End Function
    End Class

    Public Class SalesRecordBase
        Inherits DataObject

        Public Property Memo As String
            Get
                Return CStr(Fields("MEMO").Value)
            End Get
            Set(ByVal value As String)
                Fields("MEMO").Value = value
            End Set
        End Property
    End Class

    ''' <summary>An invoice; Link gives its items, moved to the first.</summary>
    Public Class InvoiceRecordBase(Of TItem As {DataObject, New})
        Inherits DataObject

        Public Function Link() As TItem
            Dim oItem As New TItem With {.Workspace = Workspace}
            oItem.Scope = New Dictionary(Of String, Object) From {{"INVOICE_NUMBER", Fields("INVOICE_NUMBER").Value}}
            oItem.MoveFirst()
            Return oItem
        End Function
    End Class
End Namespace
