' Stand-in for the CRM's SDK (Act.Framework and Act.Shared.Collections), which can't be had here: a
' plain working replacement written from the callers in SageAct. The pad file names a database
' file beside it; that plain text file holds one line a user (USER, name, password) and one line a
' contact (CONTACT, ID, then FIELD=value pairs), tab-separated with escaped values.
Imports System.ComponentModel
Imports System.IO
Imports Act.Framework.Contacts
Imports Act.Framework.Lookups
Imports Act.Framework.Users
Imports Act.Shared.Collections

Namespace Act.Framework

    Public Class ActFramework
        Implements IDisposable

        Private _oDatabase As ActDatabase

        Public ReadOnly Property IsLoggedOn As Boolean
            Get
                Return _oDatabase IsNot Nothing
            End Get
        End Property

        Public ReadOnly Property Users As UserManager
        Public ReadOnly Property Contacts As ContactManager
        Public ReadOnly Property Lookups As LookupManager

        ''' <summary>Opens the database the pad file names; throws for a missing file or a refused user.</summary>
        Public Sub LogOn(ByVal sPadFile As String, ByVal sUserName As String, ByVal sPassword As String)
            If Not File.Exists(sPadFile) Then Throw New FileNotFoundException("Pad file not found", sPadFile)
            Dim sDatabase As String = Path.Combine(Path.GetDirectoryName(Path.GetFullPath(sPadFile)), File.ReadAllText(sPadFile).Trim())
            If Not File.Exists(sDatabase) Then Throw New FileNotFoundException("Database not found", sDatabase)
            Dim oDatabase As New ActDatabase(sDatabase)
            Dim sStored As String = Nothing
            If sUserName Is Nothing OrElse Not oDatabase.Users.TryGetValue(sUserName, sStored) OrElse sStored <> sPassword Then
                Throw New UnauthorizedAccessException("Invalid user name or password")
            End If
            _oDatabase = oDatabase
            _Users = New UserManager(oDatabase)
            _Contacts = New ContactManager(Me)
            _Lookups = New LookupManager(Me)
        End Sub

        Public Sub LogOff()
            _oDatabase = Nothing
            _Users = Nothing
            _Contacts = Nothing
            _Lookups = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            LogOff()
        End Sub

        Friend ReadOnly Property Database As ActDatabase
            Get
                If _oDatabase Is Nothing Then Throw New InvalidOperationException("Not logged on")
                Return _oDatabase
            End Get
        End Property
    End Class

    Friend Class ActDatabase
        Private ReadOnly _sFile As String
        Friend ReadOnly Users As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Friend ReadOnly Contacts As New List(Of KeyValuePair(Of Guid, Dictionary(Of String, String)))

        Friend Sub New(ByVal sFile As String)
            _sFile = sFile
            For Each sLine As String In File.ReadAllLines(sFile)
                Dim vParts() As String = sLine.Split(ControlChars.Tab)
                If vParts(0) = "USER" Then
                    Users(Uri.UnescapeDataString(vParts(1))) = Uri.UnescapeDataString(vParts(2))
                ElseIf vParts(0) = "CONTACT" Then
                    Dim vFields As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                    For i As Integer = 2 To vParts.Length - 1
                        Dim nEq As Integer = vParts(i).IndexOf("="c)
                        vFields(vParts(i).Substring(0, nEq)) = Uri.UnescapeDataString(vParts(i).Substring(nEq + 1))
                    Next
                    Contacts.Add(New KeyValuePair(Of Guid, Dictionary(Of String, String))(New Guid(vParts(1)), vFields))
                End If
            Next
        End Sub

        Friend Sub Save()
            Dim vLines As New List(Of String)
            For Each kv In Users
                vLines.Add("USER" & ControlChars.Tab & Uri.EscapeDataString(kv.Key) & ControlChars.Tab & Uri.EscapeDataString(kv.Value))
            Next
            For Each kv In Contacts
                Dim sLine As String = "CONTACT" & ControlChars.Tab & kv.Key.ToString()
                For Each oField In kv.Value
                    sLine &= ControlChars.Tab & oField.Key & "=" & Uri.EscapeDataString(oField.Value)
                Next
                vLines.Add(sLine)
            Next
            File.WriteAllLines(_sFile, vLines)
        End Sub
    End Class
End Namespace

Namespace Act.Framework.Users

    Public Class User
        Public ReadOnly Property Name As String

        Friend Sub New(ByVal sName As String)
            _Name = sName
        End Sub
    End Class

    Public Class UserManager
        Private ReadOnly _oDatabase As ActDatabase

        Friend Sub New(ByVal oDatabase As ActDatabase)
            _oDatabase = oDatabase
        End Sub

        ''' <summary>The user of that name, or Nothing when there is none.</summary>
        Public Function GetUser(ByVal sName As String) As User
            If sName Is Nothing OrElse Not _oDatabase.Users.ContainsKey(sName) Then Return Nothing
            Return New User(sName)
        End Function
    End Class
