' Defines a single-letter record and a list of such records that can be looked up by position or
' by key. CCharacter holds a character, a second character value and three integer positions, and
' it uses the Index and Key members it gets from CObjectBase. CCharacterCollection wraps the List
' of CollectionBase. Add appends an item and stamps its Index with its position at that moment,
' and can also set its Key; Remove and Item work either by position or by a linear search for the
' first matching Key. Each collection member catches its exceptions and passes them, with the
' module name, to MExceptionHandler.HandleException instead of rethrowing, so a failed call shows
' up to the caller as an unchanged list or a Nothing result.
Option Strict On
Imports System
Imports System.Collections

'''////////////////////////////////////////////////////////////////////////////////////////////////////
''' <summary> CCharacter is a single letter in a CWord.</summary>
'''////////////////////////////////////////////////////////////////////////////////////////////////////
Public Class CCharacter
    Inherits CObjectBase

#Region "Global Variables"
    Private m_strModuleName As String = "CCharacter"
#End Region

    '''////////////////////////////////////////////////////////////////////////////////////////////////////
    ''' <summary>Constructor.</summary>
    '''////////////////////////////////////////////////////////////////////////////////////////////////////
    Public Sub New()
        MyBase.New()
    End Sub

#Region "Public Properties"
    ''' <summary>
    ''' Backing field for Character; as a Char it starts as Chr(0) until a value is assigned.
    ''' </summary>
    Private _character As Char
    '''////////////////////////////////////////////////////////////////////////////////////////////////////
    ''' <summary>Gets or sets the character.</summary>
    '''<value>The character.</value>
    '''////////////////////////////////////////////////////////////////////////////////////////////////////
    Public Property Character() As Char
        Get
            Return _character
        End Get
        Set(ByVal Value As Char)
            _character = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored independently of _character, and nothing in this class keeps the two values in step,
    ''' so callers must set both themselves.
    ''' </summary>
    Private _characterOriginalCase As Char
    '''////////////////////////////////////////////////////////////////////////////////////////////////////
    ''' <summary>Gets or sets the character original case.</summary>
    '''<value>The character original case.</value>
    '''////////////////////////////////////////////////////////////////////////////////////////////////////
    Public Property CharOriginalCase() As Char
        Get
            Return _characterOriginalCase
        End Get
        Set(ByVal Value As Char)
            _characterOriginalCase = Value
        End Set
    End Property
    ''' <summary>
    ''' Column, Row and Cell are plain integers that start at 0 and have no range checks, so
    ''' negative or out-of-range values are stored exactly as given.
    ''' </summary>
    Private _intColumn As Integer = 0
    '''////////////////////////////////////////////////////////////////////////////////////////////////////
    ''' <summary>Gets or sets the column.</summary>
    '''<value>The column.</value>
    '''////////////////////////////////////////////////////////////////////////////////////////////////////
    Public Property Column() As Integer
        Get
            Return _intColumn
        End Get
        Set(ByVal Value As Integer)
            _intColumn = Value
        End Set
    End Property
    Private _intRow As Integer = 0
    Public Property Row() As Integer
        Get
            Return _intRow
        End Get
        Set(ByVal Value As Integer)
            _intRow = Value
        End Set
    End Property
    Private _intCell As Integer = 0
    Public Property Cell() As Integer
        Get
            Return _intCell
        End Get
        Set(ByVal Value As Integer)
            _intCell = Value
        End Set
    End Property
#End Region
End Class

#Region "Collection Classes"
'''////////////////////////////////////////////////////////////////////////////////////////////////////
''' <summary>A character collection.</summary>
'''////////////////////////////////////////////////////////////////////////////////////////////////////
Public Class CCharacterCollection
    Inherits CollectionBase

#Region "Global Variables"
    ''' <summary>
    ''' Passed as the source label to MExceptionHandler each time a member of this collection
    ''' catches an exception.
    ''' </summary>
    Private m_strModuleName As String = "CCharacterCollection"
