' Holds a vendor's name and ID, four status flags, its available DFM rule sets and the one
' currently selected. Every property just reads or writes its backing field with no validation, so
' callers fill the object in after the parameterless constructor.
Imports System.Collections.ObjectModel
Public Class PCBVendor


    Private intLoop As Integer = 0
    Private m_Name As String = ""
    Private m_ID As String = ""
    Private m_IsElite As Boolean = False
    Private m_IsEZQMFG As Boolean = False
    Private m_IsReleased As Boolean = False
    Private m_IsBeta As Boolean = False
    ''' <summary>
    ''' Starts as an empty collection, so RuleSetCollection is never Nothing unless a caller assigns
    ''' Nothing.
    ''' </summary>
    Private m_RuleSetCollection As New Collection(Of DFMRuleSet)
    ''' <summary>
    ''' Starts as a new default DFMRuleSet rather than Nothing, and it is not taken from
    ''' m_RuleSetCollection.
    ''' </summary>
    Private m_SelectedRuleSet As New DFMRuleSet
    Public Sub New()

    End Sub
    Public Property Name() As String
        Get
            Return m_Name
        End Get
        Set(ByVal Value As String)
            m_Name = Value
        End Set
    End Property
    Public Property ID() As String
        Get
            Return m_ID
        End Get
        Set(ByVal Value As String)
            m_ID = Value
        End Set
    End Property

    ''' <summary>
    ''' The four flag properties are Friend, so only code in this assembly can read or change them,
    ''' and each defaults to False.
    ''' </summary>
    Friend Property IsElite() As Boolean
        Get
            Return m_IsElite
        End Get
        Set(ByVal Value As Boolean)
            m_IsElite = Value
        End Set
    End Property
    Friend Property IsEZQMFG() As Boolean
        Get
            Return m_IsEZQMFG
        End Get
        Set(ByVal Value As Boolean)
            m_IsEZQMFG = Value
        End Set
    End Property

    Friend Property IsReleased() As Boolean
        Get
            Return m_IsReleased
        End Get
        Set(ByVal Value As Boolean)
            m_IsReleased = Value
        End Set
    End Property
    Friend Property IsBeta() As Boolean
        Get
            Return m_IsBeta
        End Get
        Set(ByVal Value As Boolean)
            m_IsBeta = Value
        End Set
    End Property
    ''' <summary>
    ''' The getter returns the live collection, so callers add or remove rule sets in place, while
    ''' the setter replaces the whole reference.
    ''' </summary>
    Public Property RuleSetCollection() As Collection(Of DFMRuleSet)
        Get
            Return m_RuleSetCollection
        End Get
        Set(ByVal value As Collection(Of DFMRuleSet))
            m_RuleSetCollection = value
        End Set
    End Property

    ''' <summary>
    ''' The setter does not check that the value belongs to RuleSetCollection, so keeping the two
    ''' consistent is up to the caller.
    ''' </summary>
    Public Property SelectedDFMRuleSet() As DFMRuleSet
        Get
            Return m_SelectedRuleSet
        End Get
        Set(ByVal Value As DFMRuleSet)
            m_SelectedRuleSet = Value
        End Set
    End Property
End Class