End Namespace

Namespace Act.Framework.Contacts

    ''' <summary>A copy of a stored contact; field changes are kept by Update.</summary>
    Public Class Contact
        Private ReadOnly _oFramework As ActFramework
        Private ReadOnly _vFields As Dictionary(Of String, String)

        Public ReadOnly Property ID As Guid

        Friend Sub New(ByVal oFramework As ActFramework, ByVal uidID As Guid, ByVal vFields As Dictionary(Of String, String))
            _oFramework = oFramework
            _ID = uidID
            _vFields = New Dictionary(Of String, String)(vFields, StringComparer.OrdinalIgnoreCase)
        End Sub

        ''' <summary>A field by its qualified name, such as TBL_CONTACT.LASTNAME.</summary>
        Public Property Fields(ByVal sName As String, ByVal bRealName As Boolean) As Object
            Get
                ' bRealName is ignored here, so sName is always matched as the stored qualified
                ' name, such as TBL_CONTACT.LASTNAME. In Act, passing false makes the name a
                ' display name instead. GetContactFieldDescriptor and GetCriteriaColumn ignore the
                ' same flag.
                Dim sValue As String = Nothing
                _vFields.TryGetValue(sName, sValue)
                Return sValue
            End Get
            Set(ByVal value As Object)
                _vFields(sName) = If(value Is Nothing, String.Empty, value.ToString())
            End Set
        End Property

        Public Sub Update()
            Dim oDatabase As ActDatabase = _oFramework.Database
            Dim oStored As New KeyValuePair(Of Guid, Dictionary(Of String, String))(ID, New Dictionary(Of String, String)(_vFields, StringComparer.OrdinalIgnoreCase))
            Dim nAt As Integer = oDatabase.Contacts.FindIndex(Function(kv) kv.Key = ID)
            If nAt < 0 Then oDatabase.Contacts.Add(oStored) Else oDatabase.Contacts(nAt) = oStored
            oDatabase.Save()
        End Sub
    End Class

    Public Class ContactList
        Private ReadOnly _vContacts As List(Of Contact)

        Friend Sub New(ByVal vContacts As List(Of Contact))
            _vContacts = vContacts
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _vContacts.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal nIndex As Integer) As Contact
            Get
                Return _vContacts(nIndex)
            End Get
        End Property

        ''' <summary>The position of the contact with that ID, or -1.</summary>
        Public Function IndexOfKey(ByVal uidID As Guid) As Integer
            Return _vContacts.FindIndex(Function(c) c.ID = uidID)
        End Function

        Friend Shared Function Sorted(ByVal vContacts As List(Of Contact), ByVal aSort() As SortCriteria) As ContactList
            If aSort IsNot Nothing Then
                For i As Integer = aSort.Length - 1 To 0 Step -1
                    Dim oSort As SortCriteria = aSort(i)
                    Dim vOrdered = vContacts.OrderBy(Function(c) CStr(c.Fields(oSort.Field.Name, True)), StringComparer.OrdinalIgnoreCase)
                    vContacts = If(oSort.Direction = ListSortDirection.Ascending, vOrdered, vContacts.OrderByDescending(Function(c) CStr(c.Fields(oSort.Field.Name, True)), StringComparer.OrdinalIgnoreCase)).ToList()
                Next
            End If
            Return New ContactList(vContacts)
        End Function
    End Class

    Public Class ContactFieldDescriptor
        Public ReadOnly Property Name As String

        Friend Sub New(ByVal sName As String)
            _Name = sName
        End Sub
    End Class

    Public Class ContactManager
        Private ReadOnly _oFramework As ActFramework

        Friend Sub New(ByVal oFramework As ActFramework)
            _oFramework = oFramework
        End Sub

        Public Function GetContactFieldDescriptor(ByVal sName As String, ByVal bRealName As Boolean) As ContactFieldDescriptor
            If String.IsNullOrEmpty(sName) OrElse Not sName.Contains(".") Then Throw New ArgumentException("Unknown contact field: " & sName)
            Return New ContactFieldDescriptor(sName)
        End Function

        Friend Function All() As List(Of Contact)
            Return _oFramework.Database.Contacts.Select(Function(kv) New Contact(_oFramework, kv.Key, kv.Value)).ToList()
        End Function

        ''' <summary>Every stored contact, in the order the sort criteria give.</summary>
        Public Function GetContacts(ByVal aSort() As SortCriteria) As ContactList
            Return ContactList.Sorted(All(), aSort)
        End Function

        ''' <summary>A new contact with a new ID, stored by its first Update.</summary>
        Public Function CreateContact() As Contact
            Return New Contact(_oFramework, Guid.NewGuid(), New Dictionary(Of String, String))
        End Function
    End Class
End Namespace

Namespace Act.Framework.Lookups

    ''' <summary>How a criterion joins the next one.</summary>
    Public Enum LogicalOperator
        None = 0
        [And] = 1
    End Enum

    Public Enum OperatorEnum
        StartsWith = 1
        EqualTo = 3
    End Enum

    Public Class CriteriaColumn
        Public ReadOnly Property Name As String

        Friend Sub New(ByVal sName As String)
            _Name = sName
        End Sub
    End Class

    Public Class Criteria
        Public ReadOnly Property LogicalOperator As LogicalOperator
        Public ReadOnly Property Column As CriteriaColumn
        Public ReadOnly Property [Operator] As OperatorEnum
        Public ReadOnly Property Value As Object

        ''' <summary>
        ''' nOpenParens and nCloseParens are dropped, so criteria cannot be grouped in this stub and
        ''' are read strictly left to right. In Act, these counts bracket criteria to group them.
        ''' </summary>
        Public Sub New(ByVal eLogical As LogicalOperator, ByVal nOpenParens As Integer, ByVal nCloseParens As Integer, ByVal oColumn As CriteriaColumn, ByVal eOperator As OperatorEnum, ByVal oValue As Object)
            _LogicalOperator = eLogical
            _Column = oColumn
            _Operator = eOperator
            _Value = oValue
        End Sub

        Friend Function Matches(ByVal oContact As Contact) As Boolean
            Dim sField As String = If(CStr(oContact.Fields(Column.Name, True)), String.Empty)
            Dim sValue As String = If(Value Is Nothing, String.Empty, Value.ToString())
            Select Case [Operator]
                Case OperatorEnum.StartsWith
                    Return sField.StartsWith(sValue, StringComparison.OrdinalIgnoreCase)
                Case OperatorEnum.EqualTo
                    Return String.Equals(sField, sValue, StringComparison.OrdinalIgnoreCase)
                Case Else
                    Throw New NotSupportedException("Operator " & [Operator])
            End Select
        End Function
    End Class

    Public Class ContactLookup
        Private ReadOnly _vContacts As List(Of Contact)

        Friend Sub New(ByVal vContacts As List(Of Contact))
            _vContacts = vContacts
        End Sub

        Public Function GetContacts(ByVal aSort() As SortCriteria) As ContactList
            Return ContactList.Sorted(_vContacts, aSort)
        End Function
    End Class

    Public Class LookupManager
        Private ReadOnly _oFramework As ActFramework

        Friend Sub New(ByVal oFramework As ActFramework)
            _oFramework = oFramework
        End Sub

        Public Function GetCriteriaColumn(ByVal sTable As String, ByVal sField As String, ByVal bRealName As Boolean) As CriteriaColumn
            Return New CriteriaColumn(sTable & "." & sField)
        End Function

        ''' <summary>
        ''' The contacts that meet the criteria, read left to right: each criterion's LogicalOperator
        ''' joins it to the next (And), None ends the chain.
        ''' </summary>
        Public Function LookupContactsReplace(ByVal aCriteria() As Criteria, ByVal bIncludePrivate As Boolean, ByVal bIncludeUsers As Boolean) As ContactLookup
            ' bIncludePrivate and bIncludeUsers are ignored, and every stored contact is tested
            ' against the criteria. In Act, these flags decide whether private contacts and user
            ' records take part in the lookup.
            Dim vFound As New List(Of Contact)
            For Each oContact In _oFramework.Contacts.All()
                Dim bMatch As Boolean = True
                For Each oCriteria In aCriteria
                    bMatch = bMatch AndAlso oCriteria.Matches(oContact)
                    If oCriteria.LogicalOperator = LogicalOperator.None Then Exit For
                Next
                If bMatch Then vFound.Add(oContact)
            Next
            Return New ContactLookup(vFound)
        End Function
    End Class
End Namespace

Namespace Act.Shared.Collections

    Public Class SortCriteria
        Public ReadOnly Property Field As ContactFieldDescriptor
        Public ReadOnly Property Direction As ListSortDirection

        Public Sub New(ByVal oField As ContactFieldDescriptor, ByVal eDirection As ListSortDirection)
            _Field = oField
            _Direction = eDirection
        End Sub
    End Class
End Namespace
