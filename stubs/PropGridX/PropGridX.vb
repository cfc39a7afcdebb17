' Stand-in for the PropGridX property-grid library: DisplayName / PropertyOrder attributes and a converter that orders and renames grid rows.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel

Namespace PropGridX

    ''' <summary>Text the property grid shows for a property instead of its name.</summary>
    <AttributeUsage(AttributeTargets.Property)> _
    Public Class DisplayNameAttribute
        Inherits Attribute

        Private _displayName As String

        Public Sub New(ByVal displayName As String)
            _displayName = displayName
        End Sub

        Public ReadOnly Property DisplayName() As String
            Get
                Return _displayName
            End Get
        End Property
    End Class

    ''' <summary>Position of a property in the property grid (lowest first).</summary>
    <AttributeUsage(AttributeTargets.Property)> _
    Public Class PropertyOrderAttribute
        Inherits Attribute

        Private _order As Integer

        Public Sub New(ByVal order As Integer)
            _order = order
        End Sub

        Public ReadOnly Property Order() As Integer
            Get
                Return _order
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Expandable converter listing the browsable properties by PropertyOrder (unordered ones last,
    ''' by name), each showing its PropGridX.DisplayName.
    ''' </summary>
    Public Class PropertiesDeluxeTypeConverter
        Inherits ExpandableObjectConverter

        Public Overrides Function GetPropertiesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return True
        End Function

        Public Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributes() As Attribute) As PropertyDescriptorCollection
            Dim list As New List(Of PropertyDescriptor)
            For Each pd As PropertyDescriptor In TypeDescriptor.GetProperties(value, attributes)
                If pd.IsBrowsable Then list.Add(pd)
            Next
            list.Sort(AddressOf CompareProperties)
            Dim result As New List(Of PropertyDescriptor)
            For i As Integer = 0 To list.Count - 1
                Dim pd As PropertyDescriptor = list(i)
                Dim attr As DisplayNameAttribute = TryCast(pd.Attributes(GetType(DisplayNameAttribute)), DisplayNameAttribute)
                ' Mono's PropertyGrid always sorts rows by label, whatever PropertySort says. An invisible
                ' prefix of word joiners (which sort before any printable text), one more for each earlier
                ' row, keeps the order.
                Dim strPrefix As String = New String(ChrW(&H2060), list.Count - i)
                result.Add(New CDisplayNamePropertyDescriptor(pd, strPrefix & If(attr Is Nothing, pd.DisplayName, attr.DisplayName)))
            Next
            Return New PropertyDescriptorCollection(result.ToArray())
        End Function

        Private Shared Function GetOrder(ByVal pd As PropertyDescriptor) As Integer
            Dim attr As PropertyOrderAttribute = TryCast(pd.Attributes(GetType(PropertyOrderAttribute)), PropertyOrderAttribute)
            Return If(attr Is Nothing, Integer.MaxValue, attr.Order)
        End Function

        Private Shared Function CompareProperties(ByVal a As PropertyDescriptor, ByVal b As PropertyDescriptor) As Integer
            Dim result As Integer = GetOrder(a).CompareTo(GetOrder(b))
            If result = 0 Then result = String.CompareOrdinal(a.Name, b.Name)
            Return result
        End Function
    End Class

    ''' <summary>Passes everything to the wrapped descriptor except DisplayName.</summary>
    Friend Class CDisplayNamePropertyDescriptor
        Inherits PropertyDescriptor

        Private _inner As PropertyDescriptor
        Private _displayName As String

        Public Sub New(ByVal inner As PropertyDescriptor, ByVal displayName As String)
            MyBase.New(inner)
            _inner = inner
            _displayName = displayName
        End Sub

        Public Overrides ReadOnly Property DisplayName() As String
            Get
                Return _displayName
            End Get
        End Property

        Public Overrides ReadOnly Property Description() As String
            Get
                Return _inner.Description
            End Get
        End Property

        Public Overrides ReadOnly Property Category() As String
            Get
                Return _inner.Category
            End Get
        End Property

        Public Overrides ReadOnly Property ComponentType() As Type
            Get
                Return _inner.ComponentType
            End Get
        End Property

        Public Overrides ReadOnly Property PropertyType() As Type
            Get
                Return _inner.PropertyType
            End Get
        End Property

        Public Overrides ReadOnly Property IsReadOnly() As Boolean
            Get
                Return _inner.IsReadOnly
            End Get
        End Property

        Public Overrides ReadOnly Property Converter() As TypeConverter
            Get
                Return _inner.Converter
            End Get
        End Property

        Public Overrides Function GetEditor(ByVal editorBaseType As Type) As Object
            Return _inner.GetEditor(editorBaseType)
        End Function

        Public Overrides Function CanResetValue(ByVal component As Object) As Boolean
            Return _inner.CanResetValue(component)
        End Function

        Public Overrides Function GetValue(ByVal component As Object) As Object
            Return _inner.GetValue(component)
        End Function

        Public Overrides Sub ResetValue(ByVal component As Object)
            _inner.ResetValue(component)
        End Sub

        Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
            _inner.SetValue(component, value)
        End Sub

        Public Overrides Function ShouldSerializeValue(ByVal component As Object) As Boolean
            Return _inner.ShouldSerializeValue(component)
        End Function

        Public Overrides Sub AddValueChanged(ByVal component As Object, ByVal handler As EventHandler)
            _inner.AddValueChanged(component, handler)
        End Sub

        Public Overrides Sub RemoveValueChanged(ByVal component As Object, ByVal handler As EventHandler)
            _inner.RemoveValueChanged(component, handler)
        End Sub
    End Class

End Namespace
