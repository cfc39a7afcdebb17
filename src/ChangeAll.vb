' Defines a word-replacement pair, a bad word and the new word to put in its place, and a list of
' such pairs that can be looked up or removed by position or by key. Adding a pair stamps it with
' its position as Index, and the keyed overload also sets its Key; both are inherited members.
' Keyed lookups and removals scan in list order and act on the first match. Errors in each list
' operation are passed to HandleException, tagged with this collection's name.
Option Strict On
Option Explicit On 
Imports System.Collections

Public Class CChangeAll
    Inherits CObjectBase

    Private _strBadWord As String = String.Empty
    Public Property BadWord() As String
        Get
            Return _strBadWord
        End Get
        Set(ByVal Value As String)
            _strBadWord = Value
        End Set
    End Property

    Private _strNewWord As String = String.Empty
    Public Property NewWord() As String
        Get
            Return _strNewWord
        End Get
        Set(ByVal Value As String)
            _strNewWord = Value
        End Set
    End Property
End Class
'/////////////////////////////////////////
Public Class CChangeAllCollection
    Inherits System.Collections.CollectionBase    'CollectionBase

    Private m_strModuleName As String = "CChangeAllCollection"

    Sub Add(ByVal ChangeAll As CChangeAll)
        Try
            ' Index is set once, here, after the add, so it equals the new last position: adding
            ' to a list of 2 gives Count 3 and Index 2. Later removals shift items without
            ' updating their Index.
            Me.List.Add(ChangeAll)
            'now give the ChangeAll its index value
            ChangeAll.Index = Me.Count - 1
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub
    Sub Add(ByVal ChangeAll As CChangeAll, ByVal strKey As String)
        Try
            Me.List.Add(ChangeAll)
            ChangeAll.Key = strKey
            'now give the ChangeAll its index value
            ChangeAll.Index = Me.Count - 1
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub

    Sub Remove(ByVal index As Integer)
        Try
            ' Out-of-range positions show a message box and leave the list unchanged instead of
            ' raising; with Count 3, both 3 and -1 are rejected.
            If index > Me.Count - 1 Or index < 0 Then
                MessageBox.Show("Index not valid!")
            Else
                Me.List.RemoveAt(index)
            End If
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub
    Sub Remove(ByVal strKey As String)
        Try
            ' Nothing and an empty key both skip the search, since VB string comparison treats
            ' them as equal.
            If strKey <> vbNullString Then
                Dim objChangeAll As CChangeAll
                For Each objChangeAll In Me
                    If objChangeAll.Key = strKey Then
                        Dim index As Integer = Me.List.IndexOf(objChangeAll)
                        If index > Me.Count - 1 Or index < 0 Then
                            MessageBox.Show("Index not valid!")
                        Else
                            Me.List.RemoveAt(index)
                        End If
                        ' Leaving the loop right after RemoveAt matters: enumeration cannot
                        ' continue over a list that has just changed. Only the first item with
                        ' this key is removed.
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            HandleException(m_strModuleName, ex)
        End Try
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As CChangeAll
        Get
            Try
                Return CType(Me.List.Item(index), CChangeAll)
            Catch ex As Exception
                HandleException(m_strModuleName, ex)
            End Try
        End Get
    End Property
    Default ReadOnly Property Item(ByVal strKey As String) As CChangeAll
        Get
            Try
                ' When no item has the key, or the key is empty, the getter ends without a Return
                ' and yields Nothing.
                If strKey <> vbNullString Then
                    Dim objChangeAll As CChangeAll
                    For Each objChangeAll In Me
                        If objChangeAll.Key = strKey Then
                            Return objChangeAll
                        End If
                    Next
                End If
            Catch ex As Exception
                HandleException(m_strModuleName, ex)
            End Try
        End Get
    End Property

    Public Sub New()
        MyBase.New()
    End Sub
End Class
