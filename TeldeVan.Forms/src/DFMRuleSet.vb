' Plain data holders for rule sets: a DFMRuleSetCollection holds DFMRuleSet objects, each with
' vendor, region, version and naming text plus a collection of DFMRule items. Each DFMRule carries
' a category, rule text, an error count, a user control and a link to a rule set. No property
' validates or derives anything: every getter returns its backing field and every setter
' overwrites it. Objects are linked only as callers assign them, because adding a rule to a set's
' DFMRules does not update that rule's ParentRuleSet.
Imports System
Imports System.Collections.ObjectModel

Public Class DFMRule
    ''' <summary>
    ''' Each new DFMRule starts with its own fresh DFMRuleSet with an empty DFMRules, not the set
    ''' that holds the rule, until a caller assigns ParentRuleSet. Building that set creates no
    ''' rules, so the two initializers do not recurse.
    ''' </summary>
    Private m_ParentRuleSet As New DFMRuleSet
    Private m_Category As String = ""
    Private m_Rule As String = ""
    ''' <summary>
    ''' Counted per rule; the set's ErrorCount is a separate field that nothing here sums from its
    ''' rules.
    ''' </summary>
    Private m_ErrorCount As Integer = 0
    ''' <summary>
    ''' A new control instance is built for every DFMRule when it is constructed, even if a caller
    ''' later replaces it through DFMRuleControl.
    ''' </summary>
    Private m_DFMRuleControl As New TeldeVan.DFMControls.DFMUserControl

    Public Property ParentRuleSet() As DFMRuleSet
        Get
            Return m_ParentRuleSet
        End Get
        Set(value As DFMRuleSet)
            m_ParentRuleSet = value
        End Set
    End Property
    Public Property Category() As String
        Get
            Return m_Category
        End Get
        Set(value As String)
            m_Category = value
        End Set
    End Property
    Public Property Rule() As String
        Get
            Return m_Rule
        End Get
        Set(value As String)
            m_Rule = value
        End Set
    End Property
    Public Property ErrorCount() As Integer
        Get
            Return m_ErrorCount
        End Get
        Set(value As Integer)
            m_ErrorCount = value
        End Set
    End Property
    Public Property DFMRuleControl() As TeldeVan.DFMControls.DFMUserControl
        Get
            Return m_DFMRuleControl
        End Get
        Set(value As TeldeVan.DFMControls.DFMUserControl)
            m_DFMRuleControl = value
        End Set
    End Property
End Class
Public Class DFMRuleSet
    ''' <summary>
    ''' Text fields start empty, so getters never return Nothing unless a caller assigns Nothing.
    ''' </summary>
    Private m_RuleSetVersion As String = ""
    Private m_DFMRuleSetCultureName As String = ""
    Private m_GeographicRegion As String = ""
    Private m_PCBVendorName As String = ""
    Private m_PCBVendorID As String = ""
    Private m_RuleSetName As String = ""
    Private m_RuleSetID As String = ""
    Private m_RuleSetType As String = ""
    ''' <summary>
    ''' Versions are kept as plain text; no parsing or comparison happens in this class.
    ''' </summary>
    Private m_MinimumDLLVersion As String = ""
    Private m_IsEZQMFG As Boolean = False
    Private m_VLC As String = ""
    Private m_DFMRules As New Collection(Of DFMRule)
    Private m_ErrorCount As Integer = 0

    Public Property RuleSetVersion() As String
        Get
            Return m_RuleSetVersion
        End Get
        Set(value As String)
            m_RuleSetVersion = value
        End Set
    End Property
    Public Property DFMRuleSetCultureName() As String
        Get
            Return m_DFMRuleSetCultureName
        End Get
        Set(value As String)
            m_DFMRuleSetCultureName = value
        End Set
    End Property
    Public Property GeographicRegion() As String
        Get
            Return m_GeographicRegion
        End Get
        Set(value As String)
            m_GeographicRegion = value
        End Set
    End Property
    Public Property PCBVendorName() As String
        Get
            Return m_PCBVendorName
        End Get
        Set(value As String)
            m_PCBVendorName = value
        End Set
    End Property
    Public Property PCBVendorID() As String
        Get
            Return m_PCBVendorID
        End Get
        Set(value As String)
            m_PCBVendorID = value
        End Set
    End Property
    Public Property RuleSetName() As String
        Get
            Return m_RuleSetName
        End Get
        Set(value As String)
            m_RuleSetName = value
        End Set
    End Property
    Public Property RuleSetID() As String
        Get
            Return m_RuleSetID
        End Get
        Set(value As String)
            m_RuleSetID = value
        End Set
    End Property
    Public Property RuleSetType() As String
        Get
            Return m_RuleSetType
        End Get
        Set(value As String)
            m_RuleSetType = value
        End Set
    End Property
    Public Property MinimumDLLVersion() As String
        Get
            Return m_MinimumDLLVersion
        End Get
        Set(value As String)
            m_MinimumDLLVersion = value
        End Set
    End Property
    Public Property IsEZQMFG() As Boolean
        Get
            Return m_IsEZQMFG
        End Get
        Set(value As Boolean)
            m_IsEZQMFG = value
        End Set
    End Property
    Public Property VLC() As String
        Get
            Return m_VLC
        End Get
        Set(value As String)
            m_VLC = value
        End Set
    End Property
    ''' <summary>
    ''' The getter returns the live collection, so callers who add or remove rules change this set
    ''' directly. The setter replaces the whole collection and accepts Nothing, which the getter
    ''' then returns.
    ''' </summary>
    Public Property DFMRules() As Collection(Of DFMRule)
        Get
            Return m_DFMRules
        End Get
        Set(value As Collection(Of DFMRule))
            m_DFMRules = value
        End Set
    End Property
    Public Property ErrorCount() As Integer
        Get
            Return m_ErrorCount
        End Get
        Set(value As Integer)
            m_ErrorCount = value
        End Set
    End Property
End Class
''' <summary>
''' Wraps one collection of rule sets; as with DFMRules, callers edit the returned collection in
''' place.
''' </summary>
Public Class DFMRuleSetCollection
    Private m_RuleSetCollection As New Collection(Of DFMRuleSet)

    Public Property RuleSetCollection() As Collection(Of DFMRuleSet)
        Get
            Return m_RuleSetCollection
        End Get
        Set(value As Collection(Of DFMRuleSet))
            m_RuleSetCollection = value
        End Set
    End Property
End Class
