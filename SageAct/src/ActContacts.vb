' Wraps Act framework contact records so callers can read and write one current contact through
' plain string properties, and can load lists of contacts by sort or lookup. A shared dictionary,
' filled by the first constructor call, maps each enumFieldName member to a TBL_CONTACT column
' name, and every field property goes through FieldName to build the qualified name and through
' Helper.IsNull to turn Nothing into an empty string. GetList, FindContact and the ContactList
' constructor store a list in _oContacts and then set Index to 0, which picks _oContact from that
' list. GetCurrentContact, both SetCurrentContact overloads and AddContact replace _oContact
' directly without touching the list. UpdateContact then calls Update on whichever contact is
' current.
Imports System.ComponentModel
Imports Act.Framework.Contacts
Imports Act.Shared.Collections
Imports Act.UI
Imports Act.Framework.Lookups
Imports Act.Framework

Public Class ActContacts

    ''' <summary>
    ''' Table name passed to GetCriteriaColumn in the lookups; FieldName writes the same
    ''' "TBL_CONTACT." prefix as its own literal, so a change to one must be made to the other.
    ''' </summary>
    Private Const _ACT_TBL As String = "TBL_CONTACT"
    Private _oFramework As ActFramework
    ''' <summary>
    ''' Read from the running application only on first use, by GetCurrentContact or
    ''' SetCurrentContact(Guid), then reused.
    ''' </summary>
    Private _oAppState As ActApplicationState

    'Stores the list of contacts
    Private _oContacts As ContactList

    'Current contact
    Public _oContact As Contact
    ''' <summary>
    ''' Position in _oContacts; it can hold a value past the end of the list, because the Index
    ''' setter stores any value it is given.
    ''' </summary>
    Private _iContactIdx As Integer = 0

    ''' <summary>
    ''' The numbers inside member names are not the underlying values, which run from 0 in
    ''' declaration order; for example e_30_NamePrefix is 20 and e_100_User1 is 22, so code must not
    ''' use the numbers in the names as column numbers or ordinals.
    ''' </summary>
    Public Enum enumFieldName
        e_1_FirstName
        e_2_MiddleName
        e_3_LastName
        e_4_BusinessLine1
        e_5_BusinessLine2
        e_6_BusinessLine3
        e_7_BusinessCity
        e_8_BusinessCounty
        e_9_BusinessPostcode
        e_10_BusinessCountry
        e_11_HomeLine1
        e_12_HomeLine2
        e_13_HomeLine3
        e_14_HomeCity
        e_15_HomeCounty
        e_16_HomePostcode
        e_17_HomeCountry
        e_18_HomePhone
        e_19_BusinessEmail
        e_20_PersonalEmail
        e_30_NamePrefix
        e_31_FullName
        e_40_BusinessPhone
        e_100_User1
        e_101_User2
        e_102_User3
        e_103_User4
        e_104_User5
        e_105_User6
        e_106_User7
        e_107_User8
        e_108_User9
        e_109_User10
    End Enum

    ''' <summary>
    ''' Holds one entry for each of the 33 enum members, so FieldName and FieldNameOnly find a
    ''' column for every declared member; shared by all instances and filled only once.
    ''' </summary>
    Private Shared _vFieldNames As New Dictionary(Of enumFieldName, String)

    ''' <summary>
    ''' The setter always stores the value but only moves _oContact when the value is below Count.
    ''' For example, with 3 contacts, setting Index to 5 leaves Index at 5 and the previous contact
    ''' still current. A list must already be loaded, as _oContacts is read here.
    ''' </summary>
    Public Property Index() As Integer
        Get
            Return _iContactIdx
        End Get
        Set(ByVal value As Integer)
            _iContactIdx = value
            If _oContacts.Count > _iContactIdx Then
                _oContact = _oContacts.Item(_iContactIdx)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Needs a list loaded by GetList, FindContact or the ContactList constructor; after the other
    ''' constructors _oContacts is Nothing.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            Return _oContacts.Count
        End Get
    End Property

    ''' <summary>
    ''' Every other constructor chains here first, so the column map is ready before any property or
    ''' lookup calls FieldName.
    ''' </summary>
    Public Sub New()

        _oFramework = ActConnection.Instance.Framework

        ' Only the first instance built fills the map; later instances see a non-zero count and
        ' skip this block, which also avoids duplicate-key errors from Add.
        If _vFieldNames.Count = 0 Then
            _vFieldNames.Add(enumFieldName.e_1_FirstName, "FIRSTNAME")
            _vFieldNames.Add(enumFieldName.e_2_MiddleName, "MIDDLENAME")
            _vFieldNames.Add(enumFieldName.e_3_LastName, "LASTNAME")
            _vFieldNames.Add(enumFieldName.e_4_BusinessLine1, "BUSINESS_LINE1")
            _vFieldNames.Add(enumFieldName.e_5_BusinessLine2, "BUSINESS_LINE2")
            _vFieldNames.Add(enumFieldName.e_6_BusinessLine3, "BUSINESS_LINE3")
            _vFieldNames.Add(enumFieldName.e_7_BusinessCity, "BUSINESS_CITY")
            ' The county properties read and write the framework's STATE columns, both here and
            ' for HOME_STATE below.
            _vFieldNames.Add(enumFieldName.e_8_BusinessCounty, "BUSINESS_STATE")
            _vFieldNames.Add(enumFieldName.e_9_BusinessPostcode, "BUSINESS_POSTALCODE")
            _vFieldNames.Add(enumFieldName.e_10_BusinessCountry, "BUSINESS_COUNTRYNAME")
            _vFieldNames.Add(enumFieldName.e_11_HomeLine1, "HOME_LINE1")
            _vFieldNames.Add(enumFieldName.e_12_HomeLine2, "HOME_LINE2")
            _vFieldNames.Add(enumFieldName.e_13_HomeLine3, "HOME_LINE3")
            _vFieldNames.Add(enumFieldName.e_14_HomeCity, "HOME_CITY")
            _vFieldNames.Add(enumFieldName.e_15_HomeCounty, "HOME_STATE")
            _vFieldNames.Add(enumFieldName.e_16_HomePostcode, "HOME_POSTALCODE")
            _vFieldNames.Add(enumFieldName.e_17_HomeCountry, "HOME_COUNTRYNAME")
            _vFieldNames.Add(enumFieldName.e_18_HomePhone, "HOME_PHONE")
            _vFieldNames.Add(enumFieldName.e_40_BusinessPhone, "BUSINESS_PHONE")
            _vFieldNames.Add(enumFieldName.e_19_BusinessEmail, "BUSINESS_EMAIL")
            _vFieldNames.Add(enumFieldName.e_20_PersonalEmail, "PERSONAL_EMAIL")
            _vFieldNames.Add(enumFieldName.e_100_User1, "USER1")
            _vFieldNames.Add(enumFieldName.e_101_User2, "USER2")
            _vFieldNames.Add(enumFieldName.e_102_User3, "USER3")
            _vFieldNames.Add(enumFieldName.e_103_User4, "USER4")
            _vFieldNames.Add(enumFieldName.e_104_User5, "USER5")
            _vFieldNames.Add(enumFieldName.e_105_User6, "USER6")
            _vFieldNames.Add(enumFieldName.e_106_User7, "USER7")
            _vFieldNames.Add(enumFieldName.e_107_User8, "USER8")
            _vFieldNames.Add(enumFieldName.e_108_User9, "USER9")
            _vFieldNames.Add(enumFieldName.e_109_User10, "USER10")
            _vFieldNames.Add(enumFieldName.e_30_NamePrefix, "NAMEPREFIX")
            _vFieldNames.Add(enumFieldName.e_31_FullName, "FULLNAME")
        End If

    End Sub

    ''' <summary>
    ''' Works on a single contact; no list is loaded, so Index and Count cannot be used on this
    ''' instance.
    ''' </summary>
    Public Sub New(ByVal oContact As Contact)
        Me.New()
        _oContact = oContact
    End Sub

    ''' <summary>
    ''' Setting Index to 0 makes the first contact current; if the list is empty, _oContact stays
    ''' Nothing and field properties will fail.
    ''' </summary>
    Public Sub New(ByVal oContacts As ContactList)
        Me.New()
        _oContacts = oContacts
        Me.Index = 0
    End Sub

    ''' <summary>
    ''' Builds the qualified name used by the field properties and by GetContactFieldDescriptor, for
    ''' example e_3_LastName gives "TBL_CONTACT.LASTNAME".
    ''' </summary>
    Public Function FieldName(ByVal eFieldName As enumFieldName) As String
        Return "TBL_CONTACT." & _vFieldNames(eFieldName)
    End Function

    ''' <summary>
    ''' Bare column name, used where GetCriteriaColumn takes the table name as a separate argument.
    ''' </summary>
    Public Function FieldNameOnly(ByVal eFieldName As enumFieldName) As String
        Return _vFieldNames(eFieldName)
    End Function

    ''' <summary>
    ''' Makes the contact the application currently has selected the current one here, and throws
    ''' when the application has none, leaving _oContact unchanged.
    ''' </summary>
    Public Sub GetCurrentContact()

        If _oAppState Is Nothing Then _oAppState = ActApp.Instance.ActApplication.ApplicationState

        Dim oContact As Contact = _oAppState.CurrentContact

        If oContact Is Nothing Then
            Throw New Exception("Current contact unavailable")
        End If

        _oContact = oContact

    End Sub

    ''' <summary>
    ''' Loads every contact sorted by full name and picks the one whose key matches uidContact, then
    ''' asks the application UI to show it. A failure to get the sort descriptor shows a message box
    ''' and returns False; a failure in the key lookup or indexing returns False with _oContact
    ''' unchanged, since the assignment only happens after both succeed.
    ''' </summary>
    Public Function SetCurrentContact(ByVal uidContact As Guid) As Boolean

        Dim descriptor As ContactFieldDescriptor
        Try
            descriptor = ActConnection.Instance.Framework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FULLNAME", True)
        Catch ex As Exception
            MsgBox("SetCurrentContact error occurred: " & ex.Message, MsgBoxStyle.Exclamation)
            Return False
        End Try

        Dim aSort() As SortCriteria = {New SortCriteria(descriptor, ListSortDirection.Ascending)}
        Dim oContacts As ContactList = ActConnection.Instance.Framework.Contacts.GetContacts(aSort)

        Try
            ' IndexOfKey and the indexer are evaluated before the assignment, so an exception from
            ' either keeps the previous contact current.
            _oContact = oContacts(oContacts.IndexOfKey(uidContact))
        Catch ex As Exception
            Return False
        End Try

        If _oAppState Is Nothing Then _oAppState = ActApp.Instance.ActApplication.ApplicationState
        ActApp.Instance.ActApplication.UIContactManager.ShowContact(_oContact)

        Return True

    End Function

    ''' <summary>
    ''' Runs a lookup on the FULLNAME column with operator code 3 and makes the first result
    ''' current. It does not check the result count before reading Item(0), does not change
    ''' _oContacts or Index, and returns True whenever it gets past that read.
    ''' </summary>
    Public Function SetCurrentContact(ByVal sFullName As String) As Boolean

        Dim resultColumn As CriteriaColumn = ActConnection.Instance.Framework.Lookups.GetCriteriaColumn(_ACT_TBL, "FULLNAME", True)
        ' Single criterion: logical operator code 0, column FULLNAME, operator code 3, compared
        ' with sFullName.
        Dim aCriteria() As Criteria = {New Criteria(CType(0, LogicalOperator), 0, 0, resultColumn, CType(3, OperatorEnum), sFullName)}
        Dim lookup As ContactLookup = ActConnection.Instance.Framework.Lookups.LookupContactsReplace(aCriteria, True, True)
        Dim oContacts As ContactList = lookup.GetContacts(Nothing)
        _oContact = oContacts.Item(0)

        lookup = Nothing
        resultColumn = Nothing
        aCriteria = Nothing
        oContacts = Nothing

        Return True

    End Function

    ''' <summary>
    ''' Needs a current contact; reads its ID without going through the field map.
    ''' </summary>
    Public ReadOnly Property ContactID() As Guid
        Get
            Return _oContact.ID
        End Get
    End Property

    ''' <summary>
    ''' Every field property below follows this pattern: the getter reads the qualified field from
    ''' the current contact and passes it through IsNull, so a missing or empty value comes back as
    ''' an empty string; the setter stores IsNull(Value), so assigning Nothing writes an empty
    ''' string rather than Nothing.
    ''' </summary>
    Public Property FirstName() As String
        Get
            Return IsNull(_oContact.Fields(FieldName(enumFieldName.e_1_FirstName), True))
        End Get
        Set(ByVal Value As String)
            _oContact.Fields(FieldName(enumFieldName.e_1_FirstName), True) = IsNull(Value)
        End Set
    End Property

    Public Property MiddleName() As String
        Get
            Return IsNull(_oContact.Fields(FieldName(enumFieldName.e_2_MiddleName), True))
        End Get
        Set(ByVal Value As String)
            _oContact.Fields(FieldName(enumFieldName.e_2_MiddleName), True) = IsNull(Value)
        End Set
    End Property

    Public Property LastName() As String
        Get
            Return IsNull(_oContact.Fields(FieldName(enumFieldName.e_3_LastName), True))
        End Get
        Set(ByVal Value As String)
            _oContact.Fields(FieldName(enumFieldName.e_3_LastName), True) = IsNull(Value)
        End Set
    End Property

    Public Property BusinessLine1() As String
        Get
            Return IsNull(_oContact.Fields(FieldName(enumFieldName.e_4_BusinessLine1), True))
        End Get
        Set(ByVal Value As String)
            _oContact.Fields(FieldName(enumFieldName.e_4_BusinessLine1), True) = IsNull(Value)
        End Set
    End Property

    Public Property BusinessLine2() As String
        Get
            Return IsNull(_oContact.Fields(FieldName(enumFieldName.e_5_BusinessLine2), True))
        End Get
        Set(ByVal Value As String)
            _oContact.Fields(FieldName(enumFieldName.e_5_BusinessLine2), True) = IsNull(Value)
        End Set
    End Property

    Public Property BusinessLine3() As String
        Get
            Return IsNull(_oContact.Fields(FieldName(enumFieldName.e_6_BusinessLine3), True))
        End Get
        Set(ByVal Value As String)
            _oContact.Fields(FieldName(enumFieldName.e_6_BusinessLine3), True) = IsNull(Value)
        End Set
    End Property

    Public Property BusinessCity() As String
        Get
            Return IsNull(_oContact.Fields(FieldName(enumFieldName.e_7_BusinessCity), True))
        End Get
        Set(ByVal Value As String)
            _oContact.Fields(FieldName(enumFieldName.e_7_BusinessCity), True) = IsNull(Value)
        End Set
    End Property

    Public Property BusinessCounty() As String
        Get
            Return IsNull(_oContact.Fields(FieldName(enumFieldName.e_8_BusinessCounty), True))
        End Get
        Set(ByVal Value As String)
            _oContact.Fields(FieldName(enumFieldName.e_8_BusinessCounty), True) = IsNull(Value)
        End Set
    End Property

    Public Property BusinessPostcode() As String
        Get
            Return IsNull(_oContact.Fields(FieldName(enumFieldName.e_9_BusinessPostcode), True))
        End Get
        Set(ByVal Value As String)
            _oContact.Fields(FieldName(enumFieldName.e_9_BusinessPostcode), True) = IsNull(Value)
        End Set
    End Property

    Public Property BusinessCountry() As String
        Get
            Return IsNull(_oContact.Fields(FieldName(enumFieldName.e_10_BusinessCountry), True))
        End Get
        Set(ByVal Value As String)
            _oContact.Fields(FieldName(enumFieldName.e_10_BusinessCountry), True) = IsNull(Value)
        End Set
    End Property

    Public Property HomeLine1() As String
        Get
            Return IsNull(_oContact.Fields(FieldName(enumFieldName.e_11_HomeLine1), True))
        End Get
        Set(ByVal Value As String)
            _oContact.Fields(FieldName(enumFieldName.e_11_HomeLine1), True) = IsNull(Value)
        End Set
    End Property

    Public Property HomeLine2() As String
        Get
            Return IsNull(_oContact.Fields(FieldName(enumFieldName.e_12_HomeLine2), True))
        End Get
        Set(ByVal Value As String)
            _oContact.Fields(FieldName(enumFieldName.e_12_HomeLine2), True) = IsNull(Value)
        End Set
    End Property

    Public Property HomeLine3() As String
        Get
            Return IsNull(_oContact.Fields(FieldName(enumFieldName.e_13_HomeLine3), True))
        End Get
        Set(ByVal Value As String)
            _oContact.Fields(FieldName(enumFieldName.e_13_HomeLine3), True) = IsNull(Value)
        End Set
    End Property

    Public Property HomeCity() As String
        Get
            Return IsNull(_oContact.Fields(FieldName(enumFieldName.e_14_HomeCity), True))
        End Get
        Set(ByVal Value As String)
            _oContact.Fields(FieldName(enumFieldName.e_14_HomeCity), True) = IsNull(Value)
        End Set
    End Property

    Public Property HomeCounty() As String
        Get
            Return IsNull(_oContact.Fields(FieldName(enumFieldName.e_15_HomeCounty), True))
        End Get
        Set(ByVal Value As String)
            _oContact.Fields(FieldName(enumFieldName.e_15_HomeCounty), True) = IsNull(Value)
        End Set
    End Property

    Public Property HomePostcode() As String
        Get
            Return IsNull(_oContact.Fields(FieldName(enumFieldName.e_16_HomePostcode), True))
        End Get
        Set(ByVal Value As String)
            _oContact.Fields(FieldName(enumFieldName.e_16_HomePostcode), True) = IsNull(Value)
        End Set
    End Property

    Public Property HomeCountry() As String
        Get
            Return IsNull(_oContact.Fields(FieldName(enumFieldName.e_17_HomeCountry), True))
        End Get
        Set(ByVal Value As String)
            _oContact.Fields(FieldName(enumFieldName.e_17_HomeCountry), True) = IsNull(Value)
        End Set
    End Property

    Public Property HomePhone() As String
        Get
            Return IsNull(_oContact.Fields(FieldName(enumFieldName.e_18_HomePhone), True))
        End Get
        Set(ByVal Value As String)
            _oContact.Fields(FieldName(enumFieldName.e_18_HomePhone), True) = IsNull(Value)
        End Set
    End Property

    Public Property BusinessPhone() As String
        Get
            Return IsNull(_oContact.Fields(FieldName(enumFieldName.e_40_BusinessPhone), True))
        End Get
        Set(ByVal Value As String)
            _oContact.Fields(FieldName(enumFieldName.e_40_BusinessPhone), True) = IsNull(Value)
        End Set
    End Property

    ''' <summary>
    ''' Maps to the PERSONAL_EMAIL column, not a HOME_ column like the other Home properties.
    ''' </summary>
    Public Property HomeEmail() As String
        Get
            Return IsNull(_oContact.Fields(FieldName(enumFieldName.e_20_PersonalEmail), True))
        End Get
        Set(ByVal Value As String)
            _oContact.Fields(FieldName(enumFieldName.e_20_PersonalEmail), True) = IsNull(Value)
        End Set
    End Property

    Public Property BusinessEmail() As String
        Get
            Return IsNull(_oContact.Fields(FieldName(enumFieldName.e_19_BusinessEmail), True))
        End Get
        Set(ByVal Value As String)
            _oContact.Fields(FieldName(enumFieldName.e_19_BusinessEmail), True) = IsNull(Value)
        End Set
    End Property

    ''' <summary>
    ''' Default property, so obj(3) reads or writes TBL_CONTACT.USER3. Ordinals 1 to 10 are mapped
    ''' case by case to the user field members, and any other ordinal throws. The getter and setter
    ''' each carry their own copy of this mapping, so both must be changed together.
    ''' </summary>
    Default Public Property User(ByVal iOrdinal As Integer) As String
        Get
            Dim eName As enumFieldName
            Select Case iOrdinal
                Case 1
                    eName = enumFieldName.e_100_User1
                Case 2
                    eName = enumFieldName.e_101_User2
                Case 3
                    eName = enumFieldName.e_102_User3
                Case 4
                    eName = enumFieldName.e_103_User4
                Case 5
                    eName = enumFieldName.e_104_User5
                Case 6
                    eName = enumFieldName.e_105_User6
                Case 7
                    eName = enumFieldName.e_106_User7
                Case 8
                    eName = enumFieldName.e_107_User8
                Case 9
                    eName = enumFieldName.e_108_User9
                Case 10
                    eName = enumFieldName.e_109_User10
                Case Else
                    Throw New Exception("Ordinal value out of range")
            End Select
            ' eName is always assigned here, because every ordinal without a case throws before
            ' this line.
            Return IsNull(_oContact.Fields(FieldName(eName), True))
        End Get
        Set(ByVal Value As String)
            Dim eName As enumFieldName
            Select Case iOrdinal
                Case 1
                    eName = enumFieldName.e_100_User1
                Case 2
                    eName = enumFieldName.e_101_User2
                Case 3
                    eName = enumFieldName.e_102_User3
                Case 4
                    eName = enumFieldName.e_103_User4
                Case 5
                    eName = enumFieldName.e_104_User5
                Case 6
                    eName = enumFieldName.e_105_User6
                Case 7
                    eName = enumFieldName.e_106_User7
                Case 8
                    eName = enumFieldName.e_107_User8
                Case 9
                    eName = enumFieldName.e_108_User9
                Case 10
                    eName = enumFieldName.e_109_User10
                Case Else
                    Throw New Exception("Ordinal value out of range")
            End Select
            _oContact.Fields(FieldName(eName), True) = IsNull(Value)
        End Set
    End Property

    Public Property NamePrefix() As String
        Get
            Return IsNull(_oContact.Fields(FieldName(enumFieldName.e_30_NamePrefix), True))
        End Get
        Set(ByVal Value As String)
            _oContact.Fields(FieldName(enumFieldName.e_30_NamePrefix), True) = IsNull(Value)
        End Set
    End Property

    Public Property FullName() As String
        Get
            Return IsNull(_oContact.Fields(FieldName(enumFieldName.e_31_FullName), True))
        End Get
        Set(ByVal Value As String)
            _oContact.Fields(FieldName(enumFieldName.e_31_FullName), True) = IsNull(Value)
        End Set
    End Property

    ''' <summary>
    ''' Replaces the current contact with a new one from the framework; it is not added to
    ''' _oContacts. Field setters then write to this new object, and UpdateContact calls Update on
    ''' it. Throws when not logged on, otherwise returns True.
    ''' </summary>
    Public Function AddContact() As Boolean

        If ActConnection.Instance.Framework.IsLoggedOn Then
            _oContact = ActConnection.Instance.Framework.Contacts.CreateContact()
        Else
            Throw New Exception("Login to ACT! has failed")
        End If

        Return True

    End Function

    ''' <summary>
    ''' Calls Update on whatever _oContact currently holds, whether it came from a list, a lookup or
    ''' AddContact; throws when not logged on and needs a current contact.
    ''' </summary>
    Public Function UpdateContact() As Boolean

        If ActConnection.Instance.Framework.IsLoggedOn Then
            _oContact.Update()
        Else
            Throw New Exception("Login to ACT! has failed")
        End If

        Return True

    End Function

    ''' <summary>
    ''' With no filter (Nothing or empty), loads all contacts sorted by full name ascending;
    ''' otherwise runs a lookup on LASTNAME with operator code 1 against sFilter. Both branches
    ''' replace _oContacts and reset Index to 0, and the function always returns True when no
    ''' exception is raised.
    ''' </summary>
    Public Function GetList(Optional ByVal sFilter As String = "") As Boolean

        If String.IsNullOrEmpty(sFilter) Then

            ' Uses the qualified name from FieldName, as GetContactFieldDescriptor takes
            ' "TBL_CONTACT.FULLNAME" style names.
            Dim descriptor As ContactFieldDescriptor = ActConnection.Instance.Framework.Contacts.GetContactFieldDescriptor(FieldName(enumFieldName.e_31_FullName), True)
            Dim aSort() As SortCriteria = {New SortCriteria(descriptor, ListSortDirection.Ascending)}
            Dim oContacts As ContactList = ActConnection.Instance.Framework.Contacts.GetContacts(aSort)
            _oContacts = oContacts
            Me.Index = 0

            oContacts = Nothing
            descriptor = Nothing
            aSort = Nothing

        Else

            ' Uses FieldNameOnly because the table is passed separately as _ACT_TBL.
            Dim resultColumn As CriteriaColumn = ActConnection.Instance.Framework.Lookups.GetCriteriaColumn(_ACT_TBL, FieldNameOnly(enumFieldName.e_3_LastName), True)
            Dim aCriteria() As Criteria = {New Criteria(CType(0, LogicalOperator), 0, 0, resultColumn, CType(1, OperatorEnum), sFilter)}
            Dim lookup As ContactLookup = ActConnection.Instance.Framework.Lookups.LookupContactsReplace(aCriteria, True, True)
            Dim oContacts As ContactList = lookup.GetContacts(Nothing)
            _oContacts = oContacts
            Me.Index = 0

            lookup = Nothing
            resultColumn = Nothing
            aCriteria = Nothing
            oContacts = Nothing

        End If

        Return True

    End Function

    ''' <summary>
    ''' Looks up contacts by last name and business postcode together and returns True when at least
    ''' one matches. The list and Index are replaced even when nothing matches; in that case the
    ''' Index setter does not assign, so _oContact keeps the previous contact and callers should
    ''' check the return value before reading fields.
    ''' </summary>
    Public Function FindContact(ByVal sLastName As String, ByVal sPostCode As String) As Boolean
        Dim bResults As Boolean = False

        'Do Lookup for Specific Contact
        Dim oResultColumn As CriteriaColumn = ActConnection.Instance.Framework.Lookups.GetCriteriaColumn(_ACT_TBL, FieldNameOnly(enumFieldName.e_3_LastName), True)
        Dim oResultColumn2 As CriteriaColumn = ActConnection.Instance.Framework.Lookups.GetCriteriaColumn(_ACT_TBL, FieldNameOnly(enumFieldName.e_9_BusinessPostcode), True)
        ' The first criterion carries logical operator code 1 and the second code 0; both use
        ' operator code 1 against their value.
        Dim aCriteria() As Criteria = {New Criteria(CType(1, LogicalOperator), 0, 0, oResultColumn, CType(1, OperatorEnum), sLastName), _
                                        New Criteria(CType(0, LogicalOperator), 0, 0, oResultColumn2, CType(1, OperatorEnum), sPostCode)}
        Dim oLookup As ContactLookup = ActConnection.Instance.Framework.Lookups.LookupContactsReplace(aCriteria, True, True)
        Dim oContacts As ContactList = oLookup.GetContacts(Nothing)

        _oContacts = oContacts
        Me.Index = 0

        If _oContacts.Count > 0 Then
            bResults = True
        End If

        oLookup = Nothing
        oResultColumn = Nothing
        oResultColumn2 = Nothing
        aCriteria = Nothing
        oContacts = Nothing

        Return bResults

    End Function
End Class

''' <summary>
''' Normalises strings for the field properties: IsNull(Nothing) and IsNull("") both return
''' String.Empty, while IsNull("Smith") returns "Smith" unchanged.
''' </summary>
Module Helper
    Public Function IsNull(ByVal sValue As String) As String
        If String.IsNullOrEmpty(sValue) Then Return String.Empty
        Return sValue
    End Function
End Module
