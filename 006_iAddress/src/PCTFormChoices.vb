''' <summary>
''' Serializable holder of option settings: many Boolean flags, string-array selections for the
''' list, seed and supp sources, a truncation length and a result limit. Each value lives in a
''' private field behind a property that reads or writes it with no checking. Because of that, any
''' mix of flags can be stored, including both members of a pair such as seedByFile and seedByField.
''' The constructor gives every field a starting value except includeDemographics, which keeps the
''' Boolean default False. Since the type is marked Serializable, binary serialization records its
''' private fields rather than its properties, so renaming a field changes the stored form.
''' </summary>
<Serializable()>
Public Class PCTFormChoices
    Private _seedSelectNone As Boolean
    Private _suppressSelectNone As Boolean
    Private _filterExcludeResidential As Boolean
    Private _filterExcludeBusiness As Boolean
    Private _filterHouseholder As Boolean
    Private _HHApartments As Boolean
    Private _HHBusiness As Boolean
    Private _HHFarms As Boolean
    Private _HHHouses As Boolean
    Private _multiUnitOnly As Boolean
    Private _multiUnitNo As Boolean
    Private _listByFile As Boolean
    Private _listByField As Boolean
    Private _listMergeFiles() As String
    Private _listFieldChoice() As String
    Private _seedByFile As Boolean
    Private _seedByField As Boolean
    Private _seedMergeFiles() As String
    Private _seedFieldChoice() As String
    Private _suppByFile As Boolean
    Private _suppByField As Boolean
    Private _suppMergeFiles() As String
    Private _suppFieldChoice() As String
    ''' <summary>
    ''' A Short, so values above 32767 cannot be held; the constructor starts it at 100.
    ''' </summary>
    Private _truncationLength As Short
    Private _limitResults As Boolean
    Private _limitResultsCount As Integer
    Private _includeDemographics As Boolean

    ''' <summary>
    ''' Starting values are assigned through the properties rather than the fields, so any logic
    ''' later put into a setter also runs during construction.
    ''' </summary>
    Public Sub New()
        seedSelectNone = False
        suppressSelectNone = False
        filterExcludeResidential = False
        filterExcludeBusiness = False
        filterHouseholder = False
        HHApartments = False
        HHBusiness = False
        HHFarms = False
        HHHouses = False
        multiUnitOnly = False
        multiUnitNo = False
        listByFile = False
        listByField = False
        ' ReDim with upper bound 0 makes a one-element array holding Nothing, not an empty array.
        ' A fresh object therefore reports listMergeFiles.Length = 1, and so do the other five
        ' arrays set below, before anything real is assigned.
        ReDim listMergeFiles(0)
        ReDim listFieldChoice(0)
        seedByFile = False
        seedByField = False
        ReDim seedMergeFiles(0)
        ReDim seedFieldChoice(0)
        suppByFile = False
        suppByField = False
        ReDim suppMergeFiles(0)
        ReDim suppFieldChoice(0)
        ' The only non-zero starting value in the class.
        truncationLength = 100
        limitResults = False
        ' Nothing ties this count to limitResults, so a caller that turns limitResults on must
        ' also set a count or it stays 0.
        limitResultsCount = 0

    End Sub
    Public Property seedSelectNone() As Boolean
        Get
            Return _seedSelectNone
        End Get
        Set(ByVal value As Boolean)
            _seedSelectNone = value
        End Set
    End Property
    Public Property suppressSelectNone() As Boolean
        Get
            Return _suppressSelectNone
        End Get
        Set(ByVal value As Boolean)
            _suppressSelectNone = value
        End Set
    End Property
    Public Property filterExcludeResidential() As Boolean
        Get
            Return _filterExcludeResidential
        End Get
        Set(ByVal value As Boolean)
            _filterExcludeResidential = value
        End Set
    End Property
    Public Property filterExcludeBusiness() As Boolean
        Get
            Return _filterExcludeBusiness
        End Get
        Set(ByVal value As Boolean)
            _filterExcludeBusiness = value
        End Set
    End Property
    Public Property filterHouseholder() As Boolean
        Get
            Return _filterHouseholder
        End Get
        Set(ByVal value As Boolean)
            _filterHouseholder = value
        End Set
    End Property
    Public Property HHApartments() As Boolean
        Get
            Return _HHApartments
        End Get
        Set(ByVal value As Boolean)
            _HHApartments = value
        End Set
    End Property
    Public Property HHBusiness() As Boolean
        Get
            Return _HHBusiness
        End Get
        Set(ByVal value As Boolean)
            _HHBusiness = value
        End Set
    End Property
    Public Property HHFarms() As Boolean
        Get
            Return _HHFarms
        End Get
        Set(ByVal value As Boolean)
            _HHFarms = value
        End Set
    End Property
    Public Property HHHouses() As Boolean
        Get
            Return _HHHouses
        End Get
        Set(ByVal value As Boolean)
            _HHHouses = value
        End Set
    End Property
    Public Property multiUnitOnly() As Boolean
        Get
            Return _multiUnitOnly
        End Get
        Set(ByVal value As Boolean)
            _multiUnitOnly = value
        End Set
    End Property
    Public Property multiUnitNo() As Boolean
        Get
            Return _multiUnitNo
        End Get
        Set(ByVal value As Boolean)
            _multiUnitNo = value
        End Set
    End Property
    Public Property listByFile() As Boolean
        Get
            Return _listByFile
        End Get
        Set(ByVal value As Boolean)
            _listByFile = value
        End Set
    End Property
    Public Property listByField() As Boolean
        Get
            Return _listByField
        End Get
        Set(ByVal value As Boolean)
            _listByField = value
        End Set
    End Property
    ''' <summary>
    ''' The getter returns, and the setter keeps, the array reference itself. Editing an element
    ''' through the getter changes this object's stored list, and an assigned array stays shared
    ''' with the caller. The same holds for the other array properties below.
    ''' </summary>
    Public Property listMergeFiles() As String()
        Get
            Return _listMergeFiles
        End Get
        Set(ByVal value As String())
            _listMergeFiles = value
        End Set
    End Property
    Public Property listFieldChoice() As String()
        Get
            Return _listFieldChoice
        End Get
        Set(ByVal value As String())
            _listFieldChoice = value
        End Set
    End Property
    Public Property seedByFile() As Boolean
        Get
            Return _seedByFile
        End Get
        Set(ByVal value As Boolean)
            _seedByFile = value
        End Set
    End Property
    Public Property seedByField() As Boolean
        Get
            Return _seedByField
        End Get
        Set(ByVal value As Boolean)
            _seedByField = value
        End Set
    End Property
    Public Property seedMergeFiles() As String()
        Get
            Return _seedMergeFiles
        End Get
        Set(ByVal value As String())
            _seedMergeFiles = value
        End Set
    End Property
    Public Property seedFieldChoice() As String()
        Get
            Return _seedFieldChoice
        End Get
        Set(ByVal value As String())
            _seedFieldChoice = value
        End Set
    End Property
    Public Property suppByFile() As Boolean
        Get
            Return _suppByFile
        End Get
        Set(ByVal value As Boolean)
            _suppByFile = value
        End Set
    End Property
    Public Property suppByField() As Boolean
        Get
            Return _suppByField
        End Get
        Set(ByVal value As Boolean)
            _suppByField = value
        End Set
    End Property
    Public Property suppMergeFiles() As String()
        Get
            Return _suppMergeFiles
        End Get
        Set(ByVal value As String())
            _suppMergeFiles = value
        End Set
    End Property
    Public Property suppFieldChoice() As String()
        Get
            Return _suppFieldChoice
        End Get
        Set(ByVal value As String())
            _suppFieldChoice = value
        End Set
    End Property
    Public Property truncationLength() As Short
        Get
            Return _truncationLength
        End Get
        Set(ByVal value As Short)
            _truncationLength = value
        End Set
    End Property
    Public Property limitResults() As Boolean
        Get
            Return _limitResults
        End Get
        Set(ByVal value As Boolean)
            _limitResults = value
        End Set
    End Property
    ''' <summary>
    ''' No range check, so negative counts are stored as given.
    ''' </summary>
    Public Property limitResultsCount() As Integer
        Get
            Return _limitResultsCount
        End Get
        Set(ByVal value As Integer)
            _limitResultsCount = value
        End Set
    End Property
    ''' <summary>
    ''' The one field the constructor leaves untouched; it reads False on a new object only because
    ''' that is the Boolean default.
    ''' </summary>
    Public Property includeDemographics() As Boolean
        Get
            Return _includeDemographics
        End Get
        Set(ByVal value As Boolean)
            _includeDemographics = value
        End Set
    End Property

End Class
