' Lets a property carry its own display label through the component-model metadata system. A class
' that inherits FriendlyNameBase answers TypeDescriptor queries itself. Its property lists are
' built from the default reflection-based descriptors, and each one is wrapped in
' FriendlyNamePropertyDescriptor. The wrapper passes every member through to the original
' descriptor except DisplayName, which returns the Name of a FriendlyNameAttribute on the property
' when one is present. All other type information, such as attributes, events, converter and
' editor, comes straight from TypeDescriptor with custom descriptors bypassed.
Imports System.ComponentModel
Imports System.Reflection

''' <summary>
''' Limited to properties; the stored label is what FriendlyNamePropertyDescriptor.DisplayName
''' returns in place of the property's own name.
''' </summary>
<AttributeUsage(AttributeTargets.Property)> _
Public Class FriendlyNameAttribute
    Inherits System.Attribute

    ''' <summary>
    ''' Set once by the constructor and never changed afterwards; the argument is stored exactly as
    ''' given.
    ''' </summary>
    Private _name As String
    Public ReadOnly Property Name() As String
        Get
            Return _name
        End Get
    End Property

    Public Sub New(name As String)
        _name = name
    End Sub
End Class

''' <summary>
''' A wrapper whose only change in behaviour is DisplayName; every other override forwards to the
''' descriptor passed in, so values, reset, change notification and editors behave as for the
''' unwrapped property.
''' </summary>
Public Class FriendlyNamePropertyDescriptor
    Inherits PropertyDescriptor

    Private basePropertyDescriptor As PropertyDescriptor
    Public Sub New(pd As PropertyDescriptor)
        ' The base constructor copies name and attributes from pd, while the field keeps pd itself
        ' so that every override can delegate to it.
        MyBase.New(pd)
        basePropertyDescriptor = pd
    End Sub

    Public Overrides ReadOnly Property ComponentType() As Type
        Get
            Return basePropertyDescriptor.ComponentType
        End Get
    End Property

    Public Overrides ReadOnly Property IsReadOnly() As Boolean
        Get
            Return basePropertyDescriptor.IsReadOnly
        End Get
    End Property

    Public Overrides ReadOnly Property PropertyType() As Type
        Get
            Return basePropertyDescriptor.PropertyType
        End Get
    End Property

    ''' <summary>
    ''' Returns the wrapped descriptor's attributes, which is where DisplayName looks for a
    ''' FriendlyNameAttribute.
    ''' </summary>
    Public Overrides ReadOnly Property Attributes() As System.ComponentModel.AttributeCollection
        Get
            Return basePropertyDescriptor.Attributes
        End Get
    End Property

    Public Overrides ReadOnly Property Category() As String
        Get
            Return basePropertyDescriptor.Category
        End Get
    End Property

    Public Overrides ReadOnly Property Converter() As TypeConverter
        Get
            Return basePropertyDescriptor.Converter
        End Get
    End Property

    Public Overrides ReadOnly Property Description() As String
        Get
            Return basePropertyDescriptor.Description
        End Get
    End Property

    Public Overrides ReadOnly Property DesignTimeOnly() As Boolean
        Get
            Return basePropertyDescriptor.DesignTimeOnly
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName() As String
        Get
            ' Takes the first FriendlyNameAttribute found. For example, a property Dose tagged
            ' FriendlyName("Dosage") shows as Dosage, while an untagged property falls back to the
            ' wrapped descriptor's display name.
            For Each attrib As Attribute In Me.Attributes
                If TypeOf attrib Is FriendlyNameAttribute Then
                    Return ((CType(attrib, FriendlyNameAttribute)).Name)
                End If
            Next
            Return basePropertyDescriptor.DisplayName
        End Get
    End Property

    Public Overrides ReadOnly Property IsBrowsable() As Boolean
        Get
            Return basePropertyDescriptor.IsBrowsable
        End Get
    End Property

    Public Overrides ReadOnly Property IsLocalizable() As Boolean
        Get
            Return basePropertyDescriptor.IsLocalizable
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return basePropertyDescriptor.Name
        End Get
    End Property

    Public Overrides Sub AddValueChanged(component As Object, handler As EventHandler)
        basePropertyDescriptor.AddValueChanged(component, handler)
    End Sub

    Public Overrides Function CanResetValue(component As Object) As Boolean
        Return basePropertyDescriptor.CanResetValue(component)
    End Function

    ''' <summary>
    ''' Equality and hash code come from the wrapped descriptor, so a wrapper hashes the same as the
    ''' descriptor it wraps.
    ''' </summary>
    Public Overrides Function Equals(obj As Object) As Boolean
        Return basePropertyDescriptor.Equals(obj)
    End Function

    Public Overrides Function GetChildProperties(instance As Object, filter As Attribute()) As PropertyDescriptorCollection
        Return basePropertyDescriptor.GetChildProperties(instance, filter)
    End Function

    Public Overrides Function GetEditor(editorBaseType As Type) As Object
        Return basePropertyDescriptor.GetEditor(editorBaseType)
    End Function

    Public Overrides Function GetHashCode() As Integer
        Return basePropertyDescriptor.GetHashCode()
    End Function

    ''' <summary>
    ''' Reads and writes go through the wrapped descriptor, so the underlying property getter and
    ''' setter run unchanged.
    ''' </summary>
    Public Overrides Function GetValue(component As Object) As Object
        Return basePropertyDescriptor.GetValue(component)
    End Function

    Public Overrides Sub RemoveValueChanged(component As Object, handler As EventHandler)
        basePropertyDescriptor.RemoveValueChanged(component, handler)
    End Sub

    Public Overrides Sub ResetValue(component As Object)
        basePropertyDescriptor.ResetValue(component)
    End Sub

    Public Overrides Sub SetValue(component As Object, value As Object)
        basePropertyDescriptor.SetValue(component, value)
    End Sub

    Public Overrides Function ShouldSerializeValue(component As Object) As Boolean
        Return basePropertyDescriptor.ShouldSerializeValue(component)
    End Function
End Class

''' <summary>
''' Base class for objects whose properties should be presented with FriendlyNameAttribute labels;
''' it supplies its own type description instead of the default one.
''' </summary>
Public Class FriendlyNameBase
    Implements ICustomTypeDescriptor
#Region "Default property attributes"
    ''' <summary>
    ''' Builds a fresh collection on each call, wrapping every descriptor that the default mechanism
    ''' returns for Me under the given attribute filter, in the same order. The result is returned
    ''' as Object, so both GetProperties overloads cast it back.
    ''' </summary>
    Protected Function GetFriendlyProperties(attributes As Attribute()) As Object
        ' The True argument bypasses this class's own ICustomTypeDescriptor members; without it,
        ' TypeDescriptor would call GetProperties here again and recurse without end.
        Dim pdc As PropertyDescriptorCollection = System.ComponentModel.TypeDescriptor.GetProperties(Me, attributes, True)
        ' Starting from an empty array keeps the collection writable so that Add can be used.
        Dim propCollection As New PropertyDescriptorCollection(New PropertyDescriptor(-1) {})

        For Each pd As PropertyDescriptor In pdc

            propCollection.Add(New FriendlyNamePropertyDescriptor(pd))
        Next
        Return propCollection
    End Function

    Public Function GetAttributes() As System.ComponentModel.AttributeCollection Implements ICustomTypeDescriptor.GetAttributes

        ' Like the other pass-through members, this asks TypeDescriptor for the defaults with
        ' custom descriptors ignored, for the same recursion reason as in GetFriendlyProperties.
        Return TypeDescriptor.GetAttributes(Me, True)
    End Function

    Public Function GetClassName() As String Implements ICustomTypeDescriptor.GetClassName
        Return TypeDescriptor.GetClassName(Me, True)
    End Function

    Public Function GetComponentName() As String Implements ICustomTypeDescriptor.GetComponentName
        Return TypeDescriptor.GetComponentName(Me, True)
    End Function

    Public Function GetConverter() As TypeConverter Implements ICustomTypeDescriptor.GetConverter
        Return TypeDescriptor.GetConverter(Me, True)
    End Function

    Public Function GetDefaultEvent() As EventDescriptor Implements ICustomTypeDescriptor.GetDefaultEvent
        Return TypeDescriptor.GetDefaultEvent(Me, True)
    End Function

    Public Function GetDefaultProperty() As PropertyDescriptor Implements ICustomTypeDescriptor.GetDefaultProperty
        Return TypeDescriptor.GetDefaultProperty(Me, True)
    End Function

    Public Function GetEditor(editorBaseType As Type) As Object Implements ICustomTypeDescriptor.GetEditor
        Return TypeDescriptor.GetEditor(Me, editorBaseType, True)
    End Function

    Public Function GetEvents() As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, True)
    End Function

    Public Function GetEvents(attributes As Attribute()) As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, attributes, True)
    End Function

    Public Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        ' An empty attribute array means no filter, so every property the default mechanism
        ' reports is returned, each one wrapped.
        Return CType(GetFriendlyProperties(New Attribute(-1) {}), PropertyDescriptorCollection)
    End Function

    Public Function GetProperties(attributes As Attribute()) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Return CType(GetFriendlyProperties(attributes), PropertyDescriptorCollection)
    End Function

    Public Function GetPropertyOwner(pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
        ' Every property descriptor belongs to this instance, so consumers call GetValue and
        ' SetValue with Me as the component.
        Return Me
    End Function

#End Region
End Class