#End Region

    '//–––––––––––––––––––––––––––––––––––––––––––––––
    '// Adding to the collection
    '//––––––––––––––––––––––––––––––––––––––––––––––––
    '''////////////////////////////////////////////////////////////////////////////////////////////////////
    ''' <summary>Adds CCharacter to the collection. Doesn't automatically add key.</summary>
    '''<param name="Character"></param>
    '''////////////////////////////////////////////////////////////////////////////////////////////////////
    Public Sub Add(ByVal Character As CCharacter)
        Try
            List.Add(Character) 'Add the character to the collection
            ' Count already includes the new item, so this is its zero-based position: adding to a
            ' collection of 3 items makes Count 4 and Index 3. If List.Add throws, the handler
            ' runs and Index is never set.
            Character.Index = Count - 1 '.Count is a property of the inherited CollectionBase class
        Catch ex As Exception
            'Handle exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    '''////////////////////////////////////////////////////////////////////////////////////////////////////
    ''' <summary>Adds a specified character.</summary>
    '''<param name="Character"></param>
    '''<param name="strKey">The string key.</param>
    '''////////////////////////////////////////////////////////////////////////////////////////////////////
    Public Sub Add(ByVal Character As CCharacter, ByVal strKey As String)
        Try
            List.Add(Character)
            ' Key is assigned after the item is already in the list, and duplicate keys are not
            ' rejected, so the key-based Item and Remove only ever reach the first item that has a
            ' given key.
            Character.Key = strKey
            Character.Index = Count - 1
        Catch ex As Exception
            'Handle exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    '//–––––––––––––––––––––––––––––––––––––––––––––––
    '// Removing characters from the collection
    '//––––––––––––––––––––––––––––––––––––––––––––––––
    '''////////////////////////////////////////////////////////////////////////////////////////////////////
    ''' <summary>Removes the given character.</summary>
    '''<param name="index"></param>
    '''////////////////////////////////////////////////////////////////////////////////////////////////////
    Public Sub Remove(ByVal index As Integer)
        Try
            ' Valid positions run from 0 to Count - 1. With 3 items, an index of 3 or -1 shows the
            ' message and leaves the list unchanged rather than throwing. A removal does not
            ' update the stored Index values of later items, so those values become stale.
            If ((index > Count - 1) Or (index < 0)) Then
                MessageBox.Show("Index not valid!")
            Else
                List.RemoveAt(index)
            End If
        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub
    '''////////////////////////////////////////////////////////////////////////////////////////////////////
    ''' <summary>Removes specified character.</summary>
    '''<param name="strKey">The string key.</param>
    '''////////////////////////////////////////////////////////////////////////////////////////////////////
    Public Sub Remove(ByVal strKey As String)
        Try

            ' In VB string comparison, Nothing also equals an empty string, so either kind of key
            ' skips the search and removes nothing.
            If Not strKey = Nothing Then
                Dim intIndex As Integer
                For Each Character As CCharacter In Me
                    If Character.Key = strKey Then
                        ' Removal uses the item's current position, since Index is not renumbered
                        ' when an earlier item is removed.
                        intIndex = List.IndexOf(Character)
                        If ((intIndex > Count - 1) Or (intIndex < 0)) Then
                            MessageBox.Show("Index not valid!")
                        Else
                            List.RemoveAt(intIndex)
                        End If
                        ' Leaving the loop at once is required because the list has just been
                        ' modified, and advancing the CollectionBase enumerator after that would
                        ' throw. Leaving here also limits the removal to the first item with a
                        ' matching key.
                        Exit For
                    End If
                Next
            End If

        Catch ex As Exception
            MExceptionHandler.HandleException(m_strModuleName, ex)
        End Try
    End Sub

    '//–––––––––––––––––––––––––––––––––––––––––––––––
    '// Retrive individual items from the collection
    '//––––––––––––––––––––––––––––––––––––––––––––––––

    '''////////////////////////////////////////////////////////////////////////////////////////////////////
    ''' <summary>Gets a CCharacter from the collection.</summary>
    '''<param name="index"></param>
    '''<value>CCharacter</value>
    '''////////////////////////////////////////////////////////////////////////////////////////////////////
    Default Public ReadOnly Property Item(ByVal index As Integer) As CCharacter
        Get
            Try
                ' An out-of-range index, or an item that is not a CCharacter, raises an exception
                ' here. After the handler runs, the getter ends without a Return, so the caller
                ' receives Nothing.
                Return CType(List.Item(index), CCharacter)
            Catch ex As Exception
                'Handle exception
                MExceptionHandler.HandleException(m_strModuleName, ex)
            End Try
        End Get
    End Property

    '''////////////////////////////////////////////////////////////////////////////////////////////////////
    ''' <summary>Gets a CCharacter from the collection.</summary>
    '''<param name="strKey">The string key.</param>
    '''<value>CCharacter</value>
    '''////////////////////////////////////////////////////////////////////////////////////////////////////
    Default Public ReadOnly Property Item(ByVal strKey As String) As CCharacter
        Get
            Try
                ' Items are checked in list order and the first one with a matching Key is
                ' returned. A key that is not found, or one that compares equal to Nothing, falls
                ' through, and the property then returns Nothing.
                If Not strKey = Nothing Then
                    For Each Character As CCharacter In Me
                        If Character.Key = strKey Then
                            Return Character
                        End If
                    Next
                End If
            Catch ex As Exception
                MExceptionHandler.HandleException(m_strModuleName, ex)
            End Try
        End Get
    End Property

End Class
#End Region
